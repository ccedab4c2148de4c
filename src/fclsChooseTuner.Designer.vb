Option Strict On
Option Explicit On 

Partial Public Class fclsChooseTuner

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents rdoTunerA As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents rdoBoth As System.Windows.Forms.RadioButton
    Friend WithEvents rdoTunerB As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.rdoTunerA = New System.Windows.Forms.RadioButton()
        Me.rdoTunerB = New System.Windows.Forms.RadioButton()
        Me.rdoBoth = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'rdoTunerA
        '
        Me.rdoTunerA.Location = New System.Drawing.Point(29, 18)
        Me.rdoTunerA.Name = "rdoTunerA"
        Me.rdoTunerA.Size = New System.Drawing.Size(363, 28)
        Me.rdoTunerA.TabIndex = 0
        Me.rdoTunerA.Text = "Tuner 'A'"
        '
        'rdoTunerB
        '
        Me.rdoTunerB.Location = New System.Drawing.Point(29, 46)
        Me.rdoTunerB.Name = "rdoTunerB"
        Me.rdoTunerB.Size = New System.Drawing.Size(363, 28)
        Me.rdoTunerB.TabIndex = 1
        Me.rdoTunerB.Text = "Tuner 'B'"
        '
        'rdoBoth
        '
        Me.rdoBoth.Location = New System.Drawing.Point(29, 74)
        Me.rdoBoth.Name = "rdoBoth"
        Me.rdoBoth.Size = New System.Drawing.Size(363, 28)
        Me.rdoBoth.TabIndex = 2
        Me.rdoBoth.Text = "Both"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(400, 16)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 27)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(400, 56)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 27)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'fclsChooseTuner
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(498, 113)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.rdoBoth)
        Me.Controls.Add(Me.rdoTunerB)
        Me.Controls.Add(Me.rdoTunerA)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fclsChooseTuner"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Tuner"
        Me.ResumeLayout(False)

    End Sub

End Class
