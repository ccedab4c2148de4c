' On load, the splash form moves its text labels onto the splash picture box and fills them with
' version, contact and firmware text. If boolCheckHardware is set, it then probes tuner A and,
' depending on what A reports, tuner B. Each board that opens adds a line naming its type and
' version to the hardware label. The flag is read only during Load, so callers must set it before
' the form is shown. The OK button simply closes the form.
Option Strict On
Public Class fclsSplash

    ''' <summary>
    ''' Defaults to False, which skips all tuner probing and leaves the hardware label empty.
    ''' </summary>
    Public boolCheckHardware As Boolean = False

    Private Sub fclsSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objTunerBoard As clsTunerBoard
        Dim objTunerBoardB As clsTunerBoard

        ' Parent the Copyright label to the Picture Box containing the Splash Screen
        lblTransparentCopyright1.Parent = picSplash
        ' The minor version is padded to two digits, so major 1 and minor 5 display as "1.05".
        lblTransparentCopyright1.Text = "NorlaNor Tuner Configurator" & vbCrLf & vbCrLf & _
            "Version " & cg_intVersionMajor.ToString("#0") & "." & cg_intVersionMinor.ToString("00") & vbCrLf & _
            "Copyright 2008" & vbCrLf & vbCrLf & _
            "Example Audio Company" & vbCrLf & _
            "100 Sample Street" & vbCrLf & _
            "Anytown, ST  00000" & vbCrLf & _
            "USA" & vbCrLf & vbCrLf & _
            "http://www.audio-company.example"

        ' With the picture box as parent, each label is positioned relative to it and draws over
        ' the splash image rather than the form.
        lblTransparentCopyright2.Parent = picSplash
        lblTransparentCopyright2.Text = _
            "Sales:" & vbCrLf & _
            "    sales@audio-company.example" & vbCrLf & _
            "    (555) 010-0100" & vbCrLf & _
            "    (555) 010-0199 x222" & vbCrLf & _
            "International Sales:" & vbCrLf & _
            "    intlsales@audio-company.example" & vbCrLf & _
            "    +1-555-010-0100 x227" & vbCrLf & vbCrLf & _
            "Tech Support:" & vbCrLf & _
            "    support@audio-company.example" & vbCrLf & _
            "    (555) 010-0100" & vbCrLf & _
            "    (555) 010-0199"

        lblTransparentFirmware.Parent = picSplash
        ' The firmware lines come from FirmwareList and follow a fixed header line.
        lblTransparentFirmware.Text = _
            "Tuner Firmware Version Information:" & vbCrLf & FirmwareList()

        lblHardware.Parent = picSplash
        ' Starts empty so nothing shows when probing is off or neither tuner opens.
        lblHardware.Text = ""

        If boolCheckHardware Then
            ' The wait cursor is set on the main form, not the splash, and is reset only at the
            ' end of this branch.
            g_objMain.Cursor = Cursors.WaitCursor
            lblHardware.Text = ""
            objTunerBoard = New clsTunerBoard(clsTunerBoard.Tuners.A)
            If objTunerBoard.Open Then
                lblHardware.Text = "Hardware Information" & vbCrLf

                ' Each recognised board type appends one indented line after the header; a type
                ' matching none of these branches leaves only the header.
                If objTunerBoard.BoardType = Boards.FM Then
                    lblHardware.Text &= "  Tuner-A T2-FM " & objTunerBoard.Version & vbCrLf
                    ' The FM, XM and both retro types turn the whole label red, and nothing later
                    ' resets the colour.
                    lblHardware.ForeColor = Color.Red
                ElseIf objTunerBoard.BoardType = Boards.XM Then
                    lblHardware.Text &= "  Tuner-A T2-XM " & objTunerBoard.Version & vbCrLf
                    lblHardware.ForeColor = Color.Red
                ElseIf objTunerBoard.BoardType = Boards.FMG_Retro Then
                    lblHardware.Text &= "  Tuner-A T2G-FM " & objTunerBoard.Version & " (T2 Mode)" & vbCrLf
                    lblHardware.ForeColor = Color.Red
                ElseIf objTunerBoard.BoardType = Boards.XMG_Retro Then
                    lblHardware.Text &= "  Tuner-A T2G-XM " & objTunerBoard.Version & " (T2 Mode)" & vbCrLf
                    lblHardware.ForeColor = Color.Red
                ElseIf objTunerBoard.BoardType = Boards.FMG Then
                    lblHardware.Text &= "  Tuner-A T2G-FM " & objTunerBoard.Version & vbCrLf
                ElseIf objTunerBoard.BoardType = Boards.XMG Then
                    lblHardware.Text &= "  Tuner-A T2G-XM " & objTunerBoard.Version & vbCrLf
                ElseIf objTunerBoard.BoardType = Boards.SIR Then
                    lblHardware.Text &= "  NV-T2SIR " & objTunerBoard.Version & vbCrLf
                ElseIf objTunerBoard.BoardType = Boards.FAM Then
                    lblHardware.Text &= "  NV-T2FAM " & objTunerBoard.Version & vbCrLf
                ElseIf objTunerBoard.BoardType = Boards.DAB Then
                    lblHardware.Text &= "  NV-T2DAB " & objTunerBoard.Version & vbCrLf
                End If

                ' Tuner A is closed before tuner B is opened, so the two are never open together.
                objTunerBoard.Close()
            End If

            ' The tuner B object is always constructed, but it is opened only when the condition
            ' below holds.
            objTunerBoardB = New clsTunerBoard(clsTunerBoard.Tuners.B)
            ' Tuner B is probed only when tuner A did not open or reported an old board type (up to
            ' Boards.LAST_OLD).
            If (Not objTunerBoard.Opened) OrElse (objTunerBoard.BoardType <= Boards.LAST_OLD) Then
                If objTunerBoardB.Open Then
                    ' The header is added here only when tuner A did not open and so wrote
                    ' nothing.
                    If lblHardware.Text = "" Then
                        lblHardware.Text = "Hardware Information" & vbCrLf
                    End If

                    ' This chain has no branches for SIR, FAM or DAB, so a tuner B of those types
                    ' adds no line beyond the header.
                    If objTunerBoardB.BoardType = Boards.FM Then
                        lblHardware.Text &= "  Tuner-B T2-FM " & objTunerBoardB.Version & vbCrLf
                        lblHardware.ForeColor = Color.Red
                    ElseIf objTunerBoardB.BoardType = Boards.XM Then
                        lblHardware.Text &= "  Tuner-B T2-XM " & objTunerBoardB.Version & vbCrLf
                        lblHardware.ForeColor = Color.Red
                    ElseIf objTunerBoardB.BoardType = Boards.FMG_Retro Then
                        lblHardware.Text &= "  Tuner-B T2G-FM " & objTunerBoardB.Version & " (T2 Mode)" & vbCrLf
                        lblHardware.ForeColor = Color.Red
                    ElseIf objTunerBoardB.BoardType = Boards.XMG_Retro Then
                        lblHardware.Text &= "  Tuner-B T2G-XM " & objTunerBoardB.Version & " (T2 Mode)" & vbCrLf
                        lblHardware.ForeColor = Color.Red
                    ElseIf objTunerBoardB.BoardType = Boards.FMG Then
                        lblHardware.Text &= "  Tuner-B T2G-FM " & objTunerBoardB.Version & vbCrLf
                    ElseIf objTunerBoardB.BoardType = Boards.XMG Then
                        lblHardware.Text &= "  Tuner-B T2G-XM " & objTunerBoardB.Version & vbCrLf
                    End If

                    objTunerBoardB.Close()
                End If
            End If
            ' The cursor is restored whichever tuners opened.
            g_objMain.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Closing is the only action, so the form's result depends on how it was shown.
        Me.Close()
    End Sub
End Class
