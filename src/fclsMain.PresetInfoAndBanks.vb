' Edits presets and preset banks from the main form, keeping the Preset Info panel, the bank
' buttons and g_objConfigData in step. A selection in lvwPresets carries a flat Tag that each
' handler splits into a bank and a slot. The selection handler decides whether that slot is
' defined and then calls PresetInfoUpdate, which loads the slot into the controls within
' region-specific bounds. Name and band edits write straight back to g_objConfigData, refresh the
' panel and the list item, and mark the data modified. IsDfgModel and IsFxgModel use PresetFM,
' ConfigFM and strPresetBankFM; the other families use the X counterparts. The bank buttons add,
' rename or erase banks and then refill the list through PresetFMFill.
Imports System.Windows.Forms
Imports System

Partial Public Class fclsMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loads the selected preset into the Preset Info controls and picks which controls are
    ''' enabled, visible and bounded, based on the model family, band and region. It can also write
    ''' to g_objConfigData: an undefined or out-of-range FM, AM or WX frequency is reset to the
    ''' region's low cut. Pass boolSkipName True when the caller is the name box itself, so its text
    ''' is not assigned again.
    ''' </summary>
    Private Sub PresetInfoUpdate(Optional ByVal boolSkipName As Boolean = False)

        Dim decValue As Decimal
        Dim decLowCut As Decimal
        Dim decHighCut As Decimal
        Dim decIncrement As Decimal
        Dim intBankIndex As Integer
        Dim intPresetIndex As Integer
        Dim bytPresetsPerBank As Byte
        Dim intDecimals As Integer
        Dim boolShowFrequency As Boolean
        Dim boolShowSiriusStation As Boolean
        Dim boolShowDABStation As Boolean

        If IsDxgModel Then Return

        ' A Static local keeps its value between calls on this form. It is raised only after the
        ' early exits above and below, so those plain exits never leave it set.
        Static _isUpdating As Boolean = False

        'Avoid recursion
        If _isUpdating Then Exit Sub

        ' With nothing selected the panel is greyed and the slot is treated as undefined. The
        ' guard flags are not yet raised, so exiting here needs no cleanup.
        If IsNothing(lvwPresets.SelectedItems) OrElse _
            lvwPresets.SelectedItems.Count = 0 Then

            grpPresetInfo.Enabled = False
            m_boolPresetDefined = False

            Exit Sub

        End If

        _isUpdating = True
        ' The control events raised below are not user edits: SetModified and the station
        ' handlers leave them alone.
        m_intInUpdate += 1

        ' The Tag is a flat index across all banks. If there were 10 presets per bank, tag 23
        ' would give bank 23 \ 10 = 2 and slot 23 Mod 10 = 3.
        If IsDfgModel Or IsFxgModel Then bytPresetsPerBank = cg_intPresetsPerBank Else bytPresetsPerBank = cg_intPresetsPerBankX
        intPresetIndex = CInt(lvwPresets.SelectedItems(0).Tag) Mod bytPresetsPerBank
        intBankIndex = CInt(lvwPresets.SelectedItems(0).Tag) \ bytPresetsPerBank

        ' The frequency box is the default. Only the Sirius and DAB branches below switch to a
        ' station combo instead.
        boolShowFrequency = True
        boolShowSiriusStation = False
        boolShowDABStation = False

        'Preset Info: Band
        lblPresetInfoBand.Enabled = True
        ' Band stays selectable even for an undefined slot. Mono, Favorite and Advanced below are
        ' enabled only once the slot is defined, and shown only for the family that stores them.
        cbxPresetInfoBand.Enabled = True

        'Preset Info: Mono
        chkPresetInfoMono.Enabled = (m_boolPresetDefined And (IsDfgModel Or IsFxgModel))
        chkPresetInfoMono.Visible = (IsDfgModel Or IsFxgModel)

        'Preset Info: Favorite
        chkPresetInfoFavorite.Enabled = (m_boolPresetDefined And (IsSiriusModel Or IsFamModel Or IsDabModel))
        chkPresetInfoFavorite.Visible = (IsSiriusModel Or IsFamModel Or IsDabModel)

        'Preset Info: Advanced
        grpPresetInfoAdvanced.Enabled = (m_boolPresetDefined And (IsDfgModel Or IsFxgModel))
        grpPresetInfoAdvanced.Visible = (IsDfgModel Or IsFxgModel)

        'Determine state
        If IsDfgModel Or IsFxgModel Then

            'DFG/FXG: Preset Info: Name
            lblPresetInfoName.Enabled = True
            ' The name is always editable in this family, because typing a non-empty name is what
            ' makes the slot defined.
            txtPresetInfoName.Enabled = True

            'DFG/FXG: Preset Info: Frequency
            lblPresetInfoFrequency.Enabled = m_boolPresetDefined
            nudPresetInfoFrequency.Enabled = m_boolPresetDefined

            'DFG/FXG: Preset Info: Station
            lblPresetInfoStation.Enabled = False
            cbxPresetInfoStationSirius.Enabled = False
            cbxPresetInfoStationDAB.Enabled = False

            'DFG/FXG: Preset Info: Name
            If boolSkipName = False Then txtPresetInfoName.Text = g_objConfigData.PresetFM(intBankIndex, intPresetIndex).strName

            'DFG/FXG: Preset Info: Band
            cbxPresetInfoBand.SelectedIndex = _
                g_objConfigData.PresetFM(intBankIndex, intPresetIndex).bytBand

            ' In this family an FM intFreq is held in hundredths of the displayed value. For
            ' example, 10110 shows as 101.10.
            If g_objConfigData.PresetFM(intBankIndex, intPresetIndex).bytBand = _
                clsConfigData.clsPresetFM.Bands.FM Then

                'DFG/FXG: Preset Info: Frequency: FM
                If g_objConfigData.ConfigFM.bytRegion = clsConfigData.clsConfigFM.Regions.USA Then
                    decLowCut = 87.9
                    decHighCut = 107.9
                    decIncrement = 0.2
                ElseIf g_objConfigData.ConfigFM.bytRegion = clsConfigData.clsConfigFM.Regions.Australia Then
                    decLowCut = 87.7
                    decHighCut = 107.9
                    decIncrement = 0.2
                ElseIf g_objConfigData.ConfigFM.bytRegion = clsConfigData.clsConfigFM.Regions.EuroStd Then
                    decLowCut = 87.5
                    decHighCut = 108
                    decIncrement = 0.1
                ElseIf g_objConfigData.ConfigFM.bytRegion = clsConfigData.clsConfigFM.Regions.NewZealand Then
                    decLowCut = 87.5
                    decHighCut = 108
                    decIncrement = 0.1
                ElseIf g_objConfigData.ConfigFM.bytRegion = clsConfigData.clsConfigFM.Regions.Custom Then
                    decLowCut = 87.5
                    decHighCut = 108
                    decIncrement = 0.05
                End If
                ' Fine tuning replaces the region's step with 0.05 whatever the region.
                If g_objConfigData.ConfigFM.boolFineTuningEnabled Then
                    decIncrement = 0.05
                End If
                intDecimals = 2
                ' The frequency is reset before the NumericUpDown is bounded below, so the Value
                ' it receives lies inside Minimum..Maximum. For example, in USA a stored 10810
                ' gives 108.1, which is above 107.9, so intFreq becomes 8790 and shows as 87.90.
                ' An undefined slot is always reset this way.
                If m_boolPresetDefined = False Or _
                    ((g_objConfigData.PresetFM(intBankIndex, intPresetIndex).intFreq / 100) < decLowCut) Or _
                    ((g_objConfigData.PresetFM(intBankIndex, intPresetIndex).intFreq / 100) > decHighCut) Then g_objConfigData.PresetFM(intBankIndex, intPresetIndex).intFreq = decLowCut * 100
                ' Multiplying by a Decimal literal keeps the result Decimal, so 8790 gives exactly
                ' 87.90 for the Decimal-valued control.
                decValue = g_objConfigData.PresetFM(intBankIndex, intPresetIndex).intFreq * 0.01D

            ElseIf g_objConfigData.PresetFM(intBankIndex, intPresetIndex).bytBand = _
                clsConfigData.clsPresetFM.Bands.AM Then

                'DFG/FXG: Preset Info: Frequency: AM
                If g_objConfigData.ConfigFM.bytRegion = clsConfigData.clsConfigFM.Regions.USA Then
                    ' AM values are stored in the same unit as they are shown, so there is no
                    ' scaling and no decimal places.
                    decLowCut = 530
                    decHighCut = 1720
                    decIncrement = 10
                ElseIf g_objConfigData.ConfigFM.bytRegion = clsConfigData.clsConfigFM.Regions.Australia Then
                    decLowCut = 531
                    decHighCut = 1602
                    decIncrement = 9
                ElseIf g_objConfigData.ConfigFM.bytRegion = clsConfigData.clsConfigFM.Regions.EuroStd Then
                    decLowCut = 522
                    decHighCut = 1620
                    decIncrement = 9
                ElseIf g_objConfigData.ConfigFM.bytRegion = clsConfigData.clsConfigFM.Regions.NewZealand Then
                    decLowCut = 530
                    decHighCut = 1720
                    decIncrement = 10
                ElseIf g_objConfigData.ConfigFM.bytRegion = clsConfigData.clsConfigFM.Regions.Custom Then
                    decLowCut = 522
                    decHighCut = 1720
                    decIncrement = 1
                End If
                If g_objConfigData.ConfigFM.boolFineTuningEnabled Then
                    decIncrement = 1
                End If
                intDecimals = 0
                If m_boolPresetDefined = False Or _
                    (g_objConfigData.PresetFM(intBankIndex, intPresetIndex).intFreq < decLowCut) Or _
                    (g_objConfigData.PresetFM(intBankIndex, intPresetIndex).intFreq > decHighCut) Then g_objConfigData.PresetFM(intBankIndex, intPresetIndex).intFreq = decLowCut
                decValue = g_objConfigData.PresetFM(intBankIndex, intPresetIndex).intFreq

            ElseIf g_objConfigData.PresetFM(intBankIndex, intPresetIndex).bytBand = _
                clsConfigData.clsPresetFM.Bands.WX Then

                'DFG/FXG: Preset Info: Frequency: WX
                If g_objConfigData.ConfigFM.bytRegion = clsConfigData.clsConfigFM.Regions.USA Then
                    ' WX uses channels 1 to 7 in every region. intFreq holds the channel plus
                    ' cm_intWXOffset, so the offset is subtracted before comparing and displaying,
                    ' and added back when resetting.
                    decLowCut = 1
                    decHighCut = 7
                    decIncrement = 1
                Else
                    decLowCut = 1
                    decHighCut = 7
                    decIncrement = 1
                End If
                If g_objConfigData.ConfigFM.boolFineTuningEnabled Then
                    decIncrement = 1
                End If
                intDecimals = 0
                If m_boolPresetDefined = False Or _
                    ((g_objConfigData.PresetFM(intBankIndex, intPresetIndex).intFreq - cm_intWXOffset) < decLowCut) Or _
                    ((g_objConfigData.PresetFM(intBankIndex, intPresetIndex).intFreq - cm_intWXOffset) > decHighCut) Then g_objConfigData.PresetFM(intBankIndex, intPresetIndex).intFreq = CInt(decLowCut) + cm_intWXOffset
                decValue = g_objConfigData.PresetFM(intBankIndex, intPresetIndex).intFreq - cm_intWXOffset

            End If

            'DFG/FXG: Preset Info: Advanced
            chkPresetInfoMono.Checked = g_objConfigData.PresetFM(intBankIndex, intPresetIndex).boolMono
            ' SelectedIndex and TrackBar.Value throw when given a value outside the control's
            ' range. These lines therefore rely on bytHighCut and intVolume already fitting the
            ' combo items and the track bar limits.
            cbxPresetInfoHighCut.SelectedIndex = g_objConfigData.PresetFM(intBankIndex, intPresetIndex).bytHighCut
            tbcPresetInfoLevel.Value = g_objConfigData.PresetFM(intBankIndex, intPresetIndex).intVolume
            ' The three format sections handle positive, negative and zero values. For example, 3
            ' shows as "+3 dB", -4 as "-4 dB" and 0 as "0 dB".
            txtPresetInfoLevel.Text = tbcPresetInfoLevel.Value.ToString("+#0 dB;-#0 dB;0 dB")

        Else

            'SIR/FAM/DAB: Preset Info: Name
            lblPresetInfoName.Enabled = (g_objConfigData.PresetX(intBankIndex, intPresetIndex).bytBand = _
                clsConfigData.clsPresetX.Bands.FM) Or (g_objConfigData.PresetX(intBankIndex, intPresetIndex).bytBand = _
                clsConfigData.clsPresetX.Bands.AM)
            ' Only FM and AM presets take a typed name here. For Sirius and DAB the name box is
            ' disabled, and the DAB station match below compares against strName.
            txtPresetInfoName.Enabled = (g_objConfigData.PresetX(intBankIndex, intPresetIndex).bytBand = _
                clsConfigData.clsPresetX.Bands.FM) Or (g_objConfigData.PresetX(intBankIndex, intPresetIndex).bytBand = _
                clsConfigData.clsPresetX.Bands.AM)

            'SIR/FAM/DAB: Preset Info: Frequency
            lblPresetInfoFrequency.Enabled = m_boolPresetDefined
            nudPresetInfoFrequency.Enabled = m_boolPresetDefined

            'SIR/FAM/DAB: Preset Info: Station
            lblPresetInfoStation.Enabled = True
            cbxPresetInfoStationSirius.Enabled = True
            cbxPresetInfoStationDAB.Enabled = True

            'SIR/FAM/DAB: Preset Info: Name
            If boolSkipName = False Then txtPresetInfoName.Text = g_objConfigData.PresetX(intBankIndex, intPresetIndex).strName

            'SIR/FAM/DAB: Preset Info: Favorite
            chkPresetInfoFavorite.Checked = g_objConfigData.PresetX(intBankIndex, intPresetIndex).boolIsFavorite

            'SIR/FAM/DAB: Preset Info: Band
            cbxPresetInfoBand.SelectedIndex = g_objConfigData.PresetX(intBankIndex, intPresetIndex).IndexFromBand()

            ' X-family FM frequencies are held in thousandths. For example, 87900 shows as 87.90,
            ' and the reset below writes decLowCut * 1000.
            If g_objConfigData.PresetX(intBankIndex, intPresetIndex).bytBand = _
                clsConfigData.clsPresetX.Bands.FM Then

                'SIR/FAM/DAB: Preset Info: Frequency: FM
                If g_objConfigData.ConfigX.bytRegion = clsConfigData.clsConfigX.Regions.USA Then
                    decLowCut = 87.9
                    decHighCut = 107.9
                    decIncrement = 0.2
                ElseIf g_objConfigData.ConfigX.bytRegion = clsConfigData.clsConfigX.Regions.Australia Then
                    decLowCut = 87.7
                    decHighCut = 107.9
                    decIncrement = 0.2
                ElseIf g_objConfigData.ConfigX.bytRegion = clsConfigData.clsConfigX.Regions.EuroStd Then
                    decLowCut = 87.5
                    decHighCut = 108
                    decIncrement = 0.1
                ElseIf g_objConfigData.ConfigX.bytRegion = clsConfigData.clsConfigX.Regions.NewZealand Then
                    decLowCut = 87.5
                    decHighCut = 108
                    decIncrement = 0.1
                ElseIf g_objConfigData.ConfigX.bytRegion = clsConfigData.clsConfigX.Regions.Custom Then
                    decLowCut = 87.5
                    decHighCut = 108
                    decIncrement = 0.05
                End If
                If g_objConfigData.ConfigX.boolFineTuningEnabled Then
                    decIncrement = 0.05
                End If
                intDecimals = 2
                ' This is the same reset rule as the FM family, scaled by 1000: an undefined or
                ' out-of-range slot gets the region's low cut.
                If m_boolPresetDefined = False Or _
                    ((g_objConfigData.PresetX(intBankIndex, intPresetIndex).intFreq / 1000) < decLowCut) Or _
                    ((g_objConfigData.PresetX(intBankIndex, intPresetIndex).intFreq / 1000) > decHighCut) Then g_objConfigData.PresetX(intBankIndex, intPresetIndex).intFreq = decLowCut * 1000
                decValue = g_objConfigData.PresetX(intBankIndex, intPresetIndex).intFreq * 0.001D

            ElseIf g_objConfigData.PresetX(intBankIndex, intPresetIndex).bytBand = _
                clsConfigData.clsPresetX.Bands.AM Then

                'SIR/FAM/DAB: Preset Info: Frequency: AM
                If g_objConfigData.ConfigX.bytRegion = clsConfigData.clsConfigX.Regions.USA Then
                    decLowCut = 530
                    decHighCut = 1710
                    decIncrement = 10
                ElseIf g_objConfigData.ConfigX.bytRegion = clsConfigData.clsConfigX.Regions.Australia Then
                    decLowCut = 531
                    decHighCut = 1602
                    decIncrement = 9
                ElseIf g_objConfigData.ConfigX.bytRegion = clsConfigData.clsConfigX.Regions.EuroStd Then
                    decLowCut = 522
                    decHighCut = 1620
                    decIncrement = 9
                ElseIf g_objConfigData.ConfigX.bytRegion = clsConfigData.clsConfigX.Regions.NewZealand Then
                    decLowCut = 530
                    decHighCut = 1720
                    decIncrement = 10
                ElseIf g_objConfigData.ConfigX.bytRegion = clsConfigData.clsConfigX.Regions.Custom Then
                    decLowCut = 522
                    decHighCut = 1721
                    decIncrement = 1
                End If
                If g_objConfigData.ConfigX.boolFineTuningEnabled Then
                    decIncrement = 1
                End If
                intDecimals = 0
                If m_boolPresetDefined = False Or _
                    (g_objConfigData.PresetX(intBankIndex, intPresetIndex).intFreq < decLowCut) Or _
                    (g_objConfigData.PresetX(intBankIndex, intPresetIndex).intFreq > decHighCut) Then g_objConfigData.PresetX(intBankIndex, intPresetIndex).intFreq = decLowCut
                decValue = g_objConfigData.PresetX(intBankIndex, intPresetIndex).intFreq

            ElseIf g_objConfigData.PresetX(intBankIndex, intPresetIndex).bytBand = _
                clsConfigData.clsPresetX.Bands.SIRIUS Then

                'SIR/FAM/DAB: Preset Info: Frequency: Sirius
                boolShowFrequency = False
                boolShowSiriusStation = True
                ' Only the low byte of intFreq is the channel number. For example, a stored 300
                ' gives 300 Mod 256 = 44. The frequency box is hidden, so decValue is never shown
                ' on this path.
                decValue = g_objConfigData.PresetX(intBankIndex, intPresetIndex).intFreq Mod 256

                'SIR/FAM/DAB: Preset Info: Station: Sirius
                Dim boolMatchFound As Boolean = False
                Dim c_clsChannel As clsSiriusChannel
                ' The first channel whose number matches wins. Combo index 0 is used when nothing
                ' matches, so list entry i sits at combo index i + 1.
                For i As Integer = 0 To (g_listSiriusChannels.Count - 1)
                    c_clsChannel = DirectCast(g_listSiriusChannels(i), clsSiriusChannel)
                    If c_clsChannel.bytChannelNumber = CByte(g_objConfigData.PresetX(intBankIndex, intPresetIndex).intFreq Mod 256) Then
                        cbxPresetInfoStationSirius.SelectedIndex = (i + 1)
                        boolMatchFound = True
                        Exit For
                    End If
                Next i
                If Not boolMatchFound Then cbxPresetInfoStationSirius.SelectedIndex = 0

            ElseIf g_objConfigData.PresetX(intBankIndex, intPresetIndex).bytBand = _
                clsConfigData.clsPresetX.Bands.DAB Then

                'SIR/FAM/DAB: Preset Info: Frequency: DAB
                boolShowFrequency = False
                boolShowDABStation = True
                decValue = g_objConfigData.PresetX(intBankIndex, intPresetIndex).intFreq

                'SIR/FAM/DAB: Preset Info: Station: DAB
                Dim boolMatchFound As Boolean = False
                Dim c_clsChannel As clsDABChannel
                ' A DAB station matches only when name, ensemble id and the secondary flag all
                ' agree. As with Sirius, list entry i maps to combo index i + 1 and index 0 means
                ' no match.
                For i As Integer = 0 To (g_listDABChannels.Count - 1)
                    c_clsChannel = DirectCast(g_listDABChannels(i), clsDABChannel)
                    If c_clsChannel.strName = g_objConfigData.PresetX(intBankIndex, intPresetIndex).strName And _
                        c_clsChannel.intEnsembleID = g_objConfigData.PresetX(intBankIndex, intPresetIndex).intEnsembleId And _
                        c_clsChannel.boolIsSecondary = g_objConfigData.PresetX(intBankIndex, intPresetIndex).boolIsSecondary Then
                        cbxPresetInfoStationDAB.SelectedIndex = (i + 1)
                        boolMatchFound = True
                        Exit For
                    End If
                Next i
                If Not boolMatchFound Then cbxPresetInfoStationDAB.SelectedIndex = 0

            End If

        End If

        'Preset Info
        grpPresetInfo.Enabled = Not (g_objConfigData.IsReadOnly)

        'Preset Info: Frequency/Station visibility
        lblPresetInfoFrequency.Visible = boolShowFrequency
        ' The station label shows whenever the frequency box is hidden. At most one station combo
        ' is visible, because only one band branch sets its flag.
        nudPresetInfoFrequency.Visible = boolShowFrequency
        lblPresetInfoStation.Visible = Not (boolShowFrequency)
        cbxPresetInfoStationSirius.Visible = boolShowSiriusStation
        cbxPresetInfoStationDAB.Visible = boolShowDABStation
        If boolShowFrequency Then
            ' NumericUpDown adjusts its own limits as they change. A Minimum above the old Maximum
            ' raises Maximum, and narrowing the range clamps Value. Going from AM 530..1720 to FM
            ' 87.9..107.9, for instance, Value is pulled to 107.9 before decValue is set. Those
            ' intermediate ValueChanged events happen while m_intInUpdate is raised.
            nudPresetInfoFrequency.Minimum = decLowCut
            nudPresetInfoFrequency.Maximum = decHighCut
            nudPresetInfoFrequency.Increment = decIncrement
            nudPresetInfoFrequency.DecimalPlaces = intDecimals
            nudPresetInfoFrequency.Value = decValue
            If decValue <> nudPresetInfoFrequency.Value Then
                nudPresetInfoFrequency.Value = decValue
            End If
        End If

        ' The counter and the flag are undone only here, paired with the increments above. Any
        ' return added between the two points would have to undo them as well.
        m_intInUpdate -= 1
        _isUpdating = False

    End Sub


    ''' <summary>
    ''' Refreshes the bank buttons for the selected slot, decides whether that slot is defined, then
    ''' loads it into the panel. ListView also raises this event when the old item is deselected, so
    ''' the empty-selection branch runs briefly on every change of item.
    ''' </summary>
    Private Sub lvwPresets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwPresets.SelectedIndexChanged


        Dim intBankIndex As Integer
        Dim intPresetIndex As Integer
        Dim bytPresetsPerBank As Byte

        If IsDxgModel Then Return

        ' With no selection, erase and rename have no target. Add depends only on whether the
        ' family has room and the data is writable.
        If IsNothing(lvwPresets.SelectedItems) OrElse _
            lvwPresets.SelectedItems.Count = 0 Then

            grpPresetInfo.Enabled = False
            m_boolPresetDefined = False

            'Preset Banks
            btnPresetBankErase.Enabled = False
            btnPresetBankRename.Enabled = False
            If IsDfgModel Or IsDxgModel Or IsFxgModel Then
                btnPresetBankAdd.Enabled = g_objConfigData.boolCanAddBankFM And Not (g_objConfigData.IsReadOnly)
            Else
                btnPresetBankAdd.Enabled = g_objConfigData.boolCanAddBankX And Not (g_objConfigData.IsReadOnly)
            End If

            Exit Sub

        End If

        If IsDfgModel Or IsDxgModel Or IsFxgModel Then bytPresetsPerBank = cg_intPresetsPerBank Else bytPresetsPerBank = cg_intPresetsPerBankX
        ' This splits the Tag into bank and slot the same way PresetInfoUpdate does, so both read
        ' the same slot.
        intPresetIndex = CInt(lvwPresets.SelectedItems(0).Tag) Mod bytPresetsPerBank
        intBankIndex = CInt(lvwPresets.SelectedItems(0).Tag) \ bytPresetsPerBank

        'Preset Banks
        btnPresetBankErase.Enabled = (intBankIndex <> 0) And Not (g_objConfigData.IsReadOnly)
        ' Rename, unlike erase on the line above, is also allowed for bank 0.
        btnPresetBankRename.Enabled = Not (g_objConfigData.IsReadOnly)
        If IsDfgModel Or IsDxgModel Or IsFxgModel Then
            btnPresetBankAdd.Enabled = g_objConfigData.boolCanAddBankFM And Not (g_objConfigData.IsReadOnly)
            ' A slot counts as defined exactly when its name is non-empty. This must be set before
            ' PresetInfoUpdate, which reads it for enabling and for the frequency reset.
            m_boolPresetDefined = Not (g_objConfigData.PresetFM(intBankIndex, intPresetIndex).strName = "")
        Else
            btnPresetBankAdd.Enabled = (g_objConfigData.boolCanAddBankX) And Not (g_objConfigData.IsReadOnly)
            m_boolPresetDefined = Not (g_objConfigData.PresetX(intBankIndex, intPresetIndex).strName = "")
        End If

        PresetInfoUpdate()
        ' Focus goes to the name box, because typing a name is how a slot becomes defined.
        txtPresetInfoName.Focus()

    End Sub


    ''' <summary>
    ''' Adds a named bank in the first free bank slot of the active family. A bank slot is free when
    ''' its name is empty.
    ''' </summary>
    Private Sub btnPresetBankAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPresetBankAdd.Click

        Dim c_boolBanksFullFM As Boolean
        Dim c_boolBanksFullX As Boolean

        If IsDfgModel Or IsFxgModel Then c_boolBanksFullFM = Not (g_objConfigData.boolCanAddBankFM) Else c_boolBanksFullFM = False
        If IsSiriusModel Or IsFamModel Or IsDabModel Then c_boolBanksFullX = Not (g_objConfigData.boolCanAddBankX) Else c_boolBanksFullX = False
        ' When the active family has no room, the click does nothing at all.
        If c_boolBanksFullFM Or c_boolBanksFullX Then Exit Sub

        Dim c_frmName As New fclsPromptString
        c_frmName.Text = "New Preset Bank"
        c_frmName.lblLabel.Text = "Bank Name:"
        c_frmName.txtText.Text = ""
        ' Cancel, or OK with an empty name, leaves every bank unchanged.
        If c_frmName.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If c_frmName.txtText.Text <> "" Then
                Dim i As Integer
                If IsDfgModel Or IsFxgModel Then
                    ' The first empty bank name marks the free slot. The erase handler frees a
                    ' slot by blanking its name. The write after the loop relies on the full-bank
                    ' check above, since with no empty name i would end one past the last bank.
                    For i = 0 To cg_intPresetBanks - 1
                        If g_objConfigData.strPresetBankFM(i) = "" Then Exit For
                    Next i
                    g_objConfigData.strPresetBankFM(i) = c_frmName.txtText.Text
                Else
                    For i = 0 To cg_intPresetBanksX - 1
                        If g_objConfigData.strPresetBankX(i) = "" Then Exit For
                    Next i
                    g_objConfigData.strPresetBankX(i) = c_frmName.txtText.Text
                End If
                SetModified()
            End If
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        c_frmName.Dispose()

        ' The list is refilled whether or not a bank was added.
        PresetFMFill(0, 0)

    End Sub


    ''' <summary>
    ''' Renames the selected slot's bank. The dialog opens with the current name, and an empty reply
    ''' keeps that name.
    ''' </summary>
    Private Sub btnPresetBankRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPresetBankRename.Click

        Dim intBankIndex As Integer
        Dim intPresetIndex As Integer
        Dim bytPresetsPerBank As Byte

        ' Only the bank index changes the data. The slot index is passed on to PresetFMFill
        ' together with the bank.
        If IsDfgModel Or IsFxgModel Then bytPresetsPerBank = cg_intPresetsPerBank Else bytPresetsPerBank = cg_intPresetsPerBankX

        If Not (IsNothing(lvwPresets.SelectedItems)) Then

            If lvwPresets.SelectedItems.Count = 0 Then Exit Sub
            intPresetIndex = CInt(lvwPresets.SelectedItems(0).Tag) Mod bytPresetsPerBank
            intBankIndex = CInt(lvwPresets.SelectedItems(0).Tag) \ bytPresetsPerBank

            Dim c_frmName As New fclsPromptString
            c_frmName.Text = "Rename Preset Bank"
            c_frmName.lblLabel.Text = "New Bank Name:"
            If IsDfgModel Or IsFxgModel Then
                c_frmName.txtText.Text = g_objConfigData.strPresetBankFM(intBankIndex)
            Else
                c_frmName.txtText.Text = g_objConfigData.strPresetBankX(intBankIndex)
            End If
            If c_frmName.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If c_frmName.txtText.Text <> "" Then
                    If IsDfgModel Or IsFxgModel Then
                        g_objConfigData.strPresetBankFM(intBankIndex) = c_frmName.txtText.Text
                    Else
                        g_objConfigData.strPresetBankX(intBankIndex) = c_frmName.txtText.Text
                    End If
                    SetModified()
                End If
            End If
            c_frmName.Dispose()

            ' Refills the list with the same bank and slot that were selected, including after
            ' Cancel.
            PresetFMFill(intBankIndex, intPresetIndex)

        End If

    End Sub


    ''' <summary>
    ''' After confirmation, erases the selected slot's bank by blanking its name and replacing every
    ''' preset in it with a new default object. Bank 0 is refused here as well as by the disabled
    ''' button.
    ''' </summary>
    Private Sub btnPresetBankErase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPresetBankErase.Click

        Dim intBankIndex As Integer
        Dim bytPresetsPerBank As Byte

        If IsDfgModel Or IsFxgModel Then bytPresetsPerBank = cg_intPresetsPerBank Else bytPresetsPerBank = cg_intPresetsPerBankX

        If Not (IsNothing(lvwPresets.SelectedItems)) Then

            If lvwPresets.SelectedItems.Count = 0 Then Exit Sub
            intBankIndex = CInt(lvwPresets.SelectedItems(0).Tag) \ bytPresetsPerBank
            If intBankIndex = 0 Then Exit Sub

            If MessageBox.Show("Are you sure you want to erase this Preset Bank?", _
                               "Erase Preset Bank", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                ' Blanking the name is what lets the add handler reuse this bank slot.
                If IsDfgModel Or IsFxgModel Then
                    g_objConfigData.strPresetBankFM(intBankIndex) = ""
                    For j As Integer = 0 To cg_intPresetsPerBank - 1
                        g_objConfigData.PresetFM(intBankIndex, j) = New clsConfigData.clsPresetFM
                    Next j
                Else
                    g_objConfigData.strPresetBankX(intBankIndex) = ""
                    For j As Integer = 0 To cg_intPresetsPerBankX - 1
                        g_objConfigData.PresetX(intBankIndex, j) = New clsConfigData.clsPresetX
                    Next j
                End If

                SetModified()
                ' The list is refilled starting from bank 0, since the erased bank may no longer
                ' be listed.
                PresetFMFill(0, 0)

            End If

        End If

    End Sub


    ''' <summary>
    ''' Writes the typed name into the selected slot and updates the defined state. The event also
    ''' fires when PresetInfoUpdate assigns the text itself. In that case the same text is written
    ''' back, and the nested PresetInfoUpdate call returns at once because of its re-entry guard.
    ''' </summary>
    Private Sub txtPresetInfoName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPresetInfoName.TextChanged

        Dim intBankIndex As Integer
        Dim intPresetIndex As Integer
        Dim bytPresetsPerBank As Byte

        If IsDfgModel Or IsFxgModel Then bytPresetsPerBank = cg_intPresetsPerBank Else bytPresetsPerBank = cg_intPresetsPerBankX

        If Not (IsNothing(lvwPresets.SelectedItems)) Then
            If lvwPresets.SelectedItems.Count = 0 Then Exit Sub

            intPresetIndex = CInt(lvwPresets.SelectedItems(0).Tag) Mod bytPresetsPerBank
            intBankIndex = CInt(lvwPresets.SelectedItems(0).Tag) \ bytPresetsPerBank

            'Preset Info: Name
            If IsDfgModel Or IsFxgModel Then
                g_objConfigData.PresetFM(intBankIndex, intPresetIndex).strName = txtPresetInfoName.Text
                ' Clearing the name makes the slot undefined. The update below then disables the
                ' frequency box and resets an FM, AM or WX frequency to the region's low cut.
                m_boolPresetDefined = Not (g_objConfigData.PresetFM(intBankIndex, intPresetIndex).strName = "")
            Else
                g_objConfigData.PresetX(intBankIndex, intPresetIndex).strName = txtPresetInfoName.Text
                m_boolPresetDefined = Not (g_objConfigData.PresetX(intBankIndex, intPresetIndex).strName = "")
            End If

            ' True stops the panel from assigning txtPresetInfoName.Text again, which would reset
            ' the caret while the user is typing.
            PresetInfoUpdate(True)
            ' The list item is refreshed so it shows the new name, in the same order as the band
            ' handler.
            PresetItemUpdate(intBankIndex, intPresetIndex)
            SetModified()

        End If

    End Sub

    ''' <summary>
    ''' Applies a band chosen in the combo to the selected slot. A real change clears the name,
    ''' gives the slot a starting frequency and marks it undefined. Setting SelectedIndex inside
    ''' PresetInfoUpdate also raises this event, but the stored band then matches, so nothing is
    ''' reset.
    ''' </summary>
    Private Sub cbxPresetInfoBand_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxPresetInfoBand.SelectedIndexChanged

        Dim intBankIndex As Integer
        Dim intPresetIndex As Integer
        Dim bytPresetsPerBank As Byte

        If IsDfgModel Or IsFxgModel Then bytPresetsPerBank = cg_intPresetsPerBank Else bytPresetsPerBank = cg_intPresetsPerBankX

        If IsNothing(lvwPresets.SelectedItems) OrElse
            lvwPresets.SelectedItems.Count = 0 Then Return

        intPresetIndex = CInt(lvwPresets.SelectedItems(0).Tag) Mod bytPresetsPerBank
        intBankIndex = CInt(lvwPresets.SelectedItems(0).Tag) \ bytPresetsPerBank

        'Preset Info: Band
        If IsDfgModel Or IsFxgModel Then
            ' In this family the combo index is the Bands value itself, the same mapping
            ' PresetInfoUpdate uses when it sets SelectedIndex from bytBand.
            Dim bytBand As clsConfigData.clsPresetFM.Bands = CType(cbxPresetInfoBand.SelectedIndex, clsConfigData.clsPresetFM.Bands)
            If bytBand <> g_objConfigData.PresetFM(intBankIndex, intPresetIndex).bytBand Then
                g_objConfigData.PresetFM(intBankIndex, intPresetIndex).bytBand = bytBand
                ' Because the slot becomes undefined, the PresetInfoUpdate call below will reset
                ' this starting frequency to the region's low cut for FM, AM and WX.
                g_objConfigData.PresetFM(intBankIndex, intPresetIndex).strName = ""
                Select Case bytBand
                    Case clsConfigData.clsPresetFM.Bands.AM
                        g_objConfigData.PresetFM(intBankIndex, intPresetIndex).intFreq = g_objConfigData.ConfigFM.intAMMin
                    Case clsConfigData.clsPresetFM.Bands.FM
                        g_objConfigData.PresetFM(intBankIndex, intPresetIndex).intFreq = g_objConfigData.ConfigFM.intFMMin
                    Case clsConfigData.clsPresetFM.Bands.WX
                        g_objConfigData.PresetFM(intBankIndex, intPresetIndex).intFreq = g_objConfigData.ConfigFM.intWXMin
                End Select
                m_boolPresetDefined = False
            End If
        Else
            ' The old band is read before SetBandFromIndex writes the new one, so the comparison
            ' can tell whether the band really changed. The X family maps index to band through
            ' SetBandFromIndex rather than a direct cast.
            Dim bytBand As clsConfigData.clsPresetX.Bands = _
                g_objConfigData.PresetX(intBankIndex, intPresetIndex).bytBand
            g_objConfigData.PresetX(intBankIndex, intPresetIndex).SetBandFromIndex(cbxPresetInfoBand.SelectedIndex)
            If bytBand <> g_objConfigData.PresetX(intBankIndex, intPresetIndex).bytBand Then
                g_objConfigData.PresetX(intBankIndex, intPresetIndex).strName = ""
                m_boolPresetDefined = False
                Select Case g_objConfigData.PresetX(intBankIndex, intPresetIndex).bytBand
                    Case clsConfigData.clsPresetX.Bands.AM
                        g_objConfigData.PresetX(intBankIndex, intPresetIndex).intFreq = g_objConfigData.ConfigX.intAMMin
                    Case clsConfigData.clsPresetX.Bands.FM
                        g_objConfigData.PresetX(intBankIndex, intPresetIndex).intFreq = g_objConfigData.ConfigX.intFMMin
                    Case clsConfigData.clsPresetX.Bands.DAB
                        ' Sirius and DAB start at 0. PresetInfoUpdate does not reset these bands,
                        ' so the Sirius lookup then searches for channel 0 Mod 256 = 0 and falls
                        ' back to combo index 0 if none matches.
                        g_objConfigData.PresetX(intBankIndex, intPresetIndex).intFreq = 0
                    Case clsConfigData.clsPresetX.Bands.SIRIUS
                        g_objConfigData.PresetX(intBankIndex, intPresetIndex).intFreq = 0
                End Select
            End If
        End If

        ' The panel is refreshed first, then the list item, and only then is the data marked
        ' modified.
        PresetInfoUpdate()
        PresetItemUpdate(intBankIndex, intPresetIndex)
        SetModified()

    End Sub

End Class
