' Handles edits on the main form's preset, category and FM frequency pages, writing each change
' straight into the shared g_objConfigData and then refreshing what is shown. Preset handlers read
' the selected list item's Tag as a flat preset number and split it into bank and slot by the
' per-bank count. They then change the matching PresetFM or PresetX entry, redraw through
' PresetInfoUpdate and PresetItemUpdate, and call SetModified. Category handlers work on a fixed
' name table indexed 1 to 254 with a status byte per index, rebuilding the list with
' CategoriesFill and single rows with CategoryUpdate. The FM page lists every frequency step
' between the configured limits, and FMUpdate and FMInfo map a frequency to both its list row and
' its frequency table slot.
Option Strict On
Option Explicit On 

Imports System.IO

Partial Public Class fclsMain
    Inherits System.Windows.Forms.Form

#Region "Event Handlers"

#Region "Preset Info Event Handlers - FM"
    ''' <summary>
    ''' Stores the edited frequency in the selected preset, scaled to that preset family's units.
    ''' Bands other than those tested leave the stored frequency unchanged.
    ''' </summary>
    Private Sub nudPresetInfoFrequency_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudPresetInfoFrequency.ValueChanged
        Dim intBank, intPreset As Integer
        ' Every later Mod and \ depends on this count, so it must match how the list Tags were
        ' numbered for this model family.
        Dim intPresetsPerBank As Integer

        ' FM models keep 10 presets per bank, the others 20.
        If IsDfgModel Or IsFxgModel Then
            ' This is an FM preset.
            intPresetsPerBank = cg_intPresetsPerBank
        Else
            ' This is a DAB, SIR or FAM preset.
            intPresetsPerBank = cg_intPresetsPerBankX
        End If

        ' With nothing selected there is no preset to write, so the handler returns before
        ' touching the config data.
        If Not IsNothing(lvwPresets.SelectedItems) Then
            If lvwPresets.SelectedItems.Count = 0 Then Exit Sub
            ' The Tag is a flat preset number. With 10 presets per bank, Tag 23 gives preset 23
            ' Mod 10 = 3 and bank 23 \ 10 = 2.
            intPreset = CInt(lvwPresets.SelectedItems(0).Tag) Mod intPresetsPerBank
            intBank = CInt(lvwPresets.SelectedItems(0).Tag) \ intPresetsPerBank

            If IsDfgModel Or IsFxgModel Then
                If g_objConfigData.PresetFM(intBank, intPreset).bytBand = clsConfigData.clsPresetFM.Bands.FM Then
                    ' FM on DFG/FXG models is stored in hundredths of the shown value, so 98.1 is
                    ' stored as 9810.
                    g_objConfigData.PresetFM(intBank, intPreset).intFreq = CInt(nudPresetInfoFrequency.Value * 100)
                ElseIf g_objConfigData.PresetFM(intBank, intPreset).bytBand = clsConfigData.clsPresetFM.Bands.AM Then
                    ' AM is stored as shown, rounded to an integer by CInt.
                    g_objConfigData.PresetFM(intBank, intPreset).intFreq = CInt(nudPresetInfoFrequency.Value)
                ElseIf g_objConfigData.PresetFM(intBank, intPreset).bytBand = clsConfigData.clsPresetFM.Bands.WX Then
                    ' WX frequencies are stored shifted by cm_intWXOffset; a value typed here
                    ' becomes value + offset.
                    g_objConfigData.PresetFM(intBank, intPreset).intFreq = CInt(nudPresetInfoFrequency.Value + cm_intWXOffset)
                End If
            Else
                If g_objConfigData.PresetX(intBank, intPreset).bytBand = clsConfigData.clsPresetX.Bands.FM Then
                    ' FM on the other models is stored in thousandths, so 98.1 is stored as 98100,
                    ' ten times the DFG/FXG figure.
                    g_objConfigData.PresetX(intBank, intPreset).intFreq = CInt(nudPresetInfoFrequency.Value * 1000)
                ElseIf g_objConfigData.PresetX(intBank, intPreset).bytBand = clsConfigData.clsPresetX.Bands.AM Then
                    g_objConfigData.PresetX(intBank, intPreset).intFreq = CInt(nudPresetInfoFrequency.Value)
                End If
            End If

            ' Redraws the info panel first and then the preset's row in the list, so both show the
            ' value just stored.
            PresetInfoUpdate(False)
            PresetItemUpdate(intBank, intPreset)

            SetModified()
        End If
    End Sub
#End Region

