' Keeps the configuration object in step with the configuration page and builds the preset list
' view. Each configuration handler writes its control's value into ConfigFM, ConfigX or both,
' scaling frequencies separately for each record, and then calls SetModified. PresetFMFill
' refreshes the station combos, the band choices and the preset rows, and model flags pick between
' the FM layout and the X layout. Each row's Tag holds bank times presets-per-bank plus preset.
' PresetItemUpdate finds a row by that Tag to write its cells, so a row needs its Tag and all nine
' cells before that call.
Option Strict Off
Option Explicit On


Partial Public Class fclsMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both records share the combo's index. With Option Strict Off, the Integer SelectedIndex is
    ''' narrowed to the field's type without a cast.
    ''' </summary>
    Private Sub cbxConfigPreEmphasis_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxConfigPreEmphasis.SelectedIndexChanged
        g_objConfigData.ConfigFM.bytPreEmphasis = cbxConfigPreEmphasis.SelectedIndex
        g_objConfigData.ConfigX.bytPreEmphasis = cbxConfigPreEmphasis.SelectedIndex
        SetModified()
    End Sub

    ''' <summary>
    ''' The two records use different units for the same frequency. 87.5 on the control becomes 8750
    ''' in ConfigFM and 87500 in ConfigX. PresetItemUpdate relies on this when it multiplies back by
    ''' 0.01 and 0.001.
    ''' </summary>
    Private Sub nudConfigFMMin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudConfigFMMin.ValueChanged
        g_objConfigData.ConfigFM.intFMMin = CInt(nudConfigFMMin.Value * 100)
        g_objConfigData.ConfigX.intFMMin = CInt(nudConfigFMMin.Value * 1000)
        SetModified()
    End Sub

    Private Sub nudConfigFMMax_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudConfigFMMax.ValueChanged
        g_objConfigData.ConfigFM.intFMMax = CInt(nudConfigFMMax.Value * 100)
        g_objConfigData.ConfigX.intFMMax = CInt(nudConfigFMMax.Value * 1000)
        SetModified()
    End Sub

    ''' <summary>
    ''' CByte needs the scaled value to be between 0 and 255. A step of 0.1 gives 10 and 100, but a
    ''' step of 0.3 would give 300 for ConfigX, which is outside the Byte range.
    ''' </summary>
    Private Sub nudConfigFMStep_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudConfigFMStep.ValueChanged
        g_objConfigData.ConfigFM.bytFMStep = CByte(nudConfigFMStep.Value * 100)
        g_objConfigData.ConfigX.bytFMStep = CByte(nudConfigFMStep.Value * 1000)
        SetModified()
    End Sub

    ''' <summary>
    ''' AM values are copied unscaled. The Decimal Value is converted implicitly because Option
    ''' Strict is Off.
    ''' </summary>
    Private Sub nudConfigAMMin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudConfigAMMin.ValueChanged
        g_objConfigData.ConfigFM.intAMMin = nudConfigAMMin.Value
        g_objConfigData.ConfigX.intAMMin = nudConfigAMMin.Value
        SetModified()
    End Sub

    Private Sub nudConfigAMMax_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudConfigAMMax.ValueChanged
        g_objConfigData.ConfigFM.intAMMax = nudConfigAMMax.Value
        g_objConfigData.ConfigX.intAMMax = nudConfigAMMax.Value
        SetModified()
    End Sub

    Private Sub nudConfigAMStep_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudConfigAMStep.ValueChanged
        g_objConfigData.ConfigFM.bytAMStep = nudConfigAMStep.Value
        g_objConfigData.ConfigX.bytAMStep = nudConfigAMStep.Value
        SetModified()
    End Sub

    ''' <summary>
    ''' Both records are reset before ConfigUpdate runs. That order lets ConfigUpdate load the
    ''' defaults back into the controls.
    ''' </summary>
    Private Sub btnConfigReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigReset.Click
        g_objConfigData.ConfigFM.Reset()
        g_objConfigData.ConfigX.Reset()
        SetModified()
        ConfigUpdate()
    End Sub

    ''' <summary>
    ''' The checkbox means the check is enabled and the stored flag means it is disabled, so the
    ''' flag is the inverse. Checked gives False.
    ''' </summary>
    Private Sub chkConfigAntennaCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConfigAntennaCheck.CheckedChanged
        g_objConfigData.ConfigFM.boolDisableAntennaCheck = (chkConfigAntennaCheck.Checked = False)
        g_objConfigData.ConfigXM.boolDisableAntennaCheck = (chkConfigAntennaCheck.Checked = False)
        SetModified()
    End Sub

    ''' <summary>
    ''' This combo exists only for the X record, so ConfigFM is left untouched.
    ''' </summary>
    Private Sub cbxConfigAntennaX_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxConfigAntennaX.SelectedIndexChanged
        g_objConfigData.ConfigX.bytAntennaCheck = cbxConfigAntennaX.SelectedIndex
        SetModified()
    End Sub

    ''' <summary>
    ''' ConfigRegionUpdate runs after the flag is stored, so it sees the new value. The disable
    ''' handlers below follow the same order.
    ''' </summary>
    Private Sub chkConfigDisableAM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConfigDisableAM.CheckedChanged
        g_objConfigData.ConfigFM.boolDisableAM = chkConfigDisableAM.Checked
        g_objConfigData.ConfigX.boolDisableAM = chkConfigDisableAM.Checked
        ConfigRegionUpdate()
        SetModified()
    End Sub

    Private Sub chkConfigDisableWX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConfigDisableWX.CheckedChanged
        g_objConfigData.ConfigFM.boolDisableWX = chkConfigDisableWX.Checked
        ConfigRegionUpdate()
        SetModified()
    End Sub

    Private Sub chkConfigDisableFM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConfigDisableFM.CheckedChanged
        g_objConfigData.ConfigX.boolDisableFM = chkConfigDisableFM.Checked
        ConfigRegionUpdate()
        SetModified()
    End Sub

    ''' <summary>
    ''' Index 0 of boolDisableSIR belongs to the A checkbox and index 1 to the B checkbox.
    ''' </summary>
    Private Sub chkConfigDisableSiriusA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConfigDisableSiriusA.CheckedChanged
        g_objConfigData.ConfigX.boolDisableSIR(0) = chkConfigDisableSiriusA.Checked
        ConfigRegionUpdate()
        SetModified()
    End Sub

    Private Sub chkConfigDisableSiriusB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConfigDisableSiriusB.CheckedChanged
        g_objConfigData.ConfigX.boolDisableSIR(1) = chkConfigDisableSiriusB.Checked
        ConfigRegionUpdate()
        SetModified()
    End Sub

    ''' <summary>
    ''' Rebuilds the preset page from g_objConfigData. The defaults of 0 and 0 select the first
    ''' preset of bank 0.
    ''' </summary>
    Private Sub PresetFMFill(Optional ByVal iSelBank As Integer = 0, Optional ByVal iSelPreset As Integer = 0)
        Dim intBank As Integer
        Dim intPreset As Integer

        ' The channel lists are filled before their combos, so the combos show the current
        ' g_listSiriusChannels and g_listDABChannels.
        FillSiriusChannelList()
        PresetInfoStationFillSirius()

        FillDABChannelList()
        PresetInfoStationFillDAB()

        ' In read-only mode the editing group and the bank buttons are disabled, but the list is
        ' still filled for viewing.
        grpPresetInfo.Enabled = Not g_objConfigData.IsReadOnly

        btnPresetBankAdd.Enabled = Not g_objConfigData.IsReadOnly
        btnPresetBankErase.Enabled = Not g_objConfigData.IsReadOnly
        btnPresetBankRename.Enabled = Not g_objConfigData.IsReadOnly
        btnPresetReset.Enabled = Not g_objConfigData.IsReadOnly

        ' The retrieve button's caption depends on the model. The button is hidden when the model
        ' is neither SIRIUS nor DAB.
        If IsSiriusModel Then
            btnPresetInfoRetrieve.Text = "Get SIRIUS Channel List from Tuner"
            btnPresetInfoRetrieve.Visible = True
        ElseIf IsDabModel Then
            btnPresetInfoRetrieve.Text = "Get DAB Channel List from Tuner"
            btnPresetInfoRetrieve.Visible = True
        Else
            btnPresetInfoRetrieve.Visible = False
        End If

        ' The band list depends on the model. If none of the four model checks match, the combo
        ' stays empty.
        cbxPresetInfoBand.BeginUpdate()
        cbxPresetInfoBand.Items.Clear()
        If IsDfgModel Or IsFxgModel Then
            cbxPresetInfoBand.Items.Add("FM")
            cbxPresetInfoBand.Items.Add("AM")
            cbxPresetInfoBand.Items.Add("WX")
        ElseIf IsSiriusModel Then
            cbxPresetInfoBand.Items.Add("FM")
            cbxPresetInfoBand.Items.Add("AM")
            cbxPresetInfoBand.Items.Add("SIRIUS")
        ElseIf IsFamModel Then
            cbxPresetInfoBand.Items.Add("FM")
            cbxPresetInfoBand.Items.Add("AM")
        ElseIf IsDabModel Then
            cbxPresetInfoBand.Items.Add("FM")
            cbxPresetInfoBand.Items.Add("DAB")
        End If
        cbxPresetInfoBand.EndUpdate()

        ' BeginUpdate and EndUpdate suspend redrawing while every row is rebuilt from scratch.
        lvwPresets.BeginUpdate()
        lvwPresets.Items.Clear()
        If IsDfgModel Or IsFxgModel Then
            ' Column 5 shows mono and is used only by the FM layout. The X layout sets its width
            ' to 0 to hide it.
            lvwPresets.Columns(5).Width = 40
            For intBank = 0 To cg_intPresetBanks - 1
                ' A bank with an empty name is treated as unused, and none of its presets get
                ' rows. If the bank passed as iSelBank is empty, no row ends up selected.
                If g_objConfigData.strPresetBankFM(intBank) <> "" Then
                    For intPreset = 0 To cg_intPresetsPerBank - 1
                        ' Items.Add gives the row its first cell, and eight more are added after
                        ' it. That makes nine cells, indexes 0 to 8, which PresetItemUpdate writes
                        ' to.
                        With lvwPresets.Items.Add("")
                            ' For example, if there were 10 presets per bank, bank 2, preset 3
                            ' would get Tag 23. The Tag is unique only while a single layout's
                            ' constants are used.
                            .Tag = intBank * cg_intPresetsPerBank + intPreset
                            .SubItems.Add("")
                            .SubItems.Add("")
                            .SubItems.Add("")
                            .SubItems.Add("")
                            .SubItems.Add("")
                            .SubItems.Add("")
                            .SubItems.Add("")
                            .SubItems.Add("")

                            ' The Tag and all nine cells must exist before this call, because
                            ' PresetItemUpdate finds the row by its Tag.
                            PresetItemUpdate(intBank, intPreset)

                            If intBank = iSelBank And intPreset = iSelPreset Then
                                .Selected = True
                            End If
                        End With
                    Next intPreset
                End If
            Next intBank
        Else
            lvwPresets.Columns(5).Width = 0
            ' The X layout uses its own bank and per-bank counts, and bank names come from
            ' strPresetBankX.
            For intBank = 0 To cg_intPresetBanksX - 1
                If g_objConfigData.strPresetBankX(intBank) <> "" Then
                    For intPreset = 0 To cg_intPresetsPerBankX - 1
                        With lvwPresets.Items.Add("")
                            .Tag = intBank * cg_intPresetsPerBankX + intPreset
                            .SubItems.Add("")
                            .SubItems.Add("")
                            .SubItems.Add("")
                            .SubItems.Add("")
                            .SubItems.Add("")
                            .SubItems.Add("")
                            .SubItems.Add("")
                            .SubItems.Add("")

                            PresetItemUpdate(intBank, intPreset)

                            If intBank = iSelBank And intPreset = iSelPreset Then
                                .Selected = True
                            End If
                        End With
                    Next intPreset
                End If
            Next intBank
        End If
        lvwPresets.EndUpdate()
    End Sub

    Private Sub PresetInfoStationFillSirius()
        Dim objChannel As clsSiriusChannel
        ' Index 0 holds an empty entry, so channel i of g_listSiriusChannels sits at combo index i
        ' + 1.
        cbxPresetInfoStationSirius.Items.Clear()
        cbxPresetInfoStationSirius.Items.Add("")
        For Each objChannel In g_listSiriusChannels
            cbxPresetInfoStationSirius.Items.Add("SR" & objChannel.bytChannelNumber & ": " & objChannel.strName)
        Next
    End Sub

    Private Sub PresetInfoStationFillDAB()
        Dim objChannel As clsDABChannel
        ' Index 0 is empty here too, so DAB channel i maps to combo index i + 1.
        cbxPresetInfoStationDAB.Items.Clear()
        cbxPresetInfoStationDAB.Items.Add("")
        For Each objChannel In g_listDABChannels
            cbxPresetInfoStationDAB.Items.Add(objChannel.strName)
        Next
    End Sub

    ''' <summary>
    ''' Writes one preset's cells into the row whose Tag matches. It scans the rows linearly and
    ''' does nothing if no row has that Tag, for example when the bank is unnamed.
    ''' </summary>
    Private Sub PresetItemUpdate(ByVal iBank As Integer, ByVal iPreset As Integer)
        Dim intTag As Integer
        If IsDfgModel Or IsFxgModel Then
            ' The Tag has to be computed with the same per-bank constant that PresetFMFill used.
            intTag = iBank * cg_intPresetsPerBank + iPreset
            For Each objItem As ListViewItem In lvwPresets.Items
                If CInt(objItem.Tag) = intTag Then
                    objItem.SubItems(0).Text = g_objConfigData.strPresetBankFM(iBank)
                    ' Numbers run 1 to 9 and then 0. Preset 0 shows 1, and preset 9 shows 0.
                    objItem.SubItems(1).Text = CStr((iPreset + 1) Mod 10)

                    ' A preset with an empty name counts as empty, and all of its data cells are
                    ' cleared.
                    If g_objConfigData.PresetFM(iBank, iPreset).strName <> "" Then
                        objItem.SubItems(2).Text = g_objConfigData.PresetFM(iBank, iPreset).strName

                        If g_objConfigData.PresetFM(iBank, iPreset).bytBand = clsConfigData.clsPresetFM.Bands.FM Then
                            objItem.SubItems(3).Text = "FM"
                            ' ConfigFM stores FM in hundredths, so 8750 times 0.01 is displayed as
                            ' 87.50.
                            objItem.SubItems(4).Text = (g_objConfigData.PresetFM(iBank, iPreset).intFreq * 0.01).ToString("#00.00")
                        ElseIf g_objConfigData.PresetFM(iBank, iPreset).bytBand = clsConfigData.clsPresetFM.Bands.AM Then
                            objItem.SubItems(3).Text = "AM"
                            objItem.SubItems(4).Text = CStr(g_objConfigData.PresetFM(iBank, iPreset).intFreq)
                        ElseIf g_objConfigData.PresetFM(iBank, iPreset).bytBand = clsConfigData.clsPresetFM.Bands.WX Then
                            objItem.SubItems(3).Text = "WX"
                            ' Subtracting cm_intWXOffset turns the stored value back into the
                            ' number shown for the WX band.
                            objItem.SubItems(4).Text = CStr(g_objConfigData.PresetFM(iBank, iPreset).intFreq - cm_intWXOffset)
                        End If

                        If g_objConfigData.PresetFM(iBank, iPreset).boolMono Then
                            objItem.SubItems(5).Text = "Yes"
                        Else
                            objItem.SubItems(5).Text = "No"
                        End If

                        ' The stored byte is used as an index into the high-cut combo's items, so
                        ' it must be below that combo's item count.
                        objItem.SubItems(6).Text = cbxPresetInfoHighCut.Items.Item(g_objConfigData.PresetFM(iBank, iPreset).bytHighCut)
                        ' This three-section format gives 3 as "+3 dB", -5 as "-5 dB" and 0 as "0
                        ' dB".
                        objItem.SubItems(7).Text = g_objConfigData.PresetFM(iBank, iPreset).intVolume.ToString("+#0 dB;-#0 dB;0 dB")
                        objItem.SubItems(8).Text = ""
                    Else
                        objItem.SubItems(2).Text = ""
                        objItem.SubItems(3).Text = ""
                        objItem.SubItems(4).Text = ""
                        objItem.SubItems(5).Text = ""
                        objItem.SubItems(6).Text = ""
                        objItem.SubItems(7).Text = ""
                        objItem.SubItems(8).Text = ""
                    End If

                    ' Tags are unique, so the scan stops at the first match.
                    Exit For
                End If
            Next
        Else
            intTag = iBank * cg_intPresetsPerBankX + iPreset
            For Each objItem As ListViewItem In lvwPresets.Items
                If CInt(objItem.Tag) = intTag Then
                    objItem.SubItems(0).Text = g_objConfigData.strPresetBankX(iBank)
                    ' Numbers run 1 to 20 within each group of 20. Preset 0 shows 1, preset 19
                    ' shows 20 and preset 20 shows 1.
                    objItem.SubItems(1).Text = CStr(iPreset Mod 20 + 1)

                    If g_objConfigData.PresetX(iBank, iPreset).strName <> "" Then
                        objItem.SubItems(2).Text = g_objConfigData.PresetX(iBank, iPreset).strName

                        If g_objConfigData.PresetX(iBank, iPreset).bytBand = clsConfigData.clsPresetX.Bands.FM Then
                            objItem.SubItems(3).Text = "FM"
                            ' ConfigX stores FM in thousandths, so 87500 times 0.001 is displayed
                            ' as 87.50.
                            objItem.SubItems(4).Text = (g_objConfigData.PresetX(iBank, iPreset).intFreq * 0.001).ToString("#00.00")
                        ElseIf g_objConfigData.PresetX(iBank, iPreset).bytBand = clsConfigData.clsPresetX.Bands.AM Then
                            objItem.SubItems(3).Text = "AM"
                            objItem.SubItems(4).Text = CStr(g_objConfigData.PresetX(iBank, iPreset).intFreq)
                        ElseIf g_objConfigData.PresetX(iBank, iPreset).bytBand = clsConfigData.clsPresetX.Bands.SIRIUS Then
                            objItem.SubItems(3).Text = "SIR"
                            ' Only the low byte of intFreq is shown for SIRIUS. A value of 300
                            ' displays as 44.
                            objItem.SubItems(4).Text = CStr(g_objConfigData.PresetX(iBank, iPreset).intFreq Mod 256)
                        ElseIf g_objConfigData.PresetX(iBank, iPreset).bytBand = clsConfigData.clsPresetX.Bands.DAB Then
                            objItem.SubItems(3).Text = "DAB"
                            objItem.SubItems(4).Text = CStr(g_objConfigData.PresetX(iBank, iPreset).intFreq)
                        End If
                        ' Mono, high cut and volume belong only to the FM layout, so these cells
                        ' stay blank in the X layout.
                        objItem.SubItems(5).Text = ""
                        objItem.SubItems(6).Text = ""
                        objItem.SubItems(7).Text = ""

                        ' Column 8 is used only by the X layout and shows "Yes" for favorites.
                        If g_objConfigData.PresetX(iBank, iPreset).boolIsFavorite Then
                            objItem.SubItems(8).Text = "Yes"
                        Else
                            objItem.SubItems(8).Text = ""
                        End If
                    Else
                        objItem.SubItems(2).Text = ""
                        objItem.SubItems(3).Text = ""
                        objItem.SubItems(4).Text = ""
                        objItem.SubItems(5).Text = ""
                        objItem.SubItems(6).Text = ""
                        objItem.SubItems(7).Text = ""
                        objItem.SubItems(8).Text = ""
                    End If
                    Exit For
                End If
            Next
        End If
    End Sub
End Class
