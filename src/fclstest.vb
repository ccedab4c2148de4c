''' <summary>
''' A Windows Forms test panel that sends tuner commands to board A and, unless chkTunerAOnly is
''' checked, also to board B, and can push a configuration to each selected board. While the form is
''' open, clsExternalComm log output goes to rtbLog: it is attached on Load and detached on Closing.
''' Most buttons go through SendCmd, and the tuning buttons follow a band command with a delayed
''' _SIGLEV query. The update button turns logging off, loads a fixed configuration and sends it to
''' each board, then reloads the user's file and turns logging back on.
''' </summary>
Public Class fclsTest
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub fclsTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Send log messages to rtbLog.
        clsExternalComm.SetLog(rtbLog)


    End Sub

    Private Sub fclsTest_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Detaches rtbLog so clsExternalComm stops writing to this form's control once it closes.
        clsExternalComm.SetLog(Nothing)
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        rtbLog.ResetText()
    End Sub

    ''' <summary>
    ''' Each board gets its own clsTunerBoard that is opened, sent one command framed as *T'A' or
    ''' *T'B' plus the command and a carriage return, read with a 2000 timeout argument, then
    ''' closed. A board whose Open fails is skipped without a message.
    ''' </summary>
    Private Sub SendCmd(ByVal strCmd As String)
        Me.Cursor = Cursors.WaitCursor
        Dim strResp As String
        Dim objTunerBoard As New clsTunerBoard(clsTunerBoard.Tuners.A)
        If objTunerBoard.Open() Then
            objTunerBoard.Send("*T'A'" & strCmd & vbCr)
            objTunerBoard.Receive(strResp, 2000)
            objTunerBoard.Close()
        End If
        ' Tuner A is always tried; B is added only when the A-only box is unchecked, reusing the
        ' same variable.
        If Not chkTunerAOnly.Checked Then
            objTunerBoard = New clsTunerBoard(clsTunerBoard.Tuners.B)
            If objTunerBoard.Open() Then
                objTunerBoard.Send("*T'B'" & strCmd & vbCr)
                objTunerBoard.Receive(strResp, 2000)
                objTunerBoard.Close()
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnEraseMemory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEraseMemory.Click
        SendCmd("_MEMRST")
    End Sub

    Private Sub btnOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOn.Click
        SendCmd("ON")
    End Sub

    Private Sub btnOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOff.Click
        SendCmd("OFF")
    End Sub

    Private Sub btnReboot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReboot.Click
        SendCmd("_REBOOT")
    End Sub

    Private Sub btnGetTestStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetTestStatus.Click
        SendCmd("_GETTST")
    End Sub

    Private Sub btnFMLow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFMLow.Click
        SendCmd("FM88.7")
        ' The pause comes between the tune and the signal-level query. With B enabled the order is
        ' tune A, tune B, wait, query A, query B, because each SendCmd covers both boards.
        Delay(500)
        SendCmd("_SIGLEV")
    End Sub

    Private Sub btnFMHigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFMHigh.Click
        SendCmd("FM107.1")
        Delay(500)
        SendCmd("_SIGLEV")
    End Sub

    Private Sub btnAMLow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAMLow.Click
        SendCmd("AM550")
        Delay(500)
        SendCmd("_SIGLEV")
    End Sub

    Private Sub btnAMHigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAMHigh.Click
        SendCmd("AM1530")
        ' This band waits 1500 before querying, longer than the 500 used by the other tuning
        ' buttons.
        Delay(1500)
        SendCmd("_SIGLEV")
    End Sub

    Private Sub btnWX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWX.Click
        SendCmd("WX7")
        Delay(500)
        SendCmd("_SIGLEV")
    End Sub

    Private Sub btnAUX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAUX.Click
        SendCmd("AUX")
    End Sub

    Private Sub btnUpdateTuner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateTuner.Click
        rtbLog.ResetText()
        ' Logging stays off for the whole update and is reattached only after the user's file is
        ' reloaded.
        clsExternalComm.SetLog(Nothing)

        'Temporarily modify configuration to a safe setting; the user's file is loaded again below.
        Dim strFileName As String = ""
        ' The name is kept only when config data exists; if it stays empty, no file is reloaded at
        ' the end.
        If IsSomething(g_objConfigData) Then strFileName = g_objConfigData.FileName
        g_objMain.LoadFile("Cincinnati, OH")

        Dim intTuner As clsTunerBoard.Tuners
        For intTuner = clsTunerBoard.Tuners.A To clsTunerBoard.Tuners.B
            ' The Or condition always includes A and includes B only when the A-only box is
            ' unchecked.
            If (intTuner = clsTunerBoard.Tuners.A) Or (Not chkTunerAOnly.Checked) Then
                Dim objTunerBoard As New clsTunerBoard(intTuner)
                If objTunerBoard.Open() Then
                    Dim frmUpdateTuner As New fclsUpdateTuner
                    frmUpdateTuner.Show()
                    ' The board reports its status and progress into the update window for the
                    ' length of SendConfig.
                    objTunerBoard.SetStatusControl(frmUpdateTuner.lvwStatus)
                    objTunerBoard.SetProgressBar(frmUpdateTuner.progStatus)
                    ' This runs before each send, so it runs once per board. SendConfig then
                    ' receives the RawFM buffer together with the used byte count from
                    ' SignatureFM.
                    g_objConfigData.UpdateSysVer()
                    If Not objTunerBoard.SendConfig(g_objConfigData.RawFM, g_objConfigData.SignatureFM.intUsedBytes) Then
                        MessageBox.Show("Unable to send configruation to Tuner." & vbCrLf & _
                            "Please check power and cable connections.", "Error communicating with Tuner", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    frmUpdateTuner.Close()
                Else
                    MessageBox.Show("Unable to detect Tuner." & vbCrLf & _
                        "Please check power and cable connections.", "Error communicating with Tuner", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                ' Close is called whether or not Open succeeded.
                objTunerBoard.Close()
            End If
        Next

        If strFileName <> "" Then g_objMain.LoadFile(strFileName)

        ' Send log messages to rtbLog.
        clsExternalComm.SetLog(rtbLog)
    End Sub

    Private Sub btnFFWUP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFFWUP.Click
        SendCmd("_FFWUP")
    End Sub
End Class
