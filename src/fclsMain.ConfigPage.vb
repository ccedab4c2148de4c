' Keeps the configuration tab of the main form and the shared config object
' Globals.g_objConfigData in step, in both directions. ConfigUpdate copies the stored settings
' into the controls, reading the ConfigFM record for models up to Models.T2FXG and the ConfigX
' record for the rest, then calls ConfigRegionUpdate for the region and band-limit controls. The
' change handlers go the other way: each writes its control's value back into one or more of the
' ConfigFM, ConfigXM and ConfigX records, undoing any index offset or scaling, and then calls
' SetModified. Choosing a region loops back through ConfigRegionUpdate, which a static flag keeps
' from re-entering itself.
Imports Microsoft.Win32

Partial Public Class fclsMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refreshes every config control from the stored data. Enable state comes from IsReadOnly
    ''' alone, except for the aux gain controls, which also need aux input to be enabled.
    ''' </summary>
    Private Sub ConfigUpdate()
        Dim boolEnabled As Boolean = Not Globals.g_objConfigData.IsReadOnly

        ' This is a counter rather than a flag, so a nested call that also increments and then
        ' decrements leaves the outer count raised until the outer decrement.
        m_intInUpdate += 1  'skip change handlers
        'set the correct enable status for all fields
        lblConfigModel.Enabled = boolEnabled
        cbxConfigModel.Enabled = boolEnabled

        grpConfigNorlaNorNet.Enabled = boolEnabled

        chkConfigAutoOn.Enabled = boolEnabled

        lblConfigBrightness.Enabled = boolEnabled
        cbxConfigBrightness.Enabled = boolEnabled

        grpConfigRegion.Enabled = boolEnabled

        grpConfigAux.Enabled = boolEnabled
        grpConfigAudio.Enabled = boolEnabled
        grpConfigTuning.Enabled = boolEnabled

        btnConfigReset.Enabled = boolEnabled

        chkConfigAntennaCheck.Enabled = boolEnabled
        cbxConfigAntennaX.Enabled = boolEnabled

        chkConfigDisableAM.Enabled = boolEnabled
        chkConfigDisableFM.Enabled = boolEnabled
        chkConfigDisableWX.Enabled = boolEnabled
        chkConfigDisableSiriusA.Enabled = boolEnabled
        chkConfigDisableSiriusB.Enabled = boolEnabled

        'copy current config settings to form
        If Globals.g_objConfigData.Model <= Models.T2FXG Then
            'NorlaNor FM
            cbxConfigModel.SelectedIndex = Globals.g_objConfigData.Model
            ' Combo positions 0 to 5 stand for source values 1 to 6, and position 6 stands for
            ' stand-alone. Any stored value above Src6 is also shown as position 6. For example, a
            ' stored source of 3 selects position 2, and the tuner handlers add the 1 back.
            If (Globals.g_objConfigData.ConfigFM.bytSource(0) = Sources.StandAlone) Or (Globals.g_objConfigData.ConfigFM.bytSource(0) > Sources.Src6) Then
                cbxConfigNorlaNorNetTunerA.SelectedIndex = 6
            Else
                cbxConfigNorlaNorNetTunerA.SelectedIndex = Globals.g_objConfigData.ConfigFM.bytSource(0) - 1
            End If
            If (Globals.g_objConfigData.ConfigFM.bytSource(1) = Sources.StandAlone) Or (Globals.g_objConfigData.ConfigFM.bytSource(1) > Sources.Src6) Then
                cbxConfigNorlaNorNetTunerB.SelectedIndex = 6
            Else
                cbxConfigNorlaNorNetTunerB.SelectedIndex = Globals.g_objConfigData.ConfigFM.bytSource(1) - 1
            End If

            chkConfigAutoOn.Checked = Globals.g_objConfigData.ConfigFM.boolAutoOn

            ' The checkbox shows the inverse of the stored flag, so checked means the antenna
            ' check is not disabled.
            chkConfigAntennaCheck.Checked = Not Globals.g_objConfigData.ConfigFM.boolDisableAntennaCheck

            chkConfigDisableAM.Checked = Globals.g_objConfigData.ConfigFM.boolDisableAM
            chkConfigDisableWX.Checked = Globals.g_objConfigData.ConfigFM.boolDisableWX

            chkConfigTuningFine.Checked = Globals.g_objConfigData.ConfigFM.boolFineTuningEnabled
            ' Thresholds are stored counting from 1, while the combos count from 0. A stored 1
            ' therefore selects the first entry, and the handlers below add the 1 back.
            cbxConfigTuningLevelFM.SelectedIndex = Globals.g_objConfigData.ConfigFM.bytSeekThresholdFM - 1
            cbxConfigTuningLevelAM.SelectedIndex = Globals.g_objConfigData.ConfigFM.bytSeekThresholdAM - 1
            cbxConfigTuningLevelWX.SelectedIndex = Globals.g_objConfigData.ConfigFM.bytSeekThresholdWX - 1

            chkConfigTuningDisableNoiseBlanking.Checked = Globals.g_objConfigData.ConfigFM.boolDisableNoiseBlanking

            chkConfigAuxEnable.Checked = Globals.g_objConfigData.ConfigFM.boolAuxEnabled

            ' Aux gain controls are usable only when the form is editable and aux input is
            ' enabled.
            lblConfigAuxGain.Enabled = boolEnabled And Globals.g_objConfigData.ConfigFM.boolAuxEnabled
            txtConfigAuxGain.Enabled = boolEnabled And Globals.g_objConfigData.ConfigFM.boolAuxEnabled
            tbcConfigAuxGain.Enabled = boolEnabled And Globals.g_objConfigData.ConfigFM.boolAuxEnabled
            ' TrackBar.Scroll is raised only by user movement, so setting Value here does not run
            ' the scroll handlers. That is why the matching text is formatted by hand right after
            ' each assignment.
            tbcConfigAuxGain.Value = Globals.g_objConfigData.ConfigFM.intAuxGain
            ' The format has three sections, for positive, negative and zero values. A gain of 4
            ' shows "+4 dB", -4 shows "-4 dB" and 0 shows "0 dB".
            txtConfigAuxGain.Text = tbcConfigAuxGain.Value.ToString("+#0 dB;-#0 dB;0 dB")

            tbcConfigAudioLevel.Value = Globals.g_objConfigData.ConfigFM.intOutputLevel
            txtConfigAudioLevel.Text = tbcConfigAudioLevel.Value.ToString("+#0 dB;-#0 dB;0 dB")
            tbcConfigAudioBalance.Value = Globals.g_objConfigData.ConfigFM.intBalance
            ' The negative section formats the absolute value. So -3 reads "+3 Left", 3 reads "+3
            ' Right" and 0 reads "Center".
            txtConfigAudioBalance.Text = tbcConfigAudioBalance.Value.ToString("+0 Right;+0 Left;Center")
            ' The slider runs at twice the stored value. A stored bass of 3 puts the slider at 6
            ' and the text at "+6 dB", and the scroll handler halves it again.
            tbcConfigAudioBassEQ.Value = Globals.g_objConfigData.ConfigFM.intBassEQ * 2
            txtConfigAudioBassEQ.Text = tbcConfigAudioBassEQ.Value.ToString("+#0 dB;-#0 dB;0 dB")
            tbcConfigAudioTrebleEQ.Value = Globals.g_objConfigData.ConfigFM.intTrebleEQ * 2
            txtConfigAudioTrebleEQ.Text = tbcConfigAudioTrebleEQ.Value.ToString("+#0 dB;-#0 dB;0 dB")

            ' The brightness combo position equals the stored level, with no offset.
            cbxConfigBrightness.SelectedIndex = Globals.g_objConfigData.ConfigFM.bytBrightLevel

            ' The tuning-levels group, which holds the WX threshold among others, is shown for
            ' this family and hidden for the other one below.
            grpConfigTuningLevels.Visible = True
        Else
            'NorlaNor X
            cbxConfigModel.SelectedIndex = Globals.g_objConfigData.Model - 9 + 2 + 1

            If (Globals.g_objConfigData.ConfigX.bytSource(0) = Sources.StandAlone) Or (Globals.g_objConfigData.ConfigX.bytSource(0) > Sources.Src6) Then
                cbxConfigNorlaNorNetTunerA.SelectedIndex = 6
            Else
                cbxConfigNorlaNorNetTunerA.SelectedIndex = Globals.g_objConfigData.ConfigX.bytSource(0) - 1
            End If
            If (Globals.g_objConfigData.ConfigX.bytSource(1) = Sources.StandAlone) Or (Globals.g_objConfigData.ConfigX.bytSource(1) > Sources.Src6) Then
                cbxConfigNorlaNorNetTunerB.SelectedIndex = 6
            Else
                cbxConfigNorlaNorNetTunerB.SelectedIndex = Globals.g_objConfigData.ConfigX.bytSource(1) - 1
            End If

            chkConfigAutoOn.Checked = Globals.g_objConfigData.ConfigX.boolAutoOn

            ' This family stores the antenna setting as a combo position rather than an on/off
            ' flag, so it fills cbxConfigAntennaX instead of the checkbox.
            cbxConfigAntennaX.SelectedIndex = Globals.g_objConfigData.ConfigX.bytAntennaCheck

            chkConfigDisableAM.Checked = Globals.g_objConfigData.ConfigX.boolDisableAM
            chkConfigDisableFM.Checked = Globals.g_objConfigData.ConfigX.boolDisableFM
            ' The two Sirius disable flags are elements 0 and 1 of one array, shown on separate
            ' checkboxes.
            chkConfigDisableSiriusA.Checked = Globals.g_objConfigData.ConfigX.boolDisableSIR(0)
            chkConfigDisableSiriusB.Checked = Globals.g_objConfigData.ConfigX.boolDisableSIR(1)

            chkConfigTuningFine.Checked = Globals.g_objConfigData.ConfigX.boolFineTuningEnabled
            cbxConfigTuningLevelFM.SelectedIndex = Globals.g_objConfigData.ConfigX.bytSeekThresholdFM - 1
            cbxConfigTuningLevelAM.SelectedIndex = Globals.g_objConfigData.ConfigX.bytSeekThresholdAM - 1

            cbxConfigBrightness.SelectedIndex = Globals.g_objConfigData.ConfigX.bytBrightLevel

            grpConfigTuningLevels.Visible = False
        End If

        ' Region controls depend on the model and on the disable flags just loaded, so they are
        ' refreshed last, still inside the counted update.
        ConfigRegionUpdate()

        'and back to updating display
        m_intInUpdate -= 1
    End Sub

    ''' <summary>
    ''' Shows, enables and fills the region selector, the pre-emphasis setting and the FM and AM
    ''' band limits for the current model family. Preset regions get fixed values, and Custom reads
    ''' the stored values.
    ''' </summary>
    Private Sub ConfigRegionUpdate()
        ' Static keeps the flag's value across calls. Setting cbxConfigRegion.SelectedIndex below
        ' raises cbxConfigRegion_SelectedIndexChanged, which calls this method again, and the flag
        ' turns that inner call into a no-op.
        Static boolInRegionUpdate As Boolean = False
        If Not boolInRegionUpdate Then
            boolInRegionUpdate = True

            ' Pre-emphasis appears only in advanced view, and only when one of the five model
            ' tests holds.
            lblConfigPreEmphasis.Visible = Globals.g_boolAdvancedView And (IsDfgModel Or IsFxgModel Or IsSiriusModel Or IsFamModel Or IsDabModel)
            cbxConfigPreEmphasis.Visible = Globals.g_boolAdvancedView And (IsDfgModel Or IsFxgModel Or IsSiriusModel Or IsFamModel Or IsDabModel)

            ' FM limits are visible in advanced view for the Dfg and Fxg models unconditionally.
            ' For the Sirius, Fam and Dab models they are visible only when FM is not disabled in
            ' ConfigX.
            lblConfigFMMin.Visible = Globals.g_boolAdvancedView And (IsDfgModel Or IsFxgModel Or ((IsSiriusModel Or IsFamModel Or IsDabModel) And Not Globals.g_objConfigData.ConfigX.boolDisableFM))
            nudConfigFMMin.Visible = Globals.g_boolAdvancedView And (IsDfgModel Or IsFxgModel Or ((IsSiriusModel Or IsFamModel Or IsDabModel) And Not Globals.g_objConfigData.ConfigX.boolDisableFM))
            lblConfigFMMax.Visible = Globals.g_boolAdvancedView And (IsDfgModel Or IsFxgModel Or ((IsSiriusModel Or IsFamModel Or IsDabModel) And Not Globals.g_objConfigData.ConfigX.boolDisableFM))
            nudConfigFMMax.Visible = Globals.g_boolAdvancedView And (IsDfgModel Or IsFxgModel Or ((IsSiriusModel Or IsFamModel Or IsDabModel) And Not Globals.g_objConfigData.ConfigX.boolDisableFM))
            lblConfigFMStep.Visible = Globals.g_boolAdvancedView And (IsDfgModel Or IsFxgModel Or ((IsSiriusModel Or IsFamModel Or IsDabModel) And Not Globals.g_objConfigData.ConfigX.boolDisableFM))
            nudConfigFMStep.Visible = Globals.g_boolAdvancedView And (IsDfgModel Or IsFxgModel Or ((IsSiriusModel Or IsFamModel Or IsDabModel) And Not Globals.g_objConfigData.ConfigX.boolDisableFM))

            ' Each family checks the AM disable flag in its own record: ConfigFM for Dfg and Fxg,
            ' ConfigX for the other three.
            lblConfigAMMin.Visible = Globals.g_boolAdvancedView And (((IsDfgModel Or IsFxgModel) And Not Globals.g_objConfigData.ConfigFM.boolDisableAM) Or ((IsSiriusModel Or IsFamModel Or IsDabModel) And Not Globals.g_objConfigData.ConfigX.boolDisableAM))
            nudConfigAMMin.Visible = Globals.g_boolAdvancedView And (((IsDfgModel Or IsFxgModel) And Not Globals.g_objConfigData.ConfigFM.boolDisableAM) Or ((IsSiriusModel Or IsFamModel Or IsDabModel) And Not Globals.g_objConfigData.ConfigX.boolDisableAM))
            lblConfigAMMax.Visible = Globals.g_boolAdvancedView And (((IsDfgModel Or IsFxgModel) And Not Globals.g_objConfigData.ConfigFM.boolDisableAM) Or ((IsSiriusModel Or IsFamModel Or IsDabModel) And Not Globals.g_objConfigData.ConfigX.boolDisableAM))
            nudConfigAMMax.Visible = Globals.g_boolAdvancedView And (((IsDfgModel Or IsFxgModel) And Not Globals.g_objConfigData.ConfigFM.boolDisableAM) Or ((IsSiriusModel Or IsFamModel Or IsDabModel) And Not Globals.g_objConfigData.ConfigX.boolDisableAM))
            lblConfigAMStep.Visible = Globals.g_boolAdvancedView And (((IsDfgModel Or IsFxgModel) And Not Globals.g_objConfigData.ConfigFM.boolDisableAM) Or ((IsSiriusModel Or IsFamModel Or IsDabModel) And Not Globals.g_objConfigData.ConfigX.boolDisableAM))
            nudConfigAMStep.Visible = Globals.g_boolAdvancedView And (((IsDfgModel Or IsFxgModel) And Not Globals.g_objConfigData.ConfigFM.boolDisableAM) Or ((IsSiriusModel Or IsFamModel Or IsDabModel) And Not Globals.g_objConfigData.ConfigX.boolDisableAM))

            'set visible and enable state of custom region controls
            'first, is Custom set for our current region
            Dim boolCustom As Boolean = False
            ' If neither model test holds, boolCustom stays False and every custom field stays
            ' disabled.
            If (IsDfgModel Or IsFxgModel) Then
                boolCustom = Globals.g_objConfigData.ConfigFM.bytRegion = clsConfigData.clsConfigFM.Regions.Custom
            End If
            ' This test runs after the FM family's test, so if both held, the ConfigX region would
            ' decide.
            If (IsSiriusModel Or IsFamModel Or IsDabModel) Then
                boolCustom = Globals.g_objConfigData.ConfigX.bytRegion = clsConfigData.clsConfigX.Regions.Custom
            End If

            ' Custom fields can be edited only when the current region is Custom. For preset
            ' regions they just display the preset values filled in below.
            lblConfigPreEmphasis.Enabled = boolCustom
            cbxConfigPreEmphasis.Enabled = boolCustom
            lblConfigFMMin.Enabled = boolCustom
            nudConfigFMMin.Enabled = boolCustom
            lblConfigFMMax.Enabled = boolCustom
            nudConfigFMMax.Enabled = boolCustom
            lblConfigFMStep.Enabled = boolCustom
            nudConfigFMStep.Enabled = boolCustom
            lblConfigAMMin.Enabled = boolCustom
            nudConfigAMMin.Enabled = boolCustom
            lblConfigAMMax.Enabled = boolCustom
            nudConfigAMMax.Enabled = boolCustom
            lblConfigAMStep.Enabled = boolCustom
            nudConfigAMStep.Enabled = boolCustom

            'populate region name combobox
            cbxConfigRegion.Items.Clear()

            If (IsDfgModel Or IsFxgModel) Then
                'NorlaNor FM
                For i As Integer = 0 To 3
                    cbxConfigRegion.Items.Add(clsConfigData.clsConfigFM.strRegions(i))
                Next
                If Globals.g_boolAdvancedView Or (Globals.g_objConfigData.ConfigFM.bytRegion = clsConfigData.clsConfigFM.Regions.Custom) Then
                    cbxConfigRegion.Items.Add(clsConfigData.clsConfigFM.strRegions(clsConfigData.clsConfigFM.Regions.Custom))
                End If
                ' The position is taken straight from bytRegion, so the stored region number has
                ' to match that entry's position in the list just built.
                cbxConfigRegion.SelectedIndex = Globals.g_objConfigData.ConfigFM.bytRegion

                ' Preset regions write fixed pre-emphasis and band limits. Pre-emphasis position 1
                ' is used for USA and position 0 for the other presets.
                Select Case Globals.g_objConfigData.ConfigFM.bytRegion
                    Case clsConfigData.clsConfigFM.Regions.USA
                        cbxConfigPreEmphasis.SelectedIndex = 1
                        ' NumericUpDown throws if Value falls outside its Minimum and Maximum, so
                        ' those limits must admit every preset and stored value written here.
                        nudConfigFMMin.Value = 87.9
                        nudConfigFMMax.Value = 107.9
                        nudConfigFMStep.Value = 0.2
                        nudConfigAMMin.Value = 530
                        ' For this family the USA AM upper limit is 1720, against 1710 in the
                        ' ConfigX table below.
                        nudConfigAMMax.Value = 1720
                        nudConfigAMStep.Value = 10
                    Case clsConfigData.clsConfigFM.Regions.EuroStd
                        cbxConfigPreEmphasis.SelectedIndex = 0
                        nudConfigFMMin.Value = 87.5
                        nudConfigFMMax.Value = 108
                        nudConfigFMStep.Value = 0.1
                        nudConfigAMMin.Value = 522
                        nudConfigAMMax.Value = 1620
                        nudConfigAMStep.Value = 9
                    Case clsConfigData.clsConfigFM.Regions.Australia
                        cbxConfigPreEmphasis.SelectedIndex = 0
                        nudConfigFMMin.Value = 87.7
                        nudConfigFMMax.Value = 107.9
                        nudConfigFMStep.Value = 0.2
                        nudConfigAMMin.Value = 531
                        nudConfigAMMax.Value = 1620
                        nudConfigAMStep.Value = 9
                    Case clsConfigData.clsConfigFM.Regions.NewZealand
                        cbxConfigPreEmphasis.SelectedIndex = 0
                        nudConfigFMMin.Value = 87.5
                        nudConfigFMMax.Value = 108
                        nudConfigFMStep.Value = 0.1
                        nudConfigAMMin.Value = 531
                        nudConfigAMMax.Value = 1602
                        nudConfigAMStep.Value = 9
                    Case clsConfigData.clsConfigFM.Regions.Custom
                        cbxConfigPreEmphasis.SelectedIndex = Globals.g_objConfigData.ConfigFM.bytPreEmphasis
                        ' ConfigFM keeps FM frequencies in hundredths, so a stored 8790 shows as
                        ' 87.9 and a step of 20 shows as 0.2. CDec makes the division Decimal, the
                        ' type NumericUpDown.Value takes.
                        nudConfigFMMin.Value = CDec(Globals.g_objConfigData.ConfigFM.intFMMin) / 100
                        nudConfigFMMax.Value = CDec(Globals.g_objConfigData.ConfigFM.intFMMax) / 100
                        nudConfigFMStep.Value = CDec(Globals.g_objConfigData.ConfigFM.bytFMStep) / 100
                        ' AM limits and step are copied unscaled.
                        nudConfigAMMin.Value = Globals.g_objConfigData.ConfigFM.intAMMin
                        nudConfigAMMax.Value = Globals.g_objConfigData.ConfigFM.intAMMax
                        nudConfigAMStep.Value = Globals.g_objConfigData.ConfigFM.bytAMStep
                End Select
            End If

            ' This block mirrors the one above for the Sirius, Fam and Dab models, reading region
            ' names and values from ConfigX.
            If (IsSiriusModel Or IsFamModel Or IsDabModel) Then
                'NorlaNor X
                For i As Integer = 0 To 3
                    cbxConfigRegion.Items.Add(clsConfigData.clsConfigX.strRegions(i))
                Next
                If Globals.g_boolAdvancedView Or (Globals.g_objConfigData.ConfigX.bytRegion = clsConfigData.clsConfigX.Regions.Custom) Then
                    cbxConfigRegion.Items.Add(clsConfigData.clsConfigX.strRegions(clsConfigData.clsConfigX.Regions.Custom))
                End If
                cbxConfigRegion.SelectedIndex = Globals.g_objConfigData.ConfigX.bytRegion

                Select Case Globals.g_objConfigData.ConfigX.bytRegion
                    Case clsConfigData.clsConfigX.Regions.USA
                        cbxConfigPreEmphasis.SelectedIndex = 1
                        nudConfigFMMin.Value = 87.9
                        nudConfigFMMax.Value = 107.9
                        nudConfigFMStep.Value = 0.2
                        nudConfigAMMin.Value = 530
                        nudConfigAMMax.Value = 1710
                        nudConfigAMStep.Value = 10
                    Case clsConfigData.clsConfigX.Regions.EuroStd
                        cbxConfigPreEmphasis.SelectedIndex = 0
                        nudConfigFMMin.Value = 87.5
                        nudConfigFMMax.Value = 108
                        nudConfigFMStep.Value = 0.1
                        nudConfigAMMin.Value = 522
                        nudConfigAMMax.Value = 1620
                        nudConfigAMStep.Value = 9
                    Case clsConfigData.clsConfigX.Regions.Australia
                        cbxConfigPreEmphasis.SelectedIndex = 0
                        nudConfigFMMin.Value = 87.7
                        nudConfigFMMax.Value = 107.9
                        nudConfigFMStep.Value = 0.2
                        nudConfigAMMin.Value = 531
                        nudConfigAMMax.Value = 1620
                        nudConfigAMStep.Value = 9
                    Case clsConfigData.clsConfigX.Regions.NewZealand
                        cbxConfigPreEmphasis.SelectedIndex = 0
                        nudConfigFMMin.Value = 87.5
                        nudConfigFMMax.Value = 108
                        nudConfigFMStep.Value = 0.1
                        nudConfigAMMin.Value = 531
                        nudConfigAMMax.Value = 1602
                        nudConfigAMStep.Value = 9
                    Case clsConfigData.clsConfigX.Regions.Custom
                        cbxConfigPreEmphasis.SelectedIndex = Globals.g_objConfigData.ConfigX.bytPreEmphasis
                        ' ConfigX keeps FM frequencies in thousandths, so a stored 87900 shows as
                        ' 87.9. The step is a byte, so 200 gives 0.2, and the largest storable
                        ' step is 255, or 0.255.
                        nudConfigFMMin.Value = CDec(Globals.g_objConfigData.ConfigX.intFMMin) / 1000
                        nudConfigFMMax.Value = CDec(Globals.g_objConfigData.ConfigX.intFMMax) / 1000
                        nudConfigFMStep.Value = CDec(Globals.g_objConfigData.ConfigX.bytFMStep) / 1000
                        nudConfigAMMin.Value = Globals.g_objConfigData.ConfigX.intAMMin
                        nudConfigAMMax.Value = Globals.g_objConfigData.ConfigX.intAMMax
                        nudConfigAMStep.Value = Globals.g_objConfigData.ConfigX.bytAMStep
                End Select
            End If

            ' Cleared at the end so that the next outside call does its work again.
            boolInRegionUpdate = False
        End If
    End Sub

    'Config Module
    Private Sub cbxConfigModel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxConfigModel.SelectedIndexChanged
        ' Positions 0 to 2 map directly to model numbers 0 to 2. Later positions skip ahead by 6,
        ' so position 3 is model 9.
        Dim intModel As Integer = cbxConfigModel.SelectedIndex
        If intModel > 2 Then intModel += 6
        ' Returns before writing anything when the model is unchanged, so reselecting the same
        ' entry does not save, redisplay or mark the data as modified.
        If Globals.g_objConfigData.Model = intModel Then Exit Sub
        Globals.g_objConfigData.Model = intModel
        ' Saves the chosen model number under the name DefaultModel through SetValue on g_keyUser,
        ' as an Integer.
        Globals.g_keyUser.SetValue("DefaultModel", CInt(Globals.g_objConfigData.Model))

        ' All three signature records get the same model name, looked up by model number in
        ' Globals.strModels.
        Globals.g_objConfigData.SignatureFM.strModel = Globals.strModels(Globals.g_objConfigData.Model)
        Globals.g_objConfigData.SignatureXM.strModel = Globals.strModels(Globals.g_objConfigData.Model)
        Globals.g_objConfigData.SignatureX.strModel = Globals.strModels(Globals.g_objConfigData.Model)

        ' Refreshes the display for the new model before the data is marked as changed.
        UpdateDisplay()

        SetModified()
    End Sub

    Private Sub cbxConfigNorlaNorNetTunerA_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxConfigNorlaNorNetTunerA.SelectedIndexChanged
        ' This is the inverse of ConfigUpdate's mapping. Position 6 stores stand-alone, and any
        ' other position p stores source p + 1, so position 2 stores 3. All three records receive
        ' the same value.
        If cbxConfigNorlaNorNetTunerA.SelectedIndex = 6 Then
            Globals.g_objConfigData.ConfigFM.bytSource(0) = Sources.StandAlone
            Globals.g_objConfigData.ConfigXM.bytSource(0) = Sources.StandAlone
            Globals.g_objConfigData.ConfigX.bytSource(0) = Sources.StandAlone
        Else
            Globals.g_objConfigData.ConfigFM.bytSource(0) = cbxConfigNorlaNorNetTunerA.SelectedIndex + 1
            Globals.g_objConfigData.ConfigXM.bytSource(0) = cbxConfigNorlaNorNetTunerA.SelectedIndex + 1
            Globals.g_objConfigData.ConfigX.bytSource(0) = cbxConfigNorlaNorNetTunerA.SelectedIndex + 1
        End If
        SetModified()
    End Sub

    Private Sub cbxConfigNorlaNorNetTunerB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxConfigNorlaNorNetTunerB.SelectedIndexChanged
        ' Uses the same mapping as tuner A, written to element 1 of each record's source array.
        If cbxConfigNorlaNorNetTunerB.SelectedIndex = 6 Then
            Globals.g_objConfigData.ConfigFM.bytSource(1) = Sources.StandAlone
            Globals.g_objConfigData.ConfigXM.bytSource(1) = Sources.StandAlone
            Globals.g_objConfigData.ConfigX.bytSource(1) = Sources.StandAlone
        Else
            Globals.g_objConfigData.ConfigFM.bytSource(1) = cbxConfigNorlaNorNetTunerB.SelectedIndex + 1
            Globals.g_objConfigData.ConfigXM.bytSource(1) = cbxConfigNorlaNorNetTunerB.SelectedIndex + 1
            Globals.g_objConfigData.ConfigX.bytSource(1) = cbxConfigNorlaNorNetTunerB.SelectedIndex + 1
        End If
        SetModified()
    End Sub

    'Config Controls
    Private Sub chkConfigAutoOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConfigAutoOn.CheckedChanged
        ' Written to all three records, so the setting holds whichever record the current model
        ' reads.
        Globals.g_objConfigData.ConfigFM.boolAutoOn = chkConfigAutoOn.Checked
        Globals.g_objConfigData.ConfigXM.boolAutoOn = chkConfigAutoOn.Checked
        Globals.g_objConfigData.ConfigX.boolAutoOn = chkConfigAutoOn.Checked

        SetModified()
    End Sub

    'Config Tuning Details
    Private Sub chkConfigTuningFine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConfigTuningFine.CheckedChanged
        ' Written to ConfigFM and ConfigX only, and ConfigXM is left as it is.
        Globals.g_objConfigData.ConfigFM.boolFineTuningEnabled = chkConfigTuningFine.Checked
        Globals.g_objConfigData.ConfigX.boolFineTuningEnabled = chkConfigTuningFine.Checked

        SetModified()
    End Sub

    Private Sub cbxConfigTuningLevelFM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxConfigTuningLevelFM.SelectedIndexChanged
        ' Position p stores threshold p + 1, undoing ConfigUpdate's subtraction, so position 0
        ' stores 1.
        Globals.g_objConfigData.ConfigFM.bytSeekThresholdFM = cbxConfigTuningLevelFM.SelectedIndex + 1
        Globals.g_objConfigData.ConfigX.bytSeekThresholdFM = cbxConfigTuningLevelFM.SelectedIndex + 1

        SetModified()
    End Sub

    Private Sub cbxConfigTuningLevelAM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxConfigTuningLevelAM.SelectedIndexChanged
        ' Uses the same offset as the FM threshold, written to ConfigFM and ConfigX.
        Globals.g_objConfigData.ConfigFM.bytSeekThresholdAM = cbxConfigTuningLevelAM.SelectedIndex + 1
        Globals.g_objConfigData.ConfigX.bytSeekThresholdAM = cbxConfigTuningLevelAM.SelectedIndex + 1

        SetModified()
    End Sub

    Private Sub cbxConfigTuningLevelWX_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxConfigTuningLevelWX.SelectedIndexChanged
        ' Only ConfigFM receives a WX threshold, matching ConfigUpdate, which loads this combo
        ' only from that record.
        Globals.g_objConfigData.ConfigFM.bytSeekThresholdWX = cbxConfigTuningLevelWX.SelectedIndex + 1

        SetModified()
    End Sub

    Private Sub chkConfigTuningDisableNoiseBlanking_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConfigTuningDisableNoiseBlanking.CheckedChanged
        ' Only ConfigFM holds this flag, and ConfigUpdate loads the checkbox only for that family.
        Globals.g_objConfigData.ConfigFM.boolDisableNoiseBlanking = chkConfigTuningDisableNoiseBlanking.Checked

        SetModified()
    End Sub

    'Config Input Setup
    Private Sub chkConfigAuxEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConfigAuxEnable.CheckedChanged
        ' Written to ConfigFM and ConfigXM, and ConfigX is not touched.
        Globals.g_objConfigData.ConfigFM.boolAuxEnabled = chkConfigAuxEnable.Checked
        Globals.g_objConfigData.ConfigXM.boolAuxEnabled = chkConfigAuxEnable.Checked
        ' The gain controls' enable state follows the stored flag directly.
        lblConfigAuxGain.Enabled = Globals.g_objConfigData.ConfigFM.boolAuxEnabled
        txtConfigAuxGain.Enabled = Globals.g_objConfigData.ConfigFM.boolAuxEnabled
        tbcConfigAuxGain.Enabled = Globals.g_objConfigData.ConfigFM.boolAuxEnabled

        SetModified()
    End Sub

    Private Sub tbcConfigAuxGain_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbcConfigAuxGain.Scroll
        ' The raw slider value is stored in ConfigFM and ConfigXM. The label uses the same
        ' three-section format as ConfigUpdate, so "+4 dB", "-4 dB" or "0 dB".
        Globals.g_objConfigData.ConfigFM.intAuxGain = tbcConfigAuxGain.Value
        Globals.g_objConfigData.ConfigXM.intAuxGain = tbcConfigAuxGain.Value
        txtConfigAuxGain.Text = tbcConfigAuxGain.Value.ToString("+#0 dB;-#0 dB;0 dB")

        SetModified()
    End Sub
    'Config Audio Input
    Private Sub tbcConfigAudioLevel_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbcConfigAudioLevel.Scroll
        ' The output level is stored unscaled in ConfigFM and ConfigXM, and labelled like the aux
        ' gain.
        Globals.g_objConfigData.ConfigFM.intOutputLevel = tbcConfigAudioLevel.Value
        Globals.g_objConfigData.ConfigXM.intOutputLevel = tbcConfigAudioLevel.Value
        txtConfigAudioLevel.Text = tbcConfigAudioLevel.Value.ToString("+#0 dB;-#0 dB;0 dB")

        SetModified()
    End Sub

    Private Sub tbcConfigAudioBalance_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbcConfigAudioBalance.Scroll
        ' Negative slider values mean left and positive values mean right. For example, -2 stores
        ' -2 and reads "+2 Left".
        Globals.g_objConfigData.ConfigFM.intBalance = tbcConfigAudioBalance.Value
        Globals.g_objConfigData.ConfigXM.intBalance = tbcConfigAudioBalance.Value
        txtConfigAudioBalance.Text = tbcConfigAudioBalance.Value.ToString("+0 Right;+0 Left;Center")

        SetModified()
    End Sub

    Private Sub tbcConfigAudioBassEQ_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbcConfigAudioBassEQ.Scroll
        ' Integer division halves the slider value, truncating toward zero: slider 6 stores 3,
        ' slider 5 stores 2 and slider -5 stores -2. Because ConfigUpdate reloads the slider as
        ' twice the stored value, position 5 comes back as 4.
        Globals.g_objConfigData.ConfigFM.intBassEQ = tbcConfigAudioBassEQ.Value \ 2
        Globals.g_objConfigData.ConfigXM.intBassEQ = tbcConfigAudioBassEQ.Value \ 2
        txtConfigAudioBassEQ.Text = tbcConfigAudioBassEQ.Value.ToString("+#0 dB;-#0 dB;0 dB")

        SetModified()
    End Sub

    Private Sub tbcConfigAudioTrebleEQ_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbcConfigAudioTrebleEQ.Scroll
        ' Treble uses the same halving as bass: slider 7 stores 3 and reloads as 6.
        Globals.g_objConfigData.ConfigFM.intTrebleEQ = tbcConfigAudioTrebleEQ.Value \ 2
        Globals.g_objConfigData.ConfigXM.intTrebleEQ = tbcConfigAudioTrebleEQ.Value \ 2
        txtConfigAudioTrebleEQ.Text = tbcConfigAudioTrebleEQ.Value.ToString("+#0 dB;-#0 dB;0 dB")

        SetModified()
    End Sub

    'Config Display
    Private Sub cbxConfigBrightness_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxConfigBrightness.SelectedIndexChanged
        ' CByte converts the combo position, which is also the stored level, and the same level
        ' goes to all three records.
        Globals.g_objConfigData.ConfigFM.bytBrightLevel = CByte(cbxConfigBrightness.SelectedIndex)
        Globals.g_objConfigData.ConfigXM.bytBrightLevel = CByte(cbxConfigBrightness.SelectedIndex)
        Globals.g_objConfigData.ConfigX.bytBrightLevel = CByte(cbxConfigBrightness.SelectedIndex)

        SetModified()
    End Sub

    'Config Region
    Private Sub cbxConfigRegion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxConfigRegion.SelectedIndexChanged
        ' The same position is stored in both ConfigFM and ConfigX, whichever family is current.
        Globals.g_objConfigData.ConfigFM.bytRegion = CByte(cbxConfigRegion.SelectedIndex)
        Globals.g_objConfigData.ConfigX.bytRegion = CByte(cbxConfigRegion.SelectedIndex)

        ' Re-reads the region just stored, so the preset values and the Custom enable state follow
        ' the new choice. When this handler is raised from inside ConfigRegionUpdate, the static
        ' flag makes this call return at once.
        ConfigRegionUpdate()

        SetModified()
    End Sub

End Class