#Region "Preset Info Event Handlers - SIRIUS"
    ''' <summary>
    ''' Sets the selected preset to the chosen Sirius channel, or clears it when the first, empty
    ''' entry is picked.
    ''' </summary>
    Private Sub cbxPresetInfoStationSirius_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxPresetInfoStationSirius.SelectedIndexChanged
        Dim intBank, intPreset As Integer
        Dim objSiriusChannel As clsSiriusChannel

        ' A station shown by the info update is no choice of the user's.
        If m_intInUpdate > 0 Then Exit Sub

        If Not IsNothing(lvwPresets.SelectedItems) Then
            If lvwPresets.SelectedItems.Count = 0 Then Exit Sub
            ' Sirius presets always use the larger per-bank count, because this combo box serves
            ' only those models.
            intPreset = CInt(lvwPresets.SelectedItems(0).Tag) Mod cg_intPresetsPerBankX
            intBank = CInt(lvwPresets.SelectedItems(0).Tag) \ cg_intPresetsPerBankX

            ' Index 0 of the combo box stands for "no station", so channel entries sit one
            ' position ahead of g_listSiriusChannels and need the -1 below.
            If cbxPresetInfoStationSirius.SelectedIndex <> 0 Then
                objSiriusChannel = CType(g_listSiriusChannels.Item(cbxPresetInfoStationSirius.SelectedIndex - 1), clsSiriusChannel)
                g_objConfigData.PresetX(intBank, intPreset).strName = objSiriusChannel.strName
                ' Packs both numbers into one Integer: the channel number in the low 16 bits and
                ' the SID above them. Channel 5 with SID 3 gives 5 + 3 * 65536 = 196613.
                g_objConfigData.PresetX(intBank, intPreset).intFreq = objSiriusChannel.bytChannelNumber + objSiriusChannel.bytSID * 65536
                ' m_boolPresetDefined follows whether the preset now holds a station, and
                ' PresetInfoUpdate(True) below redraws with it.
                m_boolPresetDefined = True
            Else
                ' Clearing sets name and frequency to empty and zero, the same values a
                ' station-less preset is given here.
                g_objConfigData.PresetX(intBank, intPreset).strName = ""
                g_objConfigData.PresetX(intBank, intPreset).intFreq = 0
                m_boolPresetDefined = False
            End If

            PresetInfoUpdate(True)
            PresetItemUpdate(intBank, intPreset)

            SetModified()
        End If
    End Sub
#End Region

#Region "Preset Info Event Handlers - DAB"
    ''' <summary>
    ''' Sets the selected preset to the chosen DAB service, or clears it when the first, empty entry
    ''' is picked.
    ''' </summary>
    Private Sub cbxPresetInfoStationDAB_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxPresetInfoStationDAB.SelectedIndexChanged
        Dim intBank, intPreset As Integer
        Dim objDABChannel As clsDABChannel

        ' A station shown by the info update is no choice of the user's.
        If m_intInUpdate > 0 Then Exit Sub

        If Not IsNothing(lvwPresets.SelectedItems) Then
            If lvwPresets.SelectedItems.Count = 0 Then Exit Sub
            intPreset = CInt(lvwPresets.SelectedItems(0).Tag) Mod cg_intPresetsPerBankX
            intBank = CInt(lvwPresets.SelectedItems(0).Tag) \ cg_intPresetsPerBankX

            ' As in the Sirius handler, combo index 0 means "no station" and list entries are
            ' offset by one.
            If cbxPresetInfoStationDAB.SelectedIndex <> 0 Then
                objDABChannel = CType(g_listDABChannels.Item(cbxPresetInfoStationDAB.SelectedIndex - 1), clsDABChannel)
                g_objConfigData.PresetX(intBank, intPreset).strName = objDABChannel.strName
                ' DAB presets are identified by ensemble ID and the secondary flag rather than a
                ' frequency, so intFreq is zeroed.
                g_objConfigData.PresetX(intBank, intPreset).intFreq = 0
                g_objConfigData.PresetX(intBank, intPreset).intEnsembleId = objDABChannel.intEnsembleID
                g_objConfigData.PresetX(intBank, intPreset).boolIsSecondary = objDABChannel.boolIsSecondary
                m_boolPresetDefined = True
            Else
                ' All four station fields are reset so that nothing from the previous service is
                ' left on the preset.
                g_objConfigData.PresetX(intBank, intPreset).strName = ""
                g_objConfigData.PresetX(intBank, intPreset).intFreq = 0
                g_objConfigData.PresetX(intBank, intPreset).intEnsembleId = 0
                g_objConfigData.PresetX(intBank, intPreset).boolIsSecondary = False
                m_boolPresetDefined = False
            End If

            PresetInfoUpdate(True)
            PresetItemUpdate(intBank, intPreset)

            SetModified()
        End If
    End Sub
#End Region

