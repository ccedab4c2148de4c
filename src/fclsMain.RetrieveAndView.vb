' Reads a tuner board's stored configuration into the shared Globals.g_objConfigData object, and
' rebuilds the main form's menus, panels, columns and tabs for whichever model that data
' describes. btnStartRetrieve_Click asks which tuner to read and opens it through clsTunerBoard.
' It then picks a model from the detected board type, receives one raw block and mirrors its
' signature and settings into the other blocks. It saves the result and finally calls
' UpdateDisplay. UpdateDisplay raises the m_intInUpdate counter around its refill, so that
' SetModified ignores control changes made by the refill itself.
Option Strict On
Option Explicit On

Imports System
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class fclsMain
	Inherits System.Windows.Forms.Form

#Region " Events "

	''' <summary>
	''' Runs the whole read sequence: tuner choice, board detection, model-specific receive and
	''' mirroring, an optional second pass on tuner B, then a display refresh. Every early exit
	''' closes the status form and the open board before or just after showing its message.
	''' </summary>
	Private Sub btnStartRetrieve_Click( _
	 ByVal sender As Object, ByVal e As System.EventArgs) _
	 Handles btnStartRetrieve.Click

		Dim objChooseTuner As fclsChooseTuner
		Dim objFrmStat As fclsUpdateTuner
		Dim Tuner As clsTunerBoard.Tuners
		Dim objTunerBoard As clsTunerBoard
		Dim boolReturn As Boolean

        ' The chooser opens with tuner A preselected, and the "both" option is made visible only
        ' for this read operation.
        objChooseTuner = New fclsChooseTuner
        objChooseTuner.rdoTunerA.Checked = True
        objChooseTuner.rdoTunerA.Text = "Tuner 'A' (or NV-T2SIR, NV-T2FAM, or NV-T2DAB)"
        objChooseTuner.rdoBoth.Visible = True
        objChooseTuner.rdoBoth.Text = "both (Required for NV-T2FXG)"
        objChooseTuner.Text = "Select Tuner to Load Configuration from"
        ' Cancelling the chooser returns before any board is opened or any data is replaced.
        If (objChooseTuner.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK) Then
            Return
        End If

        ' The status window is shown without blocking; its list view and progress bar are handed
        ' to the board below, so it stays open for the whole transfer.
        objFrmStat = New fclsUpdateTuner
		objFrmStat.Show()

		' "Both" also starts with tuner A; tuner B is read afterwards, in the second pass further
		' down.
		If objChooseTuner.rdoTunerA.Checked Or objChooseTuner.rdoBoth.Checked Then
			Tuner = clsTunerBoard.Tuners.A
		Else
			Tuner = clsTunerBoard.Tuners.B
		End If

		' Open's result is kept in boolReturn, and every following branch tests it together with
		' BoardType, so a failed open falls through to the final Else.
		objTunerBoard = New clsTunerBoard(Tuner)
		boolReturn = objTunerBoard.Open()

		' Boards of type FM or XM, and the Retro types in the next check, are refused here.
		' Nothing has been received or changed yet when the method exits.
		If boolReturn And (objTunerBoard.BoardType = _
		 Globals.Boards.FM Or objTunerBoard.BoardType = _
		 Globals.Boards.XM) Then
			objFrmStat.Close()
			objTunerBoard.Close()
			MessageBox.Show( _
			 "A NV-T2xx tuner has been detected." & vbCrLf & _
			 vbCrLf & _
			 "Please exit the Tuner Configurator " & _
			 "and run the T2 Configurator.", _
			 "Tuner Version Error", MessageBoxButtons.OK, _
			 MessageBoxIcon.Warning)
			Exit Sub
		End If

		If boolReturn And (objTunerBoard.BoardType = _
		 Globals.Boards.FMG_Retro Or objTunerBoard.BoardType = _
		 Globals.Boards.XMG_Retro) Then
			objFrmStat.Close()
			objTunerBoard.Close()
			MessageBox.Show( _
			 "A NV-T2xxG tuner which is configured to run " & _
			 "in NV-T2xx compatibility mode " & _
			 "has been detected." & vbCrLf & _
			 vbCrLf & _
			 "If the tuner is to be used with a NV-I8D Concerto, " & _
			 "please run the T2 Configurator software instead of " & _
			 "the T2G Configurator software." & vbCrLf & _
			 vbCrLf & _
			 "If you wish to convert the tuner to T2G operations " & _
			 "for use with a NV-I8G Grand Concerto " & _
			 "or for stand-alone operation, " & _
			 "please exit the T2G Configurator " & _
			 "and run the T2G Conversion software " & _
			 "found on the T2G Installation CD.", _
			 "Tuner Version Error", MessageBoxButtons.OK, _
			 MessageBoxIcon.Warning)
			Exit Sub
		End If

		' FMG board: the configuration is created as model T2DFG, and the tuner's FM block is
		' received into RawFM.
		If boolReturn And (objTunerBoard.BoardType = _
		 Globals.Boards.FMG) Then
			objTunerBoard.SetStatusControl(objFrmStat.lvwStatus)
			objTunerBoard.SetProgressBar(objFrmStat.progStatus)
            ' A new clsConfigData replaces the global one before receiving, so any configuration
            ' loaded earlier is discarded even if the transfer then fails.
            Globals.g_objConfigData = _
             New clsConfigData(Globals.Models.T2DFG, "")
            boolReturn = objTunerBoard.ReceiveConfig(Globals.g_objConfigData.RawFM)

            ' The board is rebooted right after the transfer, whatever ReceiveConfig returned.
            objTunerBoard.Reboot()

            ' strModel comes from Globals.strModels, indexed by the Model enum's integer value, so
            ' that array's order must follow Models.
            Globals.g_objConfigData.SignatureFM.strModel = _
             Globals.strModels( _
             CType(Globals.g_objConfigData.Model, Integer))
            Globals.g_objConfigData.SignatureXM.strModel = _
             Globals.strModels( _
             CType(Globals.g_objConfigData.Model, Integer))
            ' The FM signature read from the tuner is the source here. Its configuration name,
            ' system version number and modified flag are copied into the XM and X signatures, so
            ' all three agree.
            Globals.g_objConfigData.SignatureXM.strConfigName = _
             Globals.g_objConfigData.SignatureFM.strConfigName
            Globals.g_objConfigData.SignatureX.strConfigName = _
             Globals.g_objConfigData.SignatureFM.strConfigName
            Globals.g_objConfigData.SignatureXM.intSysVerNum = _
             Globals.g_objConfigData.SignatureFM.intSysVerNum
            Globals.g_objConfigData.SignatureX.intSysVerNum = _
             Globals.g_objConfigData.SignatureFM.intSysVerNum
            Globals.g_objConfigData.SignatureXM.boolSysVerModified = _
             Globals.g_objConfigData.SignatureFM.boolSysVerModified
            Globals.g_objConfigData.SignatureX.boolSysVerModified = _
             Globals.g_objConfigData.SignatureFM.boolSysVerModified

            ' The settings both blocks share are copied from FM to XM, field by field: auto-on,
            ' aux enable, both source entries, brightness, aux gain, balance, bass, output level,
            ' treble and antenna check. Fields not listed here are left as the new object set
            ' them.
            Globals.g_objConfigData.ConfigXM.boolAutoOn = _
             Globals.g_objConfigData.ConfigFM.boolAutoOn
            Globals.g_objConfigData.ConfigXM.boolAuxEnabled = _
             Globals.g_objConfigData.ConfigFM.boolAuxEnabled
            Globals.g_objConfigData.ConfigXM.bytSource(0) = _
             Globals.g_objConfigData.ConfigFM.bytSource(0)
            Globals.g_objConfigData.ConfigXM.bytSource(1) = _
             Globals.g_objConfigData.ConfigFM.bytSource(1)
            Globals.g_objConfigData.ConfigXM.bytBrightLevel = _
             Globals.g_objConfigData.ConfigFM.bytBrightLevel
            Globals.g_objConfigData.ConfigXM.intAuxGain = _
             Globals.g_objConfigData.ConfigFM.intAuxGain
            Globals.g_objConfigData.ConfigXM.intBalance = _
             Globals.g_objConfigData.ConfigFM.intBalance
            Globals.g_objConfigData.ConfigXM.intBassEQ = _
             Globals.g_objConfigData.ConfigFM.intBassEQ
            Globals.g_objConfigData.ConfigXM.intOutputLevel = _
             Globals.g_objConfigData.ConfigFM.intOutputLevel
            Globals.g_objConfigData.ConfigXM.intTrebleEQ = _
             Globals.g_objConfigData.ConfigFM.intTrebleEQ
            Globals.g_objConfigData.ConfigXM.boolDisableAntennaCheck = _
             Globals.g_objConfigData.ConfigFM.boolDisableAntennaCheck

 			' The mirrored fields are encoded back into the raw buffers before saving, so the
 			' saved data contains the copies as well as the received block.
 			Globals.g_objConfigData.EncodeRaw()
            Globals.g_objConfigData.Save( _
             Globals.g_objConfigData.SignatureFM.strConfigName)
            UpdateTitle()

            ' boolReturn is tested only after the data has been encoded, saved and the title
            ' updated; a failure is reported after that.
            If boolReturn = False Then
                MessageBox.Show( _
                 "Unable to retreive configruation from Tuner." & vbCr & _
                 vbLf & "Please check power and " & _
                 "cable connections.", _
                 "Error communicating with Tuner", _
                 MessageBoxButtons.OK, MessageBoxIcon.Warning)
                objFrmStat.Close()
                objTunerBoard.Close()
                Exit Sub
            End If
        ElseIf boolReturn And (objTunerBoard.BoardType = _
         Globals.Boards.XMG) Then
            ' "Both" needs tuner A to report an FMG board. An XMG board on A with "both" selected
            ' is refused before anything is received.
            If objChooseTuner.rdoBoth.Checked Then
                MessageBox.Show( _
                 "Please only select 'both' if using a NV-T2FXG" & _
                 vbCrLf & "Tuner A must be AM/FM/WX", _
                 "NV-T2FXG Not Detected", MessageBoxButtons.OK, _
                 MessageBoxIcon.Warning)
                objFrmStat.Close()
                objTunerBoard.Close()
                Exit Sub
            End If
            objTunerBoard.SetStatusControl(objFrmStat.lvwStatus)
            objTunerBoard.SetProgressBar(objFrmStat.progStatus)

            ' XMG board: the configuration is model T2DXG. The tuner's block goes into RawXM, and
            ' the XM signature and settings become the source that is copied into FM and X.
            Globals.g_objConfigData = _
             New clsConfigData(Globals.Models.T2DXG, "")
            boolReturn = objTunerBoard.ReceiveConfig(Globals.g_objConfigData.RawXM)

            objTunerBoard.Reboot()

            Globals.g_objConfigData.SignatureFM.strModel = _
             Globals.strModels( _
             CType(Globals.g_objConfigData.Model, Integer))
            Globals.g_objConfigData.SignatureXM.strModel = _
             Globals.strModels( _
             CType(Globals.g_objConfigData.Model, Integer))
            ' Mirror of the FMG case with the direction reversed: XM fields are copied into the FM
            ' and X signatures.
            Globals.g_objConfigData.SignatureFM.strConfigName = _
             Globals.g_objConfigData.SignatureXM.strConfigName
            Globals.g_objConfigData.SignatureX.strConfigName = _
             Globals.g_objConfigData.SignatureXM.strConfigName
            Globals.g_objConfigData.SignatureFM.intSysVerNum = _
             Globals.g_objConfigData.SignatureXM.intSysVerNum
            Globals.g_objConfigData.SignatureX.intSysVerNum = _
             Globals.g_objConfigData.SignatureXM.intSysVerNum
            Globals.g_objConfigData.SignatureFM.boolSysVerModified = _
             Globals.g_objConfigData.SignatureXM.boolSysVerModified
            Globals.g_objConfigData.SignatureX.boolSysVerModified = _
             Globals.g_objConfigData.SignatureXM.boolSysVerModified

            Globals.g_objConfigData.ConfigFM.boolAutoOn = _
             Globals.g_objConfigData.ConfigXM.boolAutoOn
            Globals.g_objConfigData.ConfigFM.boolAuxEnabled = _
             Globals.g_objConfigData.ConfigXM.boolAuxEnabled
            Globals.g_objConfigData.ConfigFM.bytSource(0) = _
             Globals.g_objConfigData.ConfigXM.bytSource(0)
            Globals.g_objConfigData.ConfigFM.bytSource(1) = _
             Globals.g_objConfigData.ConfigXM.bytSource(1)
            Globals.g_objConfigData.ConfigFM.bytBrightLevel = _
             Globals.g_objConfigData.ConfigXM.bytBrightLevel
            Globals.g_objConfigData.ConfigFM.intAuxGain = _
             Globals.g_objConfigData.ConfigXM.intAuxGain
            Globals.g_objConfigData.ConfigFM.intBalance = _
             Globals.g_objConfigData.ConfigXM.intBalance
            Globals.g_objConfigData.ConfigFM.intBassEQ = _
             Globals.g_objConfigData.ConfigXM.intBassEQ
            Globals.g_objConfigData.ConfigFM.intOutputLevel = _
             Globals.g_objConfigData.ConfigXM.intOutputLevel
            Globals.g_objConfigData.ConfigFM.intTrebleEQ = _
             Globals.g_objConfigData.ConfigXM.intTrebleEQ
            Globals.g_objConfigData.ConfigFM.boolDisableAntennaCheck = _
             Globals.g_objConfigData.ConfigXM.boolDisableAntennaCheck

            ' Saved under the XM signature's configuration name, which was just copied to the
            ' other signatures.
            Globals.g_objConfigData.EncodeRaw()
            Globals.g_objConfigData.Save( _
             Globals.g_objConfigData.SignatureXM.strConfigName)
            UpdateTitle()

            If boolReturn = False Then
                MessageBox.Show( _
                 "Unable to retreive configruation from Tuner." & vbCr & _
                 vbLf & "Please check power and " & _
                 "cable connections.", _
                 "Error communicating with Tuner", _
                 MessageBoxButtons.OK, MessageBoxIcon.Warning)
                objFrmStat.Close()
                objTunerBoard.Close()
                Exit Sub
            End If

        ElseIf boolReturn And ((objTunerBoard.BoardType = _
         Globals.Boards.SIR) Or (objTunerBoard.BoardType = _
         Globals.Boards.FAM) Or (objTunerBoard.BoardType = _
         Globals.Boards.DAB)) Then
            objTunerBoard.SetStatusControl(objFrmStat.lvwStatus)
            objTunerBoard.SetProgressBar(objFrmStat.progStatus)
            ' SIR, FAM and DAB boards share this branch; only the model passed to clsConfigData
            ' differs, and the block received is RawX.
            If objTunerBoard.BoardType = Globals.Boards.SIR Then
                Globals.g_objConfigData = _
                 New clsConfigData(Globals.Models.T2SIR, "")
            ElseIf objTunerBoard.BoardType = Globals.Boards.FAM Then
                Globals.g_objConfigData = _
                 New clsConfigData(Globals.Models.T2FAM, "")
            Else
                Globals.g_objConfigData = _
                 New clsConfigData(Globals.Models.T2DAB, "")
            End If
            ' The X block received from the tuner is the source for every copy that follows in
            ' this branch.
            boolReturn = objTunerBoard.ReceiveConfig( _
             Globals.g_objConfigData.RawX)
            objTunerBoard.Reboot()

            Globals.g_objConfigData.SignatureX.strModel = _
             Globals.strModels( _
             CType(Globals.g_objConfigData.Model, Integer))
            Globals.g_objConfigData.SignatureFM.strModel = _
             Globals.strModels( _
             CType(Globals.g_objConfigData.Model, Integer))
            Globals.g_objConfigData.SignatureFM.strConfigName = _
             Globals.g_objConfigData.SignatureX.strConfigName
            Globals.g_objConfigData.SignatureXM.strConfigName = _
             Globals.g_objConfigData.SignatureX.strConfigName
            Globals.g_objConfigData.SignatureFM.intSysVerNum = _
             Globals.g_objConfigData.SignatureX.intSysVerNum
            Globals.g_objConfigData.SignatureXM.intSysVerNum = _
             Globals.g_objConfigData.SignatureX.intSysVerNum
            Globals.g_objConfigData.SignatureFM.boolSysVerModified = _
             Globals.g_objConfigData.SignatureX.boolSysVerModified
            Globals.g_objConfigData.SignatureXM.boolSysVerModified = _
             Globals.g_objConfigData.SignatureX.boolSysVerModified

            Globals.g_objConfigData.ConfigFM.boolAutoOn = _
             Globals.g_objConfigData.ConfigX.boolAutoOn
            ' The X block supplies no aux, balance, bass, output-level or treble values, so the FM
            ' copy gets aux disabled and each of these values set to 0.
            Globals.g_objConfigData.ConfigFM.boolAuxEnabled = _
             False
            Globals.g_objConfigData.ConfigFM.bytSource(0) = _
             Globals.g_objConfigData.ConfigX.bytSource(0)
            Globals.g_objConfigData.ConfigFM.bytSource(1) = _
             Globals.g_objConfigData.ConfigX.bytSource(1)
            Globals.g_objConfigData.ConfigFM.bytBrightLevel = _
             Globals.g_objConfigData.ConfigX.bytBrightLevel
            Globals.g_objConfigData.ConfigFM.intAuxGain = _
             0
            Globals.g_objConfigData.ConfigFM.intBalance = _
             0
            Globals.g_objConfigData.ConfigFM.intBassEQ = _
             0
            Globals.g_objConfigData.ConfigFM.intOutputLevel = _
             0
            Globals.g_objConfigData.ConfigFM.intTrebleEQ = _
             0
            ' The X block stores the antenna check as a setting rather than a flag. The FM flag is
            ' True only when that setting equals ForceOff; any other value leaves the check
            ' enabled.
            Globals.g_objConfigData.ConfigFM.boolDisableAntennaCheck = _
             (Globals.g_objConfigData.ConfigX.bytAntennaCheck = _
             clsConfigData.clsConfigX.AntennaSettings.ForceOff)
            ' All three FM seek thresholds are set to Level2, as they have no source in the X
            ' block.
            Globals.g_objConfigData.ConfigFM.bytSeekThresholdAM = _
             clsConfigData.clsConfigFM.SignalQuality.Level2
            Globals.g_objConfigData.ConfigFM.bytSeekThresholdFM = _
             clsConfigData.clsConfigFM.SignalQuality.Level2
            Globals.g_objConfigData.ConfigFM.bytSeekThresholdWX = _
             clsConfigData.clsConfigFM.SignalQuality.Level2

            ' The XM block is filled the same way as FM just above: mirrored X fields, aux off,
            ' zeroed audio values and the antenna flag derived from ForceOff.
            Globals.g_objConfigData.SignatureXM.strModel = _
             Globals.strModels( _
             CType(Globals.g_objConfigData.Model, Integer))
            Globals.g_objConfigData.ConfigXM.boolAutoOn = _
             Globals.g_objConfigData.ConfigX.boolAutoOn
            Globals.g_objConfigData.ConfigXM.boolAuxEnabled = _
             False
            Globals.g_objConfigData.ConfigXM.bytSource(0) = _
             Globals.g_objConfigData.ConfigX.bytSource(0)
            Globals.g_objConfigData.ConfigXM.bytSource(1) = _
             Globals.g_objConfigData.ConfigX.bytSource(1)
            Globals.g_objConfigData.ConfigXM.bytBrightLevel = _
             Globals.g_objConfigData.ConfigX.bytBrightLevel
            Globals.g_objConfigData.ConfigXM.intAuxGain = _
             0
            Globals.g_objConfigData.ConfigXM.intBalance = _
             0
            Globals.g_objConfigData.ConfigXM.intBassEQ = _
             0
            Globals.g_objConfigData.ConfigXM.intOutputLevel = _
             0
            Globals.g_objConfigData.ConfigXM.intTrebleEQ = _
             0
            Globals.g_objConfigData.ConfigXM.boolDisableAntennaCheck = _
             (Globals.g_objConfigData.ConfigX.bytAntennaCheck = _
             clsConfigData.clsConfigX.AntennaSettings.ForceOff)

            Globals.g_objConfigData.EncodeRaw()
            Globals.g_objConfigData.Save( _
             Globals.g_objConfigData.SignatureX.strConfigName)
            UpdateTitle()

            If boolReturn = False Then
                MessageBox.Show( _
                 "Unable to retreive configruation from Tuner." & vbCr & _
                 vbLf & "Please check power and " & _
                 "cable connections.", _
                 "Error communicating with Tuner", _
                 MessageBoxButtons.OK, MessageBoxIcon.Warning)
                objFrmStat.Close()
                objTunerBoard.Close()
                Exit Sub
            End If

        Else
            ' Open failed, or the board type matched no branch above. The board is closed before
            ' the message is shown.
            objFrmStat.Close()
            objTunerBoard.Close()
            MessageBox.Show( _
             "Unable to detect Tuner." & vbCr & _
             vbLf & "Please check power and " & _
             "cable connections.", _
             "Error communicating with Tuner", _
             MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
				
		' Tuner A's board is always closed at this point, before tuner B is opened.
		objTunerBoard.Close()
		If objChooseTuner.rdoBoth.Checked Then
			' Pauses before opening tuner B.
			Globals.Delay(2000)
			Tuner = clsTunerBoard.Tuners.B
			objTunerBoard = New clsTunerBoard(Tuner)
			boolReturn = objTunerBoard.Open()
		
			' Tuner B goes through the same FM/XM and Retro rejections as tuner A. The
			' configuration already saved from tuner A is kept if it is refused here.
			If boolReturn And (objTunerBoard.BoardType = _
			 Globals.Boards.FM Or objTunerBoard.BoardType = _
			 Globals.Boards.XM) Then
				objFrmStat.Close()
				objTunerBoard.Close()
				MessageBox.Show( _
				 "A NV-T2xx tuner has been detected." & vbCrLf & _
				 vbCrLf & _
				 "Please exit the Tuner Configurator " & _
				 "and run the T2 Configurator.", _
				 "Tuner Version Error", MessageBoxButtons.OK, _
				 MessageBoxIcon.Warning)
				Exit Sub
			End If

			If boolReturn And (objTunerBoard.BoardType = _
			 Globals.Boards.FMG_Retro Or objTunerBoard.BoardType = _
			 Globals.Boards.XMG_Retro) Then
				objFrmStat.Close()
				objTunerBoard.Close()
				MessageBox.Show( _
				 "A NV-T2xxG tuner which is configured to run " & _
				 "in NV-T2xx compatibility mode " & _
				 "has been detected." & vbCrLf & _
				 vbCrLf & _
				 "If the tuner is to be used with a NV-I8D Concerto, " & _
				 "please run the T2 Configurator software instead of " & _
				 "the T2G Configurator software." & vbCrLf & _
				 vbCrLf & _
				 "If you wish to convert the tuner to T2G operations " & _
				 "for use with a NV-I8G Grand Concerto " & _
				 "or for stand-alone operation, " & _
				 "please exit the T2G Configurator " & _
				 "and run the T2G Conversion software " & _
				 "found on the T2G Installation CD.", _
				 "Tuner Version Error", MessageBoxButtons.OK, _
				 MessageBoxIcon.Warning)
				Exit Sub
			End If

            ' For "both", tuner B must report an XMG board. Its XM block is then merged into the
            ' configuration built from tuner A's FMG data.
            If boolReturn And (objTunerBoard.BoardType = _
             Globals.Boards.XMG) Then
                objTunerBoard.SetStatusControl(objFrmStat.lvwStatus)
                objTunerBoard.SetProgressBar(objFrmStat.progStatus)

                ' EncodeRaw runs first, while the fields still hold tuner A's values.
                ' ReceiveConfig then fills RawXM, and DecodeRaw runs after the reboot to rebuild
                ' the fields from the raw buffers.
                Globals.g_objConfigData.EncodeRaw()
                ' The model becomes T2FXG before strModel is looked up below, so both signatures
                ' name the combined model.
                Globals.g_objConfigData.Model = Globals.Models.T2FXG
                boolReturn = objTunerBoard.ReceiveConfig( _
                 Globals.g_objConfigData.RawXM)
                objTunerBoard.Reboot()
                Globals.g_objConfigData.DecodeRaw()

                Globals.g_objConfigData.SignatureFM.strModel = _
                 Globals.strModels( _
                 CType(Globals.g_objConfigData.Model, Integer))
                Globals.g_objConfigData.SignatureXM.strModel = _
                 Globals.strModels( _
                 CType(Globals.g_objConfigData.Model, Integer))

                ' Gives the XM settings the FM block's second source entry, so both blocks hold
                ' the same value for it.
                Globals.g_objConfigData.ConfigXM.bytSource(1) = _
                 Globals.g_objConfigData.ConfigFM.bytSource(1)
                Globals.g_objConfigData.ConfigFM.bytSource(1) = _
                 Globals.g_objConfigData.ConfigXM.bytSource(1)

                Globals.g_objConfigData.EncodeRaw()
                ' Unlike the single-tuner saves, this call passes Nothing instead of a
                ' configuration name.
                Globals.g_objConfigData.Save(Nothing)
                UpdateTitle()

                If boolReturn = False Then
                    MessageBox.Show( _
                     "Unable to retreive configruation from Tuner." & vbCr & _
                     vbLf & "Please check power and " & _
                     "cable connections.", _
                     "Error communicating with Tuner", _
                     MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    objFrmStat.Close()
                    objTunerBoard.Close()
                    Exit Sub
                End If
            Else
                ' Any result other than a successfully opened XMG board ends up here, including a
                ' failed Open.
                objFrmStat.Close()
                MessageBox.Show( _
                 "Unable to detect XM Tuner." & vbCr & _
                 vbLf & "Please check power and " & _
                 "cable connections.", _
                 "Error communicating with Tuner", _
                 MessageBoxButtons.OK, MessageBoxIcon.Warning)
                objTunerBoard.Close()
                Exit Sub
            End If

            objTunerBoard.Close()
        End If

        ' Reached only after every read succeeded. The view is rebuilt for the new model, and the
        ' tab at index 1 is selected.
        objFrmStat.Close()
        UpdateTitle()
        UpdateDisplay()
        tclMain.SelectedIndex = 1
	End Sub

#End Region

#Region " Subroutines "

	''' <summary>
	''' Marks the shared configuration modified, saves it and refreshes the title. It does nothing
	''' while m_intInUpdate is nonzero.
	''' </summary>
	Private Sub SetModified()
		' UpdateDisplay raises m_intInUpdate while it refills controls, so changes made by that
		' refill are not saved as user edits. Using a counter keeps the guard correct when such
		' updates nest.
		If m_intInUpdate = 0 Then
			Globals.g_objConfigData.SetModified()
            Globals.g_objConfigData.Save(Nothing)
            UpdateTitle()
		End If
	End Sub

	''' <summary>
	''' Sets every model-dependent menu item, panel, column and tab from the Is…Model flags and the
	''' advanced flag, then restores the selected tab. Tab pages are removed and re-added rather
	''' than hidden, so the order in which they are added decides their order in tclMain.
	''' </summary>
	Private Sub AdvancedView(ByVal boolAdvanced As Boolean)

		mnuViewAdvanced.Checked = boolAdvanced

		' The FM presets menu item depends only on the model; the AM, FM and category items
		' further down also need advanced view.
		mnuViewPresetsFM.Visible = (IsDfgModel Or IsFxgModel _
		 Or IsSiriusModel Or IsFamModel Or IsDabModel)

		mnuViewAMFreqs.Visible = boolAdvanced And _
		 (IsDfgModel Or IsFxgModel)

		mnuViewFMFreqs.Visible = boolAdvanced And _
		 (IsDfgModel Or IsFxgModel)

		mnuViewCategories.Visible = boolAdvanced And _
		 (IsDfgModel Or IsFxgModel)

		mnuViewPresetsXM.Visible = (IsFxgModel Or IsDxgModel)


		grpConfigAudio.Visible = boolAdvanced And _
		 (IsDfgModel Or IsFxgModel Or IsDxgModel)

		' Only the DXG model hides the region group. ConfigRegionUpdate is called whether or not
		' the group is shown.
		grpConfigRegion.Visible = Not IsDxgModel

		ConfigRegionUpdate()

		grpConfigTuning.Visible = boolAdvanced And _
		 (Not IsDxgModel)

		lblConfigTuningLevelAM.Visible = _
		 (IsDfgModel Or IsFxgModel Or IsSiriusModel Or IsFamModel)

		cbxConfigTuningLevelAM.Visible = _
		 (IsDfgModel Or IsFxgModel Or IsSiriusModel Or IsFamModel)

		lblConfigTuningLevelWX.Visible = _
		 (IsDfgModel Or IsFxgModel)

		cbxConfigTuningLevelWX.Visible = _
		 (IsDfgModel Or IsFxgModel)

		chkConfigTuningDisableNoiseBlanking.Visible = _
		 (IsDfgModel Or IsFxgModel)

		grpConfigAux.Visible = boolAdvanced And _
		 (IsDfgModel Or IsFxgModel Or IsDxgModel)

		chkConfigAntennaCheck.Visible = boolAdvanced And _
		 (IsDfgModel Or IsFxgModel Or IsDxgModel)

		cbxConfigAntennaX.Visible = boolAdvanced And _
		 (IsSiriusModel Or IsFamModel)

		' Disable-AM shows in advanced view for DFG and FXG, and always for Sirius and FAM. For
		' example, a DFG model in basic view hides it, while a FAM model shows it in either view.
		chkConfigDisableAM.Visible = (boolAdvanced And _
		 (IsDfgModel Or IsFxgModel)) Or _
		 (IsSiriusModel Or IsFamModel)

		chkConfigDisableWX.Visible = boolAdvanced And _
		 (IsDfgModel Or IsFxgModel)
		
		chkConfigDisableFM.Visible = IsSiriusModel Or IsFamModel Or IsDabModel

		chkConfigDisableSiriusA.Visible = IsSiriusModel

		chkConfigDisableSiriusB.Visible = IsSiriusModel

		chkPresetInfoMono.Visible = (IsDfgModel Or IsFxgModel)

		chkPresetInfoFavorite.Visible = IsSiriusModel Or IsFamModel Or IsDabModel

		grpPresetInfoAdvanced.Visible = boolAdvanced And _
		 (IsDfgModel Or IsFxgModel)

		' The test menu and its separator depend only on Globals.g_boolAtNorlaNor and not on the
		' model.
		mnuViewTest.Visible = Globals.g_boolAtNorlaNor

		mnuViewTestSeparator.Visible = Globals.g_boolAtNorlaNor

		' Remembers the selected page. If a removal takes that page away, a fallback page takes
		' its place and is reselected at the end. Meanwhile the Start page, never removed, is
		' selected, so no page is removed while selected.
		Dim objActiveTabNew As TabPage = tclMain.SelectedTab
		tclMain.SelectedTab = tabStart

		' The update-system tab is removed here and added again at the very end, so it always
		' stays the last page.
		tclMain.TabPages.Remove(tabUpdateSystem)
		
		' For an FXG, the XM presets tab is removed only while FM presets is absent. It is then
		' added back after FM presets further down, so the FM tab always comes before the XM tab.
		' DFG, Sirius, FAM and DAB never keep XM presets; DXG always does.
		If (IsDfgModel Or IsSiriusModel Or IsFamModel Or IsDabModel Or (IsFxgModel And _
		 (tclMain.TabPages.IndexOf(tabPresetsFM) = -1))) AndAlso _
		 tclMain.TabPages.IndexOf(tabPresetsXM) <> -1 Then
			If objActiveTabNew Is tabPresetsXM Then
				objActiveTabNew = tabConfig
			End If
			tclMain.TabPages.Remove(tabPresetsXM)
		End If

		' DXG has no FM presets page; it is removed if present. A selected FM presets page falls
		' back to the configuration page.
		If IsDxgModel AndAlso tclMain.TabPages.IndexOf(tabPresetsFM) <> -1 Then
			If objActiveTabNew Is tabPresetsFM Then
				objActiveTabNew = tabConfig
			End If
			tclMain.TabPages.Remove(tabPresetsFM)
		End If

		' Category and AM/FM frequency pages exist only for DFG or FXG in advanced view. Otherwise
		' they are removed, and a selected one falls back to the FM presets page.
		If IsDxgModel Or IsSiriusModel Or IsFamModel Or IsDabModel Or (Not boolAdvanced) Then

			If tclMain.TabPages.IndexOf(tabCategories) <> -1 Then
				If objActiveTabNew Is tabCategories Then
					objActiveTabNew = tabPresetsFM
				End If
				tclMain.TabPages.Remove(tabCategories)
			End If
			If tclMain.TabPages.IndexOf(tabFMFreqs) <> -1 Then
				If objActiveTabNew Is tabFMFreqs Then
					objActiveTabNew = tabPresetsFM
				End If
				tclMain.TabPages.Remove(tabFMFreqs)
			End If
			If tclMain.TabPages.IndexOf(tabAMFreqs) <> -1 Then
				If objActiveTabNew Is tabAMFreqs Then
					objActiveTabNew = tabPresetsFM
				End If
				tclMain.TabPages.Remove(tabAMFreqs)
			End If

		End If

		' The FM presets page is added back here for every model except DXG. It is placed after
		' any page still present, and its title shows whether AM/FM/WX or generic presets are
		' listed.
		If IsDfgModel Or IsFxgModel Or IsSiriusModel Or IsFamModel Or IsDabModel Then
			If tclMain.TabPages.IndexOf(tabPresetsFM) = -1 Then
				tclMain.TabPages.Add(tabPresetsFM)
			End If

			If IsDfgModel Or IsFxgModel Then
				tabPresetsFM.Text = "AM/FM/WX Presets"
			Else
				tabPresetsFM.Text = "Presets"
			End If
		End If
		
		' In advanced DFG/FXG view, the mono, high-cut and level columns get widths and the
		' category and frequency pages are added after FM presets. A width of 0 hides a column, so
		' favourites are hidden in this case.
		If boolAdvanced And (IsDfgModel Or IsFxgModel) Then

			colMono.Width = 40
			colHighCut.Width = 55
			colLevel.Width = 42
			colFavorite.Width = 0

			If tclMain.TabPages.IndexOf(tabCategories) = -1 Then
				tclMain.TabPages.Add(tabCategories)
			End If

			If tclMain.TabPages.IndexOf(tabFMFreqs) = -1 Then
				tclMain.TabPages.Add(tabFMFreqs)
			End If
			If tclMain.TabPages.IndexOf(tabAMFreqs) = -1 Then
				tclMain.TabPages.Add(tabAMFreqs)
			End If

		Else

			' Outside advanced DFG/FXG view, the three advanced columns are hidden and the
			' favourite column shows only for Sirius, FAM and DAB.
			colMono.Width = 0
			colHighCut.Width = 0
			colLevel.Width = 0
			If IsSiriusModel Or IsFamModel Or IsDabModel Then
				colFavorite.Width = 40
			Else
				colFavorite.Width = 0
			End If

		End If

		' XM presets is added after FM presets and the advanced pages, which gives FXG its
		' FM-then-XM order. It is added only when absent, so DXG does not get it twice.
		If (IsDxgModel Or IsFxgModel) AndAlso (tclMain.TabPages.IndexOf(tabPresetsXM) = -1) Then
			tclMain.TabPages.Add(tabPresetsXM)
		End If

		tclMain.TabPages.Add(tabUpdateSystem)
		tclMain.SelectedTab = objActiveTabNew

	End Sub

    ''' <summary>
    ''' Rebuilds the whole view from Globals.g_objConfigData: first the layout through AdvancedView,
    ''' then the configuration controls, then the list fills.
    ''' </summary>
    Private Sub UpdateDisplay()
        ' The counter stays raised for the whole refill, so that SetModified ignores every control
        ' change made below.
        m_intInUpdate = m_intInUpdate + 1

        AdvancedView(Globals.g_boolAdvancedView)
        ConfigUpdate()

        PresetFMFill(0, 0)
        ' Sirius, FAM and DAB models fill only the FM presets list. The XM preset, category, FM
        ' and AM lists are filled for every other model.
        If Not (IsSiriusModel Or IsFamModel Or IsDabModel) Then
            XMPresetFill(0, 0)
            CategoriesFill(0)
            FMFill(0)
            AMFill(0)
        End If

        m_intInUpdate = m_intInUpdate - 1
    End Sub

#End Region

#Region " Events "

	''' <summary>
	''' Builds the display from the current global configuration before the form is shown, then sets
	''' the text of both radio-locator links.
	''' </summary>
	Private Sub fclsMain_Load( _
	 ByVal sender As System.Object, ByVal e As System.EventArgs) _
	 Handles MyBase.Load
		UpdateDisplay()

		lnkFMInfoRadioLocator.Text = "To find a list of radio stations in an area, we recommend" & _
		vbCrLf & "www.radio-locator.com."
		' LinkArea starts at character 59, just after the 57-character first sentence and the
		' two-character vbCrLf. It covers 21 characters, the second line without its closing
		' period.
		lnkFMInfoRadioLocator.LinkArea = New LinkArea(59, 21)

		lnkAMInfoRadioLocator.Text = "To find a list of radio stations in an area, we recommend" & _
		vbCrLf & "www.radio-locator.com."
		lnkAMInfoRadioLocator.LinkArea = New LinkArea(59, 21)
	End Sub

#End Region

End Class
