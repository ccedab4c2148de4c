Partial Class fclsTest
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents rtbLog As System.Windows.Forms.RichTextBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnEraseMemory As System.Windows.Forms.Button
    Friend WithEvents btnOn As System.Windows.Forms.Button
    Friend WithEvents btnOff As System.Windows.Forms.Button
    Friend WithEvents btnReboot As System.Windows.Forms.Button
    Friend WithEvents btnGetTestStatus As System.Windows.Forms.Button
    Friend WithEvents btnFMLow As System.Windows.Forms.Button
    Friend WithEvents btnFMHigh As System.Windows.Forms.Button
    Friend WithEvents btnAMLow As System.Windows.Forms.Button
    Friend WithEvents btnAMHigh As System.Windows.Forms.Button
    Friend WithEvents btnWX As System.Windows.Forms.Button
    Friend WithEvents btnAUX As System.Windows.Forms.Button
    Friend WithEvents btnUpdateTuner As System.Windows.Forms.Button
    Friend WithEvents gbx1 As System.Windows.Forms.GroupBox
    Friend WithEvents gbx2 As System.Windows.Forms.GroupBox
    Friend WithEvents gbx3 As System.Windows.Forms.GroupBox
    Friend WithEvents gbx5 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFMHigh As System.Windows.Forms.Label
    Friend WithEvents gbx4 As System.Windows.Forms.GroupBox
    Friend WithEvents gbxOtherControls As System.Windows.Forms.GroupBox
    Friend WithEvents lblGetTestStatus As System.Windows.Forms.Label
    Friend WithEvents btnFFWUP As System.Windows.Forms.Button
    Friend WithEvents chkTunerAOnly As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(fclsTest))
        Me.rtbLog = New System.Windows.Forms.RichTextBox
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnEraseMemory = New System.Windows.Forms.Button
        Me.btnOn = New System.Windows.Forms.Button
        Me.btnOff = New System.Windows.Forms.Button
        Me.btnReboot = New System.Windows.Forms.Button
        Me.btnGetTestStatus = New System.Windows.Forms.Button
        Me.btnFMLow = New System.Windows.Forms.Button
        Me.btnFMHigh = New System.Windows.Forms.Button
        Me.btnAMLow = New System.Windows.Forms.Button
        Me.btnAMHigh = New System.Windows.Forms.Button
        Me.btnWX = New System.Windows.Forms.Button
        Me.btnAUX = New System.Windows.Forms.Button
        Me.btnUpdateTuner = New System.Windows.Forms.Button
        Me.gbx1 = New System.Windows.Forms.GroupBox
        Me.gbx2 = New System.Windows.Forms.GroupBox
        Me.lblGetTestStatus = New System.Windows.Forms.Label
        Me.gbx3 = New System.Windows.Forms.GroupBox
        Me.lblFMHigh = New System.Windows.Forms.Label
        Me.gbx4 = New System.Windows.Forms.GroupBox
        Me.gbx5 = New System.Windows.Forms.GroupBox
        Me.gbxOtherControls = New System.Windows.Forms.GroupBox
        Me.btnFFWUP = New System.Windows.Forms.Button
        Me.chkTunerAOnly = New System.Windows.Forms.CheckBox
        Me.gbx1.SuspendLayout()
        Me.gbx2.SuspendLayout()
        Me.gbx3.SuspendLayout()
        Me.gbx4.SuspendLayout()
        Me.gbx5.SuspendLayout()
        Me.gbxOtherControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'rtbLog
        '
        Me.rtbLog.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbLog.Location = New System.Drawing.Point(0, 192)
        Me.rtbLog.Name = "rtbLog"
        Me.rtbLog.ReadOnly = True
        Me.rtbLog.Size = New System.Drawing.Size(760, 344)
        Me.rtbLog.TabIndex = 11
        Me.rtbLog.Text = ""
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(344, 544)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.TabIndex = 12
        Me.btnClear.Text = "Clear"
        '
        'btnEraseMemory
        '
        Me.btnEraseMemory.Location = New System.Drawing.Point(8, 24)
        Me.btnEraseMemory.Name = "btnEraseMemory"
        Me.btnEraseMemory.Size = New System.Drawing.Size(96, 23)
        Me.btnEraseMemory.TabIndex = 7
        Me.btnEraseMemory.Text = "Erase Memory"
        '
        'btnOn
        '
        Me.btnOn.Location = New System.Drawing.Point(8, 24)
        Me.btnOn.Name = "btnOn"
        Me.btnOn.Size = New System.Drawing.Size(48, 23)
        Me.btnOn.TabIndex = 8
        Me.btnOn.Text = "On"
        '
        'btnOff
        '
        Me.btnOff.Location = New System.Drawing.Point(56, 24)
        Me.btnOff.Name = "btnOff"
        Me.btnOff.Size = New System.Drawing.Size(48, 23)
        Me.btnOff.TabIndex = 9
        Me.btnOff.Text = "Off"
        '
        'btnReboot
        '
        Me.btnReboot.Location = New System.Drawing.Point(8, 56)
        Me.btnReboot.Name = "btnReboot"
        Me.btnReboot.Size = New System.Drawing.Size(96, 23)
        Me.btnReboot.TabIndex = 10
        Me.btnReboot.Text = "Reboot"
        '
        'btnGetTestStatus
        '
        Me.btnGetTestStatus.Location = New System.Drawing.Point(8, 24)
        Me.btnGetTestStatus.Name = "btnGetTestStatus"
        Me.btnGetTestStatus.Size = New System.Drawing.Size(96, 23)
        Me.btnGetTestStatus.TabIndex = 0
        Me.btnGetTestStatus.Text = "Get Test Status"
        '
        'btnFMLow
        '
        Me.btnFMLow.Location = New System.Drawing.Point(8, 24)
        Me.btnFMLow.Name = "btnFMLow"
        Me.btnFMLow.Size = New System.Drawing.Size(64, 23)
        Me.btnFMLow.TabIndex = 1
        Me.btnFMLow.Text = "FM Low"
        '
        'btnFMHigh
        '
        Me.btnFMHigh.Location = New System.Drawing.Point(8, 24)
        Me.btnFMHigh.Name = "btnFMHigh"
        Me.btnFMHigh.Size = New System.Drawing.Size(80, 23)
        Me.btnFMHigh.TabIndex = 2
        Me.btnFMHigh.Text = "FM High"
        '
        'btnAMLow
        '
        Me.btnAMLow.Location = New System.Drawing.Point(8, 80)
        Me.btnAMLow.Name = "btnAMLow"
        Me.btnAMLow.Size = New System.Drawing.Size(64, 23)
        Me.btnAMLow.TabIndex = 3
        Me.btnAMLow.Text = "AM Low"
        '
        'btnAMHigh
        '
        Me.btnAMHigh.Location = New System.Drawing.Point(8, 56)
        Me.btnAMHigh.Name = "btnAMHigh"
        Me.btnAMHigh.Size = New System.Drawing.Size(64, 23)
        Me.btnAMHigh.TabIndex = 4
        Me.btnAMHigh.Text = "AM High"
        '
        'btnWX
        '
        Me.btnWX.Location = New System.Drawing.Point(8, 112)
        Me.btnWX.Name = "btnWX"
        Me.btnWX.Size = New System.Drawing.Size(64, 23)
        Me.btnWX.TabIndex = 5
        Me.btnWX.Text = "WX"
        '
        'btnAUX
        '
        Me.btnAUX.Location = New System.Drawing.Point(8, 144)
        Me.btnAUX.Name = "btnAUX"
        Me.btnAUX.Size = New System.Drawing.Size(64, 23)
        Me.btnAUX.TabIndex = 6
        Me.btnAUX.Text = "AUX"
        '
        'btnUpdateTuner
        '
        Me.btnUpdateTuner.Location = New System.Drawing.Point(8, 24)
        Me.btnUpdateTuner.Name = "btnUpdateTuner"
        Me.btnUpdateTuner.Size = New System.Drawing.Size(96, 23)
        Me.btnUpdateTuner.TabIndex = 13
        Me.btnUpdateTuner.Text = "Update Tuner"
        '
        'gbx1
        '
        Me.gbx1.Controls.Add(Me.btnUpdateTuner)
        Me.gbx1.Location = New System.Drawing.Point(8, 8)
        Me.gbx1.Name = "gbx1"
        Me.gbx1.Size = New System.Drawing.Size(112, 64)
        Me.gbx1.TabIndex = 14
        Me.gbx1.TabStop = False
        Me.gbx1.Text = "Step 1"
        '
        'gbx2
        '
        Me.gbx2.Controls.Add(Me.lblGetTestStatus)
        Me.gbx2.Controls.Add(Me.btnGetTestStatus)
        Me.gbx2.Location = New System.Drawing.Point(128, 8)
        Me.gbx2.Name = "gbx2"
        Me.gbx2.Size = New System.Drawing.Size(112, 88)
        Me.gbx2.TabIndex = 15
        Me.gbx2.TabStop = False
        Me.gbx2.Text = "Step 2"
        '
        'lblGetTestStatus
        '
        Me.lblGetTestStatus.Location = New System.Drawing.Point(8, 48)
        Me.lblGetTestStatus.Name = "lblGetTestStatus"
        Me.lblGetTestStatus.Size = New System.Drawing.Size(96, 32)
        Me.lblGetTestStatus.TabIndex = 1
        Me.lblGetTestStatus.Text = "Should be PASSED"
        Me.lblGetTestStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx3
        '
        Me.gbx3.Controls.Add(Me.lblFMHigh)
        Me.gbx3.Controls.Add(Me.btnFMHigh)
        Me.gbx3.Location = New System.Drawing.Point(248, 8)
        Me.gbx3.Name = "gbx3"
        Me.gbx3.Size = New System.Drawing.Size(96, 72)
        Me.gbx3.TabIndex = 16
        Me.gbx3.TabStop = False
        Me.gbx3.Text = "Step 3"
        '
        'lblFMHigh
        '
        Me.lblFMHigh.Location = New System.Drawing.Point(8, 48)
        Me.lblFMHigh.Name = "lblFMHigh"
        Me.lblFMHigh.Size = New System.Drawing.Size(80, 16)
        Me.lblFMHigh.TabIndex = 3
        Me.lblFMHigh.Text = "Check RDS"
        Me.lblFMHigh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbx4
        '
        Me.gbx4.Controls.Add(Me.btnFMLow)
        Me.gbx4.Controls.Add(Me.btnAMHigh)
        Me.gbx4.Controls.Add(Me.btnAMLow)
        Me.gbx4.Controls.Add(Me.btnWX)
        Me.gbx4.Controls.Add(Me.btnAUX)
        Me.gbx4.Location = New System.Drawing.Point(352, 8)
        Me.gbx4.Name = "gbx4"
        Me.gbx4.Size = New System.Drawing.Size(80, 176)
        Me.gbx4.TabIndex = 17
        Me.gbx4.TabStop = False
        Me.gbx4.Text = "Step 4"
        '
        'gbx5
        '
        Me.gbx5.Controls.Add(Me.btnEraseMemory)
        Me.gbx5.Location = New System.Drawing.Point(440, 8)
        Me.gbx5.Name = "gbx5"
        Me.gbx5.Size = New System.Drawing.Size(112, 56)
        Me.gbx5.TabIndex = 18
        Me.gbx5.TabStop = False
        Me.gbx5.Text = "Step 5"
        '
        'gbxOtherControls
        '
        Me.gbxOtherControls.Controls.Add(Me.btnFFWUP)
        Me.gbxOtherControls.Controls.Add(Me.btnOn)
        Me.gbxOtherControls.Controls.Add(Me.btnOff)
        Me.gbxOtherControls.Controls.Add(Me.btnReboot)
        Me.gbxOtherControls.Location = New System.Drawing.Point(648, 8)
        Me.gbxOtherControls.Name = "gbxOtherControls"
        Me.gbxOtherControls.Size = New System.Drawing.Size(112, 120)
        Me.gbxOtherControls.TabIndex = 19
        Me.gbxOtherControls.TabStop = False
        Me.gbxOtherControls.Text = "Other Controls"
        '
        'btnFFWUP
        '
        Me.btnFFWUP.Location = New System.Drawing.Point(8, 88)
        Me.btnFFWUP.Name = "btnFFWUP"
        Me.btnFFWUP.Size = New System.Drawing.Size(96, 23)
        Me.btnFFWUP.TabIndex = 11
        Me.btnFFWUP.Text = "Force FW UP"
        '
        'chkTunerAOnly
        '
        Me.chkTunerAOnly.Location = New System.Drawing.Point(64, 144)
        Me.chkTunerAOnly.Name = "chkTunerAOnly"
        Me.chkTunerAOnly.TabIndex = 20
        Me.chkTunerAOnly.Text = "Tuner-A Only"
        '
        'fclsTest
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(768, 570)
        Me.Controls.Add(Me.chkTunerAOnly)
        Me.Controls.Add(Me.gbxOtherControls)
        Me.Controls.Add(Me.gbx5)
        Me.Controls.Add(Me.gbx4)
        Me.Controls.Add(Me.gbx3)
        Me.Controls.Add(Me.gbx2)
        Me.Controls.Add(Me.gbx1)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.rtbLog)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fclsTest"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tuner Test"
        Me.gbx1.ResumeLayout(False)
        Me.gbx2.ResumeLayout(False)
        Me.gbx3.ResumeLayout(False)
        Me.gbx4.ResumeLayout(False)
        Me.gbx5.ResumeLayout(False)
        Me.gbxOtherControls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