#Region "Preset Info Event Handlers - Common"
    ''' <summary>
    ''' Only FM-family presets carry a mono flag, so the split uses the FM per-bank count and writes
    ''' PresetFM.
    ''' </summary>
    Private Sub chkPresetInfoMono_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPresetInfoMono.CheckedChanged
        Dim intBank, intPreset As Integer

        If Not IsNothing(lvwPresets.SelectedItems) Then
            If lvwPresets.SelectedItems.Count = 0 Then Exit Sub
            intPreset = CInt(lvwPresets.SelectedItems(0).Tag) Mod cg_intPresetsPerBank
            intBank = CInt(lvwPresets.SelectedItems(0).Tag) \ cg_intPresetsPerBank

            g_objConfigData.PresetFM(intBank, intPreset).boolMono = chkPresetInfoMono.Checked
            PresetInfoUpdate(False)
            PresetItemUpdate(intBank, intPreset)

            SetModified()
        End If
    End Sub

    ''' <summary>
    ''' Favorite belongs to the PresetX family only, so the larger per-bank count and PresetX are
    ''' used.
    ''' </summary>
    Private Sub chkPresetInfoFavorite_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPresetInfoFavorite.CheckedChanged
        Dim intBank, intPreset As Integer

        If Not IsNothing(lvwPresets.SelectedItems) Then
            If lvwPresets.SelectedItems.Count = 0 Then Exit Sub
            intPreset = CInt(lvwPresets.SelectedItems(0).Tag) Mod cg_intPresetsPerBankX
            intBank = CInt(lvwPresets.SelectedItems(0).Tag) \ cg_intPresetsPerBankX

            g_objConfigData.PresetX(intBank, intPreset).boolIsFavorite = chkPresetInfoFavorite.Checked
            PresetInfoUpdate(False)
            PresetItemUpdate(intBank, intPreset)

            SetModified()
        End If
    End Sub

    ''' <summary>
    ''' Writes the combo box index straight into the high-cut field, so the combo box items must be
    ''' listed in the same order as the HighCutFreqs values.
    ''' </summary>
    Private Sub cbxPresetInfoHighCut_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxPresetInfoHighCut.SelectedIndexChanged
        Dim intBank, intPreset As Integer

        If Not IsNothing(lvwPresets.SelectedItems) Then
            If lvwPresets.SelectedItems.Count = 0 Then Exit Sub
            intPreset = CInt(lvwPresets.SelectedItems(0).Tag) Mod cg_intPresetsPerBank
            intBank = CInt(lvwPresets.SelectedItems(0).Tag) \ cg_intPresetsPerBank

            g_objConfigData.PresetFM(intBank, intPreset).bytHighCut = CType(cbxPresetInfoHighCut.SelectedIndex, clsConfigData.clsPresetFM.HighCutFreqs)
            PresetInfoUpdate(False)
            PresetItemUpdate(intBank, intPreset)

            SetModified()
        End If
    End Sub

    ''' <summary>
    ''' Stores the slider position as the preset's volume and echoes it in the text box.
    ''' </summary>
    Private Sub tbcPresetInfoLevel_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbcPresetInfoLevel.Scroll
        Dim intBank, intPreset As Integer

        If Not IsNothing(lvwPresets.SelectedItems) Then
            If lvwPresets.SelectedItems.Count = 0 Then Exit Sub
            intPreset = CInt(lvwPresets.SelectedItems(0).Tag) Mod cg_intPresetsPerBank
            intBank = CInt(lvwPresets.SelectedItems(0).Tag) \ cg_intPresetsPerBank

            g_objConfigData.PresetFM(intBank, intPreset).intVolume = tbcPresetInfoLevel.Value
            ' The three format sections cover positive, negative and zero values: 3 shows "+3 dB",
            ' -2 shows "-2 dB" and 0 shows "0 dB".
            txtPresetInfoLevel.Text = tbcPresetInfoLevel.Value.ToString("+#0 dB;-#0 dB;0 dB")
            PresetInfoUpdate(False)
            PresetItemUpdate(intBank, intPreset)

            SetModified()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the selected preset with a freshly built default object instead of clearing fields
    ''' one by one, so every field returns to its default.
    ''' </summary>
    Private Sub btnPresetInfoErase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPresetInfoErase.Click
        Dim intBank, intPreset As Integer

        If Not IsNothing(lvwPresets.SelectedItems) Then
            If lvwPresets.SelectedItems.Count = 0 Then Exit Sub

            ' The family test picks both the per-bank count and the array, and intBank/intPreset
            ' must come from that same count for PresetItemUpdate to find the right row.
            If IsSiriusModel Or IsFamModel Or IsDabModel Then
                intPreset = CInt(lvwPresets.SelectedItems(0).Tag) Mod cg_intPresetsPerBankX
                intBank = CInt(lvwPresets.SelectedItems(0).Tag) \ cg_intPresetsPerBankX

                g_objConfigData.PresetX(intBank, intPreset) = New clsConfigData.clsPresetX
            Else
                intPreset = CInt(lvwPresets.SelectedItems(0).Tag) Mod cg_intPresetsPerBank
                intBank = CInt(lvwPresets.SelectedItems(0).Tag) \ cg_intPresetsPerBank

                g_objConfigData.PresetFM(intBank, intPreset) = New clsConfigData.clsPresetFM
            End If

            ' The flag is cleared before PresetInfoUpdate so the panel is redrawn as an empty
            ' preset.
            m_boolPresetDefined = False
            PresetInfoUpdate(False)
            PresetItemUpdate(intBank, intPreset)

            SetModified()
        End If
    End Sub

    ''' <summary>
    ''' Reads the channel list from tuner A, saves it one entry per line to the model's channel list
    ''' file, then reloads the in-memory list and the station combo box from that file. Models that
    ''' are neither Sirius nor DAB take neither branch and nothing happens.
    ''' </summary>
    Private Sub btnPresetInfoRetrieve_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPresetInfoRetrieve.Click
        Dim boolSuccess As Boolean
        Dim strChannels() As String
        Dim filUserFile As FileStream
        Dim strFileName As String
        Dim swFile As StreamWriter

        If IsSiriusModel Then
            ' A SIRIUS tuner is selected, process the SIRIUS Channel list.
            If (MessageBox.Show("Make sure NV-T2SIR tuner is turned ON and Tuned to SIRIUS!" & vbCr & "It can take up to 5 minutes after turning on the tuner before all SIRIUS labels have been loaded from the satellite." & _
                "  If the channel list has blanks, wait a few minutes and retrieve the list again.", "Retrieve SIRIUS Channel List", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Cancel) Then
                ' Cancel leaves the tuner untouched and no window open.
                Exit Sub
            Else
                Dim frmUpdateTuner As New fclsUpdateTuner
                Dim tbdTuner As New clsTunerBoard(clsTunerBoard.Tuners.A)

                ' bring up the progress window.
                frmUpdateTuner.Show()

                ' Open the selected tuner board.
                boolSuccess = tbdTuner.Open()

                ' Either a wrong board type or a failed open ends the retrieval. The progress
                ' window and board are both closed before the message is shown.
                If Not tbdTuner.BoardType = Boards.SIR Or Not boolSuccess Then
                    ' The selected tuner is not a SIRIUS tuner.
                    frmUpdateTuner.Close()
                    tbdTuner.Close()
                    MessageBox.Show("Selected tuner is not a SIRIUS tuner.", "Error communicating with Tuner", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' Set the tuner's status control.
                tbdTuner.SetStatusControl(frmUpdateTuner.lvwStatus)
                ' The status list and progress bar are attached only after the board has been
                ' confirmed, so they show only the retrieval itself.
                tbdTuner.SetProgressBar(frmUpdateTuner.progStatus)

                ' Resize the array.
                ReDim strChannels(0)

                ' retreive the list.
                If tbdTuner.RetrieveSiriusChannelList(strChannels) Then
                    ' The file transfer was successful.
                    strFileName = cg_strSiriusChannelList
                    ' QualifyFileName adjusts strFileName before it is opened, so the path
                    ' actually used can differ from the constant.
                    QualifyFileName(strFileName, FileTypes.SiriusChannelList)
                    ' FileMode.Create replaces any earlier list file entirely, so a shorter new
                    ' list leaves no old lines behind.
                    filUserFile = New FileStream(strFileName, FileMode.Create, FileAccess.Write)
                    swFile = New StreamWriter(filUserFile)
                    For Each strEntry As String In strChannels
                        swFile.WriteLine(strEntry)
                    Next
                    ' The writer is closed before the stream so its buffered lines are flushed
                    ' into the file first.
                    swFile.Close()
                    filUserFile.Close()
                    ' Fill the channel list.
                    FillSiriusChannelList()

                    ' Fill the preset info control.
                    PresetInfoStationFillSirius()
                End If
                ' Close everything up.
                frmUpdateTuner.Close()
                ' Reached whether or not the retrieval succeeded. On failure the file and both
                ' lists are left as they were.
                tbdTuner.Close()
            End If
        ElseIf IsDabModel Then
            ' A DAB tuner is selected, process the DAB Channel list.
            If (MessageBox.Show("Make sure NV-T2DAB tuner is turned ON and Tuned to DAB!" & vbCr & _
                "If the channel list is incomplete, Perform a DAB Full Scan and retrieve the list again.", "Retrieve DAB Channel List", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            Else
                ' Same sequence as the Sirius branch, but it checks for a DAB board and writes the
                ' DAB channel list file.
                Dim frmUpdateTuner As New fclsUpdateTuner
                Dim tbdTuner As New clsTunerBoard(clsTunerBoard.Tuners.A)

                ' bring up the progress window.
                frmUpdateTuner.Show()

                ' Open the selected tuner board.
                boolSuccess = tbdTuner.Open()

                ' Wrong board type or failed open: close both, warn and stop.
                If Not tbdTuner.BoardType = Boards.DAB Or Not boolSuccess Then
                    ' The selected tuner is not a DAB tuner.
                    frmUpdateTuner.Close()
                    tbdTuner.Close()
                    MessageBox.Show("Selected tuner is not a DAB tuner.", "Error communicating with Tuner", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' Set the tuner's status control.
                tbdTuner.SetStatusControl(frmUpdateTuner.lvwStatus)
                tbdTuner.SetProgressBar(frmUpdateTuner.progStatus)

                ' Resize the array.
                ReDim strChannels(0)

                ' retreive the list.
                If tbdTuner.RetrieveDABChannelList(strChannels) Then
                    ' The file transfer was successful.
                    strFileName = cg_strDABChannelList
                    ' The qualified DAB file name is overwritten in full by FileMode.Create.
                    QualifyFileName(strFileName, FileTypes.DABChannelList)
                    filUserFile = New FileStream(strFileName, FileMode.Create, FileAccess.Write)
                    swFile = New StreamWriter(filUserFile)
                    For Each strEntry As String In strChannels
                        swFile.WriteLine(strEntry)
                    Next
                    ' Writer first, then stream, so all lines reach the disk before the file is
                    ' released.
                    swFile.Close()
                    filUserFile.Close()
                    ' Fill the channel list.
                    FillDABChannelList()

                    ' Fill the preset info control.
                    PresetInfoStationFillDAB()
                End If
                ' Close everything up.
                frmUpdateTuner.Close()
                ' Runs on both success and failure of the retrieval, releasing the board and the
                ' progress window.
                tbdTuner.Close()
            End If
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Resets every preset of the current model family in one call, not just the selected one, then
    ''' refills the preset list.
    ''' </summary>
    Private Sub btnPresetReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPresetReset.Click
        If IsSiriusModel Or IsFamModel Or IsDabModel Then
            g_objConfigData.ResetPresetsX()
        Else
            g_objConfigData.ResetPresetsFM()
        End If
        m_boolPresetDefined = False
        SetModified()
        ' The list is refilled from the reset data starting at bank 0, preset 0.
        PresetFMFill(0, 0)
    End Sub

#Region "Categories Event Handlers"
    ''' <summary>
    ''' Rebuilds the category list from the name table and selects the row whose index equals
    ''' iSelCat. The default of 0 selects nothing, because the loop starts at 1.
    ''' </summary>
    Private Sub CategoriesFill(Optional ByVal iSelCat As Integer = 0)
        Dim intCnt As Integer ' Loop counter.
        Dim lviCurItem As ListViewItem  ' List item add control.

        ' Turn off list view updating.
        lvwCategories.BeginUpdate()

        ' Every action except Add starts disabled and is enabled again only for the selected row
        ' or through the selection handler, so a rebuild never leaves buttons pointing at a
        ' removed row.
        btnCategoryAdd.Enabled = Not g_objConfigData.IsReadOnly
        btnCategoryOnOff.Enabled = False
        btnCategoryDelete.Enabled = False
        btnCategoryRename.Enabled = False

        ' Clear out the current content.
        lvwCategories.Items.Clear()

        ' Add all defined categories.
        For intCnt = 1 To 254
            ' An empty name marks an unused slot, so only named categories get a row.
            If g_objConfigData.strCategory(intCnt) <> "" Then
                lviCurItem = lvwCategories.Items.Add("")
                lviCurItem.SubItems.Add("")
                lviCurItem.SubItems.Add("")
                ' The Tag holds the category index as a Byte, which CategoryUpdate and the button
                ' handlers cast back to find the table entry.
                lviCurItem.Tag = CByte(intCnt)
                ' The two empty subitems are added first because CategoryUpdate writes columns 1
                ' and 2, and the Tag must already be set for it to find this row.
                CategoryUpdate(CType(intCnt, clsConfigData.clsFreqTables.clsFreqTableEntry.Categories))

                If iSelCat = intCnt Then
                    lviCurItem.Selected = True

                    ' On a read-only config the selected row still gets no Delete or Rename.
                    btnCategoryDelete.Enabled = Not g_objConfigData.IsReadOnly
                    btnCategoryRename.Enabled = Not g_objConfigData.IsReadOnly
                End If
            End If
        Next

        ' Enable painting of list view.
        lvwCategories.EndUpdate()
    End Sub

    ''' <summary>
    ''' Finds the row whose Tag equals the category and rewrites its name and two status columns
    ''' from the current table. It does nothing if no row has that Tag.
    ''' </summary>
    Private Sub CategoryUpdate(ByVal bytCat As clsConfigData.clsFreqTables.clsFreqTableEntry.Categories)
        Dim lviItem As ListViewItem     ' The list view item to update.

        For Each lviItem In lvwCategories.Items
            If CType(lviItem.Tag, Byte) = bytCat Then
                ' The item was found, update.
                lviItem.SubItems(0).Text = g_objConfigData.strCategory(bytCat)

                ' The maskDisplay bit drives the On/Off column.
                If (g_objConfigData.bytCategoryStatus(bytCat) And clsConfigData.CategoryStatus.maskDisplay) <> 0 Then
                    lviItem.SubItems(1).Text = "On"
                Else
                    lviItem.SubItems(1).Text = "Off"
                End If

                ' The UsedButNoDisplay bit drives the Yes/No column, independently of the display
                ' bit.
                If (g_objConfigData.bytCategoryStatus(bytCat) And clsConfigData.CategoryStatus.UsedButNoDisplay) <> 0 Then
                    lviItem.SubItems(2).Text = "Yes"
                Else
                    lviItem.SubItems(2).Text = "No"
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Keeps the three row buttons in step with the selection, and keeps them disabled on a
    ''' read-only config.
    ''' </summary>
    Private Sub lvwCategories_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwCategories.SelectedIndexChanged
        If IsNothing(lvwCategories.SelectedItems) OrElse lvwCategories.SelectedItems.Count = 0 Then
            btnCategoryOnOff.Enabled = False
            btnCategoryDelete.Enabled = False
            btnCategoryRename.Enabled = False
        Else
            btnCategoryOnOff.Enabled = Not g_objConfigData.IsReadOnly
            btnCategoryDelete.Enabled = Not g_objConfigData.IsReadOnly
            btnCategoryRename.Enabled = Not g_objConfigData.IsReadOnly
        End If
    End Sub

    ''' <summary>
    ''' Xor flips only the display bit and leaves every other status bit as it was, so pressing
    ''' twice restores the original byte.
    ''' </summary>
    Private Sub btnCategoryOnOff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCategoryOnOff.Click
        Dim bytCat As clsConfigData.clsFreqTables.clsFreqTableEntry.Categories

        If Not IsNothing(lvwCategories.SelectedItems) Then
            If lvwCategories.SelectedItems.Count = 0 Then Exit Sub
            bytCat = CType(CType(lvwCategories.SelectedItems(0).Tag, Byte), clsConfigData.clsFreqTables.clsFreqTableEntry.Categories)
            g_objConfigData.bytCategoryStatus(bytCat) = g_objConfigData.bytCategoryStatus(bytCat) Xor clsConfigData.CategoryStatus.maskDisplay
            CategoryUpdate(bytCat)
            SetModified()
        End If
    End Sub

    ''' <summary>
    ''' Asks for a name, refuses blanks and exact duplicates, and stores it in the first free slot
    ''' with display turned on.
    ''' </summary>
    Private Sub btnCategoryAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCategoryAdd.Click
        Dim fclsPrompt As New fclsPromptString
        Dim strText As String
        Dim bytCategory As Byte
        Dim strEntry As String

        ' Set the form text.
        fclsPrompt.Text = "Category Add"

        ' Set the label text.
        fclsPrompt.lblLabel.Text = "Name:"

        ' Set the max textbox length.
        fclsPrompt.txtText.MaxLength = 16

        ' Show the dialog.
        If fclsPrompt.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The 16-character limit set on the text box is the only length check the name gets.
            strText = fclsPrompt.txtText.Text

            ' Check if the name is blank.
            If strText = "" Then
                MessageBox.Show("Category name cannot be blank.", "Category Add", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Check if the category already exists.
            For Each strEntry In g_objConfigData.strCategory
                If strEntry = strText Then
                    MessageBox.Show("Category name already exists.", "Category Add", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Next

            ' Find an empty category position.
            For bytCategory = 1 To 254
                If g_objConfigData.strCategory(bytCategory) = "" Then
                    ' Found an empty location.
                    g_objConfigData.strCategory(bytCategory) = strText
                    ' A new category starts with only the display bit set, so it shows On and not
                    ' in use.
                    g_objConfigData.bytCategoryStatus(bytCategory) = clsConfigData.CategoryStatus.maskDisplay
                    ' Rebuilding with the new index selects the added row and enables its Delete
                    ' and Rename buttons.
                    CategoriesFill(bytCategory)
                    SetModified()
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected category from every AM and FM frequency entry, then frees its slot.
    ''' </summary>
    Private Sub btnCategoryDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCategoryDelete.Click
        Dim bytCategory As clsConfigData.clsFreqTables.clsFreqTableEntry.Categories
        Dim objFreqTableEntry As clsConfigData.clsFreqTables.clsFreqTableEntry

        ' Make sure an item is selected.
        If Not IsNothing(lvwCategories.SelectedItems) Then
            If lvwCategories.SelectedItems.Count = 0 Then Exit Sub

            ' Get the selected item.
            bytCategory = CType(CType(lvwCategories.SelectedItems(0).Tag, Byte), clsConfigData.clsFreqTables.clsFreqTableEntry.Categories)

            ' Check if the category is used.
            If (g_objConfigData.bytCategoryStatus(bytCategory) And clsConfigData.CategoryStatus.UsedButNoDisplay) <> 0 Then
                If MessageBox.Show("Category in use by at least one frequency." & vbCrLf & vbCrLf & _
                  "Are you sure you want to delete this category?", "Category Delete", MessageBoxButtons.YesNo, _
                  MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            ' Remove the category from all frequency entries.
            For Each objFreqTableEntry In g_objConfigData.FreqTables.AMFreqTable
                objFreqTableEntry.CategoryRemove(bytCategory)
            Next
            For Each objFreqTableEntry In g_objConfigData.FreqTables.FMFreqTable
                objFreqTableEntry.CategoryRemove(bytCategory)
            Next

            ' Delete the category.
            g_objConfigData.strCategory(bytCategory) = ""
            ' The status is reset along with the name, so a later Add to this slot starts from
            ' maskDisplay alone.
            g_objConfigData.bytCategoryStatus(bytCategory) = clsConfigData.CategoryStatus.Undefined
            ' Rebuilding with no argument leaves no row selected.
            CategoriesFill()
            SetModified()
        End If
    End Sub

    ''' <summary>
    ''' Renames the selected category in place. Frequencies store the index, not the name, so they
    ''' follow the new name.
    ''' </summary>
    Private Sub btnCategoryRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCategoryRename.Click
        Dim bytCategory As clsConfigData.clsFreqTables.clsFreqTableEntry.Categories
        Dim fclsPrompt As fclsPromptString
        Dim strText As String

        ' Make sure an item is selected.
        If Not IsNothing(lvwCategories.SelectedItems) Then
            If lvwCategories.SelectedItems.Count = 0 Then Exit Sub

            ' Get the selected item.
            bytCategory = CType(CType(lvwCategories.SelectedItems(0).Tag, Byte), clsConfigData.clsFreqTables.clsFreqTableEntry.Categories)

            fclsPrompt = New fclsPromptString

            ' Set the form text.
            fclsPrompt.Text = "Category Rename"

            ' Set the label text.
            fclsPrompt.lblLabel.Text = "Name:"

            ' Set the textbox's text and max length.
            fclsPrompt.txtText.Text = g_objConfigData.strCategory(bytCategory)
            fclsPrompt.txtText.MaxLength = 16

            ' Show the dialog.
            If fclsPrompt.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                strText = fclsPrompt.txtText.Text

                ' Check if the name is blank.
                If strText = "" Then
                    MessageBox.Show("Category name cannot be blank.", "Category Rename", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' Check if another category already has the name, as Add does.
                If strText <> g_objConfigData.strCategory(bytCategory) AndAlso Array.IndexOf(g_objConfigData.strCategory, strText) >= 0 Then
                    MessageBox.Show("Category name already exists.", "Category Rename", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                g_objConfigData.strCategory(bytCategory) = strText
                ' Only this row is refreshed, because no other row's text depends on this name.
                CategoryUpdate(bytCategory)
                SetModified()
            End If
        End If
    End Sub
#End Region

#Region "FM Event Handlers"
    ''' <summary>
    ''' Lists every frequency from the configured minimum to maximum in the current step, filling
    ''' each row through FMUpdate and selecting the row equal to decSelFreq.
    ''' </summary>
    Private Sub FMFill(Optional ByVal decSelFreq As Decimal = 0)
        Dim decFreq As Decimal  ' Loop counter.
        Dim lviCurItem As ListViewItem  ' List item add control.

        ' Turn off list view updating.
        lvwFM.BeginUpdate()
        ' Disable the info control.
        grpFMInfo.Enabled = False

        ' Clear out the current content.
        lvwFM.Items.Clear()

        ' Set the min, max and inc. frequencies.
        decFMMin = CDec(g_objConfigData.ConfigFM.intFMMin / 100)
        ' Limits and step are kept in hundredths in the config, so an intFMMin of 8750 becomes
        ' 87.5. They are written to form-level fields that FMUpdate also uses to find rows.
        decFMMax = CDec(g_objConfigData.ConfigFM.intFMMax / 100)
        decFMInc = CDec(g_objConfigData.ConfigFM.bytFMStep / 100)

        ' If fine tuning is enabled, use a 50 kHz step.
        If g_objConfigData.ConfigFM.boolFineTuningEnabled Then
            ' Fine tuning overrides the configured step with 0.05.
            decFMInc = 0.05D
        End If

        ' Add all items from the frequency table.
        decFreq = decFMMin
        ' Decimal steps add up with no rounding drift, so the last step lands exactly on decFMMax.
        ' The Do…Loop While form always adds at least the minimum frequency, even when the maximum
        ' is lower.
        Do
            lviCurItem = lvwFM.Items.Add("")
            ' The Tag holds the exact Decimal frequency, which FMInfo reads back to find the table
            ' entry.
            lviCurItem.Tag = decFreq
            lviCurItem.SubItems.Add(CStr(decFreq))
            lviCurItem.SubItems.Add("")
            lviCurItem.SubItems.Add("")
            lviCurItem.SubItems.Add("")
            lviCurItem.SubItems.Add("")
            lviCurItem.SubItems.Add("")
            ' The six subitems must exist before FMUpdate writes columns 2 to 6 of this row.
            FMUpdate(decFreq)

            If decSelFreq = decFreq Then
                lviCurItem.Selected = True
            End If
            decFreq = decFreq + decFMInc
        Loop While decFreq <= decFMMax

        ' Enable painting of list view.
        lvwFM.EndUpdate()
    End Sub

    ''' <summary>
    ''' Writes a frequency's description and up to four category names into its list row. The row
    ''' and the table slot are found by arithmetic, so both indexes depend on FMFill having used the
    ''' same minimum and step.
    ''' </summary>
    Private Sub FMUpdate(ByVal decFreq As Decimal)
        Dim intItemIndex As Integer     ' Index of list view item.
        Dim intFreqIndex As Integer     ' Index into frequency table.

        ' Calculate the index into the list view item list.
        intItemIndex = CInt((decFreq - decFMMin) / decFMInc)
        ' Calculate the index into the frequency table.
        intFreqIndex = (CInt(decFreq * 100) - 8750) \ 5

        ' Set the description.
        lvwFM.Items.Item(intItemIndex).SubItems.Item(2).Text = g_objConfigData.FreqTables.FMFreqTable(intFreqIndex).strDesc

        ' Set the categories (4).
        If g_objConfigData.FreqTables.FMFreqTable(intFreqIndex).bytCategory(0) <> 0 Then
            lvwFM.Items.Item(intItemIndex).SubItems.Item(3).Text = g_objConfigData.strCategory(g_objConfigData.FreqTables.FMFreqTable(intFreqIndex).bytCategory(0))
        Else
            lvwFM.Items.Item(intItemIndex).SubItems.Item(3).Text = ""
        End If
        If g_objConfigData.FreqTables.FMFreqTable(intFreqIndex).bytCategory(1) <> 0 Then
            lvwFM.Items.Item(intItemIndex).SubItems.Item(4).Text = g_objConfigData.strCategory(g_objConfigData.FreqTables.FMFreqTable(intFreqIndex).bytCategory(1))
        Else
            lvwFM.Items.Item(intItemIndex).SubItems.Item(4).Text = ""
        End If
        If g_objConfigData.FreqTables.FMFreqTable(intFreqIndex).bytCategory(2) <> 0 Then
            lvwFM.Items.Item(intItemIndex).SubItems.Item(5).Text = g_objConfigData.strCategory(g_objConfigData.FreqTables.FMFreqTable(intFreqIndex).bytCategory(2))
        Else
            lvwFM.Items.Item(intItemIndex).SubItems.Item(5).Text = ""
        End If
        If g_objConfigData.FreqTables.FMFreqTable(intFreqIndex).bytCategory(3) <> 0 Then
            lvwFM.Items.Item(intItemIndex).SubItems.Item(6).Text = g_objConfigData.strCategory(g_objConfigData.FreqTables.FMFreqTable(intFreqIndex).bytCategory(3))
        Else
            lvwFM.Items.Item(intItemIndex).SubItems.Item(6).Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected frequency's name and categories into the info controls. boolUpdateName
    ''' False leaves the name box as it is.
    ''' </summary>
    Private Sub FMInfo(Optional ByVal boolUpdateName As Boolean = True)
        Dim decFreq As Decimal  ' The frequency to fill the info for.
        Dim intIndex As Integer ' Index into frequency table.
        Dim intItemIndex As Integer     ' Index of category combobox item.
        Dim bytCategory As Byte         ' Loop counter.

        ' Make sure a list view item is selected.
        If IsNothing(lvwFM.SelectedItems) OrElse lvwFM.SelectedItems.Count = 0 Then
            grpFMInfo.Enabled = False
            Exit Sub
        End If

        ' Make sure an update is not already in progress.
        If boolFMInUpdate = True Then Exit Sub

        ' Mark an update as in progress.
        boolFMInUpdate = True

        ' Get the frequency.
        decFreq = CType(lvwFM.SelectedItems(0).Tag, Decimal)

        ' Get the index into the frequency table.
        intIndex = (CInt(decFreq * 100) - 8750) \ 5

        ' Fill the current name.
        If boolUpdateName Then
            txtFMInfoName.Text = g_objConfigData.FreqTables.FMFreqTable(intIndex).strDesc
        End If

        ' Clear the combo boxes.
        cbxFMInfoCat1.Items.Clear()
        cbxFMInfoCat2.Items.Clear()
        cbxFMInfoCat3.Items.Clear()
        cbxFMInfoCat4.Items.Clear()

        ' Add the categories to the combo boxes and set the selected index.
        For bytCategory = 0 To 254
            If g_objConfigData.strCategory(bytCategory) <> "" And ((g_objConfigData.bytCategoryStatus(bytCategory) And clsConfigData.CategoryStatus.maskDisplay) <> 0) Then
                ' The four boxes receive identical items in the same order, so the index returned
                ' by each Add is the same, and only the last is kept.
                intItemIndex = cbxFMInfoCat1.Items.Add(g_objConfigData.strCategory(bytCategory))
                intItemIndex = cbxFMInfoCat2.Items.Add(g_objConfigData.strCategory(bytCategory))
                intItemIndex = cbxFMInfoCat3.Items.Add(g_objConfigData.strCategory(bytCategory))
                intItemIndex = cbxFMInfoCat4.Items.Add(g_objConfigData.strCategory(bytCategory))

                ' A box is selected only when the table's category in that position is among the
                ' shown items; otherwise it stays unselected after the Clear.
                If bytCategory = g_objConfigData.FreqTables.FMFreqTable(intIndex).bytCategory(0) Then
                    cbxFMInfoCat1.SelectedIndex = intItemIndex
                End If
                If bytCategory = g_objConfigData.FreqTables.FMFreqTable(intIndex).bytCategory(1) Then
                    cbxFMInfoCat2.SelectedIndex = intItemIndex
                End If
                If bytCategory = g_objConfigData.FreqTables.FMFreqTable(intIndex).bytCategory(2) Then
                    cbxFMInfoCat3.SelectedIndex = intItemIndex
                End If
                If bytCategory = g_objConfigData.FreqTables.FMFreqTable(intIndex).bytCategory(3) Then
                    cbxFMInfoCat4.SelectedIndex = intItemIndex
                End If
            End If
        Next

        ' Enable the controls.
        grpFMInfo.Enabled = Not g_objConfigData.IsReadOnly

        ' Mark the update as finished.
        boolFMInUpdate = False
    End Sub

    ''' <summary>
    ''' A selection change with nothing selected, such as a deselect before a new pick, disables the
    ''' info group instead of filling it.
    ''' </summary>
    Private Sub lvwFM_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwFM.SelectedIndexChanged
        ' Make sure an item is selected.
        If IsNothing(lvwFM.SelectedItems) OrElse lvwFM.SelectedItems.Count = 0 Then
            grpFMInfo.Enabled = False
            Exit Sub
        End If

        ' A new row always reloads the name box as well as the categories.
        FMInfo(True)
    End Sub
#End Region

#End Region

End Class
