' Drives the main wizard form: it loads a configuration file into the shared g_objConfigData,
' keeps the title and the Next/Back buttons in step with the selected tab, and writes the
' configuration to one or both tuner boards. LoadFile replaces g_objConfigData and then sets
' tclMain.SelectedIndex, which raises tclMain_SelectedIndexChanged and so SetupTabs whenever the
' index actually changes. btnUpdateSystem_Click saves the configuration, decides which tuners to
' update and calls UpdateSystem once per tuner. UpdateSystem opens the board, checks its reported
' type against the configured model and sends the matching raw block. The model properties, the
' tab fill paths and the update all read g_objConfigData, so a configuration must be loaded first.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class fclsMain

    Inherits System.Windows.Forms.Form

#Region " Properties "

    ''' <summary>
    ''' Each Is...Model property compares g_objConfigData.Model with one Models value. It
    ''' dereferences g_objConfigData, so it is only meaningful after a configuration has been
    ''' loaded.
    ''' </summary>
    Private ReadOnly Property IsDfgModel() As Boolean
        Get
            Return (g_objConfigData.Model = Models.T2DFG)
        End Get
    End Property

    Private ReadOnly Property IsFxgModel() As Boolean
        Get
            Return (g_objConfigData.Model = Models.T2FXG)
        End Get
    End Property

    Private ReadOnly Property IsDxgModel() As Boolean
        Get
            Return (g_objConfigData.Model = Models.T2DXG)
        End Get
    End Property

    Private ReadOnly Property IsSiriusModel() As Boolean
        Get
            Return (g_objConfigData.Model = Models.T2SIR)
        End Get
    End Property

    Private ReadOnly Property IsFamModel() As Boolean
        Get
            Return (g_objConfigData.Model = Models.T2FAM)
        End Get
    End Property

    Private ReadOnly Property IsDabModel() As Boolean
        Get
            Return (g_objConfigData.Model = Models.T2DAB)
        End Get
    End Property

#End Region

#Region " File Open/Save Infrastructure Code "

    Private Sub btnStartLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartLoad.Click
        ' With no name, LoadFile asks for a file through the open dialog.
        LoadFile()
    End Sub

#End Region

#Region " Miscellaneous Display Infrastructure "

    Private Sub UpdateTitle()

        ' The title is rebuilt from the base text on every call, so repeated calls never stack
        ' suffixes. After a failed open, g_objConfigData is Nothing and the title falls back to
        ' the base text alone.
        Me.Text = "NorlaNor Tuner Configurator"
        If (IsSomething(g_objConfigData)) Then
            Me.Text += " -- " & g_objConfigData.Description
            If (g_objConfigData.IsReadOnly) Then
                Me.Text += " (Read-Only)"
            End If
        End If

    End Sub

    Private Sub tclMain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tclMain.SelectedIndexChanged
        ' This runs for every tab change, including those made by btnNext, btnBack and LoadFile.
        SetupTabs()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        ' Next and Back step the index by one. SetupTabs disables Back on tabStart and Next on
        ' tabUpdateSystem, which keeps these buttons from stepping past those tabs.
        tclMain.SelectedIndex = tclMain.SelectedIndex + 1

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        tclMain.SelectedIndex = tclMain.SelectedIndex - 1

    End Sub

    Public Sub SetupTabs()

        ' m_intInUpdate is raised on entry and lowered on exit, so it is nonzero while the tab's
        ' controls are being refilled. The tab tests are separate Ifs, but only the selected tab
        ' can match; a tab not listed here leaves the buttons as they were.
        m_intInUpdate = m_intInUpdate + 1

        If tclMain.SelectedTab Is tabStart Then

            btnNext.Text = "Next >"
            btnNext.Enabled = True
            btnBack.Enabled = False

        End If

        If tclMain.SelectedTab Is tabConfig Then

            ConfigUpdate()
            btnNext.Text = "Next >"
            btnNext.Enabled = True
            btnBack.Enabled = True

        End If

        If tclMain.SelectedTab Is tabPresetsFM Then

            ' Each tab's controls are refilled every time the tab is selected, not only on the
            ' first visit.
            PresetFMFill(0, 0)
            btnNext.Text = "Next >"
            btnNext.Enabled = True
            btnBack.Enabled = True

        End If

        If tclMain.SelectedTab Is tabCategories Then

            CategoriesFill(0)
            btnNext.Text = "Next >"
            btnNext.Enabled = True
            btnBack.Enabled = True

        End If

        If tclMain.SelectedTab Is tabFMFreqs Then

            FMFill(0D)
            btnNext.Text = "Next >"
            btnNext.Enabled = True
            btnBack.Enabled = True

        End If

        If tclMain.SelectedTab Is tabAMFreqs Then

            AMFill(0D)
            btnNext.Text = "Next >"
            btnNext.Enabled = True
            btnBack.Enabled = True

        End If

        If tclMain.SelectedTab Is tabPresetsXM Then

            XMPresetFill(0, 0)
            btnNext.Text = "Next >"
            btnNext.Enabled = True
            btnBack.Enabled = True

        End If

        If tclMain.SelectedTab Is tabUpdateSystem Then

            ' On the last tab, Next is relabelled and disabled, because the write itself is
            ' started by btnUpdateSystem.
            btnNext.Text = "Finished"
            btnNext.Enabled = False
            btnBack.Enabled = True

        End If

        m_intInUpdate = m_intInUpdate - 1

    End Sub

#End Region

#Region " Open File Code "


    Public Sub LoadFile(Optional ByVal strFileName As String = Nothing)

        If (IsNothing(strFileName)) Then

            ' The "*" placeholder is passed through QualifyFileName, and the directory part of the
            ' result becomes the dialog's starting folder.
            strFileName = "*"
            QualifyFileName(strFileName, FileTypes.Config)

            dlgOpenFileConfig.InitialDirectory = Path.GetDirectoryName( _
                strFileName)

            If (dlgOpenFileConfig.ShowDialog(Me) _
                = System.Windows.Forms.DialogResult.Cancel) Then
                ' Cancelling leaves the current configuration, title and tab untouched.
                Return
            End If
            strFileName = dlgOpenFileConfig.FileName
        End If
        ' The name is qualified here whether it came from the caller or from the dialog.
        QualifyFileName(strFileName, FileTypes.Config)

        ' g_objConfigData is replaced before Open is called, so a failed open also discards any
        ' previously loaded configuration. The variable is then cleared and the form returns to
        ' the first tab.
        g_objConfigData = New clsConfigData(Models.T2DFG, "")
        If (Not g_objConfigData.Open(strFileName)) Then

            g_objConfigData = Nothing
            UpdateTitle()
            tclMain.SelectedIndex = 0
            Return

        End If

        UpdateTitle()
        UpdateDisplay()
        ' On success the form moves to index 1, and SetupTabs then fills whichever tab sits there.
        tclMain.SelectedIndex = 1
    End Sub

#End Region

    Private Function UpdateSystem( _
        ByVal Tuner As clsTunerBoard.Tuners) As Boolean

        ' UpdateSystem shows the progress form and opens the board, then branches on BoardType.
        ' FM, XM and both Retro types are refused with a message. FMG accepts T2DFG on either
        ' tuner, or T2FXG on tuner A only. XMG accepts T2DXG on either tuner, or T2FXG on tuner B
        ' only. SIR, FAM and DAB each require their matching model. Example: a T2FXG configuration
        ' sent to tuner B on a board that reports FMG fails the check and returns False.
        Dim objTunerBoard As New clsTunerBoard(Tuner)
        Dim objfclsUpdateTuner As New fclsUpdateTuner
        objfclsUpdateTuner.Show()

        Dim blnSuccess As Boolean = objTunerBoard.Open()

        If (blnSuccess And (objTunerBoard.BoardType = Boards.FM Or objTunerBoard.BoardType = Boards.XM)) Then

            'T2 tuner is not supported by this version of Tuner Configurator
            objfclsUpdateTuner.Close()
            ' Every early return closes both the progress form and the board itself, because it
            ' skips the shared cleanup at the end.
            objTunerBoard.Close()
            MessageBox.Show( _
            "A NV-T2xx tuner has been detected." & _
            ControlChars.CrLf & ControlChars.CrLf & _
            "Please exit the Tuner Configurator and run the T2 Configurator.", _
            "Tuner Version Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return (False)

        ElseIf (blnSuccess And (objTunerBoard.BoardType = Boards.FMG_Retro Or objTunerBoard.BoardType = Boards.XMG_Retro)) Then

            'T2G in Compatibility Mode is not supported by this version of Tuner Configurator
            objfclsUpdateTuner.Close()
            objTunerBoard.Close()
            MessageBox.Show( _
            "A NV-T2xxG tuner which is configured to run in NV-T2xx compatibility mode has been detected." & _
            ControlChars.CrLf & ControlChars.CrLf & _
            "If the tuner is to be used with a NV-I8D Concerto, please run the T2 Configurator software instead of the T2G Configurator software." & _
            ControlChars.CrLf & ControlChars.CrLf & _
            "If you wish to convert the tuner to T2G operations for use with a NV-I8G Grand Concerto or for stand-alone operation, please exit the T2G Configurator and run the T2G Conversion software found on the T2G Installation CD.", _
            "Tuner Version Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return (False)

        ElseIf (blnSuccess And objTunerBoard.BoardType = Boards.FMG) Then

            If Not (g_objConfigData.Model = Models.T2DFG Or _
              (Tuner = clsTunerBoard.Tuners.A And g_objConfigData.Model = Models.T2FXG)) Then
                objfclsUpdateTuner.Close()
                objTunerBoard.Close()
                MessageBox.Show(
                "Unable to send configruation to Tuner." & _
                ControlChars.CrLf & _
                "Configuration does not match model of attached tuner.", _
                "Error communicating with Tuner", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' The status list and progress bar are attached before SendConfig so the send can
            ' report into the progress form. UpdateSysVer is called on the shared configuration
            ' just before the send. UpdateTitle then refreshes the title from that configuration.
            objTunerBoard.SetStatusControl(objfclsUpdateTuner.lvwStatus)
            objTunerBoard.SetProgressBar(objfclsUpdateTuner.progStatus)
            g_objConfigData.UpdateSysVer()
            ' Only the used byte count recorded in SignatureFM is passed along with RawFM.
            blnSuccess = objTunerBoard.SendConfig(g_objConfigData.RawFM, g_objConfigData.SignatureFM.intUsedBytes)
            UpdateTitle()

            If (Not blnSuccess) Then
                MessageBox.Show( _
                "Unable to send configruation to Tuner." & ControlChars.CrLf & _
                "Please check power and cable connections.", _
                "Error communicating with Tuner", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        ElseIf (blnSuccess And objTunerBoard.BoardType = Boards.XMG) Then

            If Not (g_objConfigData.Model = Models.T2DXG Or _
                (Tuner = clsTunerBoard.Tuners.B And g_objConfigData.Model = Models.T2FXG)) Then
                objfclsUpdateTuner.Close()
                objTunerBoard.Close()
                MessageBox.Show(
                "Unable to send configruation to Tuner." &
                ControlChars.CrLf &
                "Configuration does not match model of attached tuner.",
                "Error communicating with Tuner", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            objTunerBoard.SetStatusControl(objfclsUpdateTuner.lvwStatus)
            objTunerBoard.SetProgressBar(objfclsUpdateTuner.progStatus)
            g_objConfigData.UpdateSysVer()
            ' XMG boards receive the RawXM block, sized by SignatureXM.
            blnSuccess = objTunerBoard.SendConfig(g_objConfigData.RawXM, g_objConfigData.SignatureXM.intUsedBytes)
            UpdateTitle()

            If (Not blnSuccess) Then
                MessageBox.Show( _
                "Unable to send configruation to Tuner." & ControlChars.CrLf & _
                "Please check power and cable connections.", _
                "Error communicating with Tuner", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        ElseIf (blnSuccess And (objTunerBoard.BoardType = Boards.SIR Or _
                                objTunerBoard.BoardType = Boards.FAM Or _
                                objTunerBoard.BoardType = Boards.DAB) _
            ) Then

            ' SIR/SIR-HFP, FAM, DAB
            If ((objTunerBoard.BoardType = Boards.SIR And Not g_objConfigData.Model = Models.T2SIR) Or _
                (objTunerBoard.BoardType = Boards.FAM And Not g_objConfigData.Model = Models.T2FAM) Or _
                (objTunerBoard.BoardType = Boards.DAB And Not g_objConfigData.Model = Models.T2DAB)) Then

                objfclsUpdateTuner.Close()
                objTunerBoard.Close()
                MessageBox.Show(
                "Unable to send configruation to Tuner." & _
                ControlChars.CrLf & _
                "Configuration does not match model of attached tuner.", _
                "Error communicating with Tuner", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            objTunerBoard.SetStatusControl(objfclsUpdateTuner.lvwStatus)
            objTunerBoard.SetProgressBar(objfclsUpdateTuner.progStatus)
            g_objConfigData.UpdateSysVer()
            ' SIR, FAM and DAB boards all share the RawX block and its SignatureX byte count.
            blnSuccess = objTunerBoard.SendConfig(g_objConfigData.RawX, g_objConfigData.SignatureX.intUsedBytes)
            UpdateTitle()

            If (Not blnSuccess) Then
                MessageBox.Show( _
                    "Unable to send configruation to Tuner." & ControlChars.CrLf & _
                    "Please check power and cable connections.", _
                    "Error communicating with Tuner", _
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Else

            ' This branch is reached when Open fails or when the reported board type matches none
            ' of the branches above.
            MessageBox.Show( _
            "Unable to detect Tuner." & ControlChars.CrLf & _
            "Please check power and cable connections.", _
            "Error communicating with Tuner", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End If

        ' This is the shared cleanup for every path that did not return early.
        objTunerBoard.Close()
        objfclsUpdateTuner.Close()
        Return (blnSuccess)

    End Function

    Private Sub btnUpdateSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateSystem.Click

        ' The configuration is saved before any tuner is contacted, even if the tuner choice is
        ' then cancelled.
        g_objConfigData.Save(Nothing)

        Dim blnUpdateA As Boolean = True
        Dim blnUpdateB As Boolean = True
        ' For Sirius, FAM and DAB models, only tuner A is updated and no tuner choice is offered.
        If (IsSiriusModel Or IsFamModel Or IsDabModel) Then
            blnUpdateB = False
        Else
            Dim dlgSelect As New fclsChooseTuner
            ' Both is preselected. Choosing A clears the B flag, choosing B clears the A flag, and
            ' Both leaves both flags set.
            dlgSelect.rdoBoth.Checked = True
            dlgSelect.Text = "Select Tuner to Update"
            If (dlgSelect.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK) Then
                Return
            End If
            If (dlgSelect.rdoTunerA.Checked) Then
                blnUpdateB = False
            End If
            If (dlgSelect.rdoTunerB.Checked) Then
                blnUpdateA = False
            End If
        End If

        Dim blnSuccess As Boolean = True

        ' blnSuccess gates tuner B, so a failure on A skips B entirely. Example: with Both chosen,
        ' if A fails then B is never attempted and no success message appears.
        If (blnSuccess And blnUpdateA) Then
            blnSuccess = UpdateSystem(clsTunerBoard.Tuners.A)
        End If

        If (blnSuccess And blnUpdateB) Then

            If (blnUpdateA) Then
                ' The 2000 pause is only inserted between two consecutive updates, never before B
                ' on its own.
                Delay(2000)
            End If
            blnSuccess = UpdateSystem(clsTunerBoard.Tuners.B)

        End If

        ' The success message appears only when every attempted update succeeded. Failures have
        ' already been reported inside UpdateSystem.
        If (blnSuccess) Then
            MessageBox.Show( _
            "Tuner(s) updated sucessfully.", "Download Update to Tuner", MessageBoxButtons.OK, _
            MessageBoxIcon.Information)
        End If

    End Sub

End Class
