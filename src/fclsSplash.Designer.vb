Partial Class fclsSplash
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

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
    Friend WithEvents picSplash As System.Windows.Forms.PictureBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblHardware As TunerConfigurator.ctrlTransparentLabel
    Friend WithEvents lblTransparentCopyright1 As TunerConfigurator.ctrlTransparentLabel
    Friend WithEvents lblTransparentCopyright2 As TunerConfigurator.ctrlTransparentLabel
    Friend WithEvents lblTransparentFirmware As TunerConfigurator.ctrlTransparentLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(fclsSplash))
        Me.picSplash = New System.Windows.Forms.PictureBox
        Me.lblTransparentCopyright1 = New TunerConfigurator.ctrlTransparentLabel
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblHardware = New TunerConfigurator.ctrlTransparentLabel
        Me.lblTransparentCopyright2 = New TunerConfigurator.ctrlTransparentLabel
        Me.lblTransparentFirmware = New TunerConfigurator.ctrlTransparentLabel
        Me.SuspendLayout()
        '
        'picSplash
        '
        Me.picSplash.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picSplash.Image = CType(resources.GetObject("picSplash.Image"), System.Drawing.Image)
        Me.picSplash.Location = New System.Drawing.Point(12, 12)
        Me.picSplash.Name = "picSplash"
        Me.picSplash.Size = New System.Drawing.Size(864, 623)
        Me.picSplash.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSplash.TabIndex = 0
        Me.picSplash.TabStop = False
        '
        'lblTransparentCopyright1
        '
        Me.lblTransparentCopyright1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTransparentCopyright1.BackColor = System.Drawing.Color.Transparent
        Me.lblTransparentCopyright1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransparentCopyright1.Location = New System.Drawing.Point(248, 164)
        Me.lblTransparentCopyright1.Name = "lblTransparentCopyright1"
        Me.lblTransparentCopyright1.Size = New System.Drawing.Size(260, 228)
        Me.lblTransparentCopyright1.TabIndex = 1
        Me.lblTransparentCopyright1.Text = "Copyright Notice 1"
        '
        'btnOK
        '
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(400, 595)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 27)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.Visible = False
        '
        'lblHardware
        '
        Me.lblHardware.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHardware.BackColor = System.Drawing.Color.Transparent
        Me.lblHardware.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHardware.Location = New System.Drawing.Point(514, 577)
        Me.lblHardware.Name = "lblHardware"
        Me.lblHardware.Size = New System.Drawing.Size(360, 55)
        Me.lblHardware.TabIndex = 3
        Me.lblHardware.Text = "Hardware Info"
        '
        'lblTransparentCopyright2
        '
        Me.lblTransparentCopyright2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTransparentCopyright2.BackColor = System.Drawing.Color.Transparent
        Me.lblTransparentCopyright2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransparentCopyright2.Location = New System.Drawing.Point(508, 164)
        Me.lblTransparentCopyright2.Name = "lblTransparentCopyright2"
        Me.lblTransparentCopyright2.Size = New System.Drawing.Size(336, 228)
        Me.lblTransparentCopyright2.TabIndex = 4
        Me.lblTransparentCopyright2.Text = "Copyright Notice 2"
        '
        'lblTransparentFirmware
        '
        Me.lblTransparentFirmware.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTransparentFirmware.BackColor = System.Drawing.Color.Transparent
        Me.lblTransparentFirmware.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransparentFirmware.Location = New System.Drawing.Point(368, 392)
        Me.lblTransparentFirmware.Name = "lblTransparentFirmware"
        Me.lblTransparentFirmware.Size = New System.Drawing.Size(336, 180)
        Me.lblTransparentFirmware.TabIndex = 5
        Me.lblTransparentFirmware.Text = "Firmware Info"
        '
        'fclsSplash
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(888, 646)
        Me.Controls.Add(Me.lblTransparentFirmware)
        Me.Controls.Add(Me.lblTransparentCopyright2)
        Me.Controls.Add(Me.lblHardware)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblTransparentCopyright1)
        Me.Controls.Add(Me.picSplash)
        Me.Cursor = System.Windows.Forms.Cursors.Cross
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fclsSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tuner Configurator Splash"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
