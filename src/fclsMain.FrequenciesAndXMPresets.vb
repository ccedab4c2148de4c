' Lets the user view and edit the FM and AM frequency table entries and the XM presets held in
' Globals.g_objConfigData. Each list row keeps its key in Tag: the frequency for FM and AM, and a
' packed bank, preset and SID number for XM. A handler reads the selected row's Tag, turns it into
' a table index, changes the shared config data, then refreshes that row (FMUpdate, AMUpdate,
' XMPresetItemUpdate) and the detail panel, and calls SetModified. The boolFMInUpdate and
' boolAMInUpdate flags and the m_intInUpdate counter mark control changes made by the code, so the
' category handlers and the XM name handling do not treat them as user edits. Edit controls are
' enabled only when the config data is not read-only.
Partial Public Class fclsMain
    Inherits System.Windows.Forms.Form

#Region " Form Code - FM Information "
    'If changing name or text while highlighted, update Globals.g_objConfigData.FreqTables.FMFreqTable when name is changed (only one that rapidly fires changed event)
    Private Sub txtFMInfoName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFMInfoName.TextChanged
        ' Both checks return early when no row is selected, so text typed with an empty selection
        ' is not stored.
        If IsNothing(lvwFM.SelectedItems) Then Return
        If lvwFM.SelectedItems.Count = 0 Then Return

        Dim decFreq As Decimal
        ' The row's Tag holds its frequency, which is the key into the FM table.
        decFreq = lvwFM.SelectedItems.Item(0).Tag

        Dim intIndex As Integer
        ' Frequency to table slot: 101.1 gives 10110 - 8750 = 1360, and 1360 \ 5 = 272; 87.5 gives
        ' slot 0. Integer division drops any remainder, so 87.57 gives 7 \ 5 = 1.
        intIndex = (Convert.ToInt32(decFreq * 100) - 8750) \ 5
        Globals.g_objConfigData.FreqTables.FMFreqTable(intIndex).strDesc = txtFMInfoName.Text

        ' FMUpdate takes the frequency, not the slot index.
        FMUpdate(decFreq)
        SetModified()
    End Sub

    'If changing category while highlighted, update Globals.g_objConfigData.FreqTables.FMFreqTable
    Private Sub cbxFMInfoCat1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxFMInfoCat1.SelectedIndexChanged
        ' Skips changes made while the panel is being filled by code, so the combo boxes' own
        ' refills are not written back into the table.
        If boolFMInUpdate Then Exit Sub
        If IsNothing(lvwFM.SelectedItems) Then Return
        If lvwFM.SelectedItems.Count = 0 Then Return

        Dim bytCategory As clsConfigData.clsFreqTables.clsFreqTableEntry.Categories

        ' The combo boxes hold category names only, so the selected text is mapped back to a
        ' category value.
        bytCategory = Globals.g_objConfigData.FindCategory(cbxFMInfoCat1.Text)

        Dim decFreq As Decimal
        decFreq = lvwFM.SelectedItems.Item(0).Tag

        Dim intIndex As Integer
        intIndex = (Convert.ToInt32(decFreq * 100) - 8750) \ 5
        ' The entry's current first category is removed before the new one is added, so the old
        ' choice is dropped rather than kept alongside the new one.
        Globals.g_objConfigData.FreqTables.FMFreqTable(intIndex).CategoryRemove(Globals.g_objConfigData.FreqTables.FMFreqTable(intIndex).bytCategory(0))
        Globals.g_objConfigData.FreqTables.FMFreqTable(intIndex).CategoryAdd(bytCategory)
        ' CategoryStatusUpdate follows every change to an entry's categories in this file.
        Globals.g_objConfigData.CategoryStatusUpdate()

        FMUpdate(decFreq)
        ' FMInfo(True) also reloads the name box along with the category boxes.
        FMInfo(True)
        SetModified()
    End Sub

    ''' <summary>
    ''' Same steps as the first category box, but the category replaced is the one in slot 1.
    ''' </summary>
    Private Sub cbxFMInfoCat2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxFMInfoCat2.SelectedIndexChanged
        If boolFMInUpdate Then Exit Sub
        If IsNothing(lvwFM.SelectedItems) Then Return
        If lvwFM.SelectedItems.Count = 0 Then Return

        Dim bytCategory As clsConfigData.clsFreqTables.clsFreqTableEntry.Categories
        bytCategory = Globals.g_objConfigData.FindCategory(cbxFMInfoCat2.Text)

        Dim decFreq As Decimal
        decFreq = lvwFM.SelectedItems.Item(0).Tag

        Dim intIndex As Integer
        intIndex = (Convert.ToInt32(decFreq * 100) - 8750) \ 5
        Globals.g_objConfigData.FreqTables.FMFreqTable(intIndex).CategoryRemove(Globals.g_objConfigData.FreqTables.FMFreqTable(intIndex).bytCategory(1))
        Globals.g_objConfigData.FreqTables.FMFreqTable(intIndex).CategoryAdd(bytCategory)
        Globals.g_objConfigData.CategoryStatusUpdate()

        FMUpdate(decFreq)
        FMInfo(True)
        SetModified()
    End Sub

    ''' <summary>
    ''' Same steps as the first category box, replacing the category in slot 2.
    ''' </summary>
    Private Sub cbxFMInfoCat3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxFMInfoCat3.SelectedIndexChanged
        If boolFMInUpdate Then Exit Sub
        If IsNothing(lvwFM.SelectedItems) Then Return
        If lvwFM.SelectedItems.Count = 0 Then Return

        Dim bytCategory As clsConfigData.clsFreqTables.clsFreqTableEntry.Categories
        bytCategory = Globals.g_objConfigData.FindCategory(cbxFMInfoCat3.Text)

        Dim decFreq As Decimal
        decFreq = lvwFM.SelectedItems.Item(0).Tag

        Dim intIndex As Integer
        intIndex = (Convert.ToInt32(decFreq * 100) - 8750) \ 5
        Globals.g_objConfigData.FreqTables.FMFreqTable(intIndex).CategoryRemove(Globals.g_objConfigData.FreqTables.FMFreqTable(intIndex).bytCategory(2))
        Globals.g_objConfigData.FreqTables.FMFreqTable(intIndex).CategoryAdd(bytCategory)
        Globals.g_objConfigData.CategoryStatusUpdate()

        FMUpdate(decFreq)
        FMInfo(True)
        SetModified()
    End Sub

    ''' <summary>
    ''' Same steps as the first category box, replacing the category in slot 3.
    ''' </summary>
    Private Sub cbxFMInfoCat4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxFMInfoCat4.SelectedIndexChanged
        If boolFMInUpdate Then Exit Sub
        If IsNothing(lvwFM.SelectedItems) Then Return
        If lvwFM.SelectedItems.Count = 0 Then Return

        Dim bytCategory As clsConfigData.clsFreqTables.clsFreqTableEntry.Categories
        bytCategory = Globals.g_objConfigData.FindCategory(cbxFMInfoCat4.Text)

        Dim decFreq As Decimal
        decFreq = lvwFM.SelectedItems.Item(0).Tag

        Dim intIndex As Integer
        intIndex = (Convert.ToInt32(decFreq * 100) - 8750) \ 5
        Globals.g_objConfigData.FreqTables.FMFreqTable(intIndex).CategoryRemove(Globals.g_objConfigData.FreqTables.FMFreqTable(intIndex).bytCategory(3))
        Globals.g_objConfigData.FreqTables.FMFreqTable(intIndex).CategoryAdd(bytCategory)
        Globals.g_objConfigData.CategoryStatusUpdate()

        FMUpdate(decFreq)
        FMInfo(True)
        SetModified()
    End Sub

    ''' <summary>
    ''' Resets the selected FM entry to a new default entry object, dropping its name and all
    ''' categories.
    ''' </summary>
    Private Sub btnFMInfoClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFMInfoClear.Click
        If boolFMInUpdate Then Exit Sub
        If IsNothing(lvwFM.SelectedItems) Then Return
        If lvwFM.SelectedItems.Count = 0 Then Return

        ' The flag is held while the table changes, so category handlers fired in the meantime do
        ' nothing.
        boolFMInUpdate = True

        Dim decFreq As Decimal
        decFreq = lvwFM.SelectedItems.Item(0).Tag

        Dim intIndex As Integer
        intIndex = (Convert.ToInt32(decFreq * 100) - 8750) \ 5

        ' The slot gets a fresh object rather than cleared fields.
        Globals.g_objConfigData.FreqTables.FMFreqTable(intIndex) = New clsConfigData.clsFreqTables.clsFreqTableEntry()
        Globals.g_objConfigData.CategoryStatusUpdate()

        ' The flag is cleared before the refresh calls that follow.
        boolFMInUpdate = False

        FMUpdate(decFreq)
        FMInfo(True)
        SetModified()
    End Sub

    Private Sub lnkFMInfoRadioLocator_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFMInfoRadioLocator.LinkClicked
        ' Marks the link visited, then opens its address with the system's default handler.
        lnkFMInfoRadioLocator.LinkVisited = True
        System.Diagnostics.Process.Start("http://www.radio-locator.com/")
    End Sub
#End Region

#Region " Form Code - AM Information "
    ''' <summary>
    ''' Rebuilds the AM list from the configured bounds and step, one row per frequency, and selects
    ''' the row equal to decSelFreq if there is one.
    ''' </summary>
    Private Sub AMFill(Optional ByVal decSelFreq As Decimal = 0)
        lvwAM.BeginUpdate()
        grpAMInfo.Enabled = False
        lvwAM.Items.Clear()

        ' These bounds and the step are kept in form fields because AMUpdate works out row
        ' positions from them.
        decAMMin = Globals.g_objConfigData.ConfigFM.intAMMin
        decAMMax = Globals.g_objConfigData.ConfigFM.intAMMax
        decAMInc = Globals.g_objConfigData.ConfigFM.bytAMStep

        ' With fine tuning on, every whole frequency between min and max gets a row.
        If Globals.g_objConfigData.ConfigFM.boolFineTuningEnabled Then decAMInc = 1

        Dim decFreq As Decimal
        decFreq = decAMMin
        ' The test sits at the loop's end, so one row is added even when min exceeds max. Example:
        ' min 531, max 549, step 9 gives rows 531, 540 and 549.
        Do
            Dim lviCurItem As ListViewItem
            lviCurItem = lvwAM.Items.Add("")
            ' The frequency in Tag is what AMUpdate, AMInfo and the AM handlers read back.
            lviCurItem.Tag = decFreq
            ' Column 1 shows the frequency. Columns 2 to 6 start blank and are filled by AMUpdate.
            lviCurItem.SubItems.Add(CStr(decFreq))
            lviCurItem.SubItems.Add("")
            lviCurItem.SubItems.Add("")
            lviCurItem.SubItems.Add("")
            lviCurItem.SubItems.Add("")
            lviCurItem.SubItems.Add("")
            ' The row must exist before this call, since AMUpdate finds it by its computed
            ' position.
            AMUpdate(decFreq)
            ' A decSelFreq of zero, the default, selects nothing unless a row's frequency is zero.
            If decSelFreq = decFreq Then lviCurItem.Selected = True
            decFreq = decFreq + decAMInc
        Loop While decFreq <= decAMMax
        lvwAM.EndUpdate()
    End Sub

    ''' <summary>
    ''' Copies an AM table entry's name and four categories into columns 2 to 6 of the row for
    ''' decFreq.
    ''' </summary>
    Private Sub AMUpdate(ByVal decFreq As Decimal)
        Dim intIndex As Integer
        ' Row position: with min 531 and step 9, frequency 549 gives (549 - 531) / 9 = 2. It only
        ' lands on a row when the frequency lies on the list's step grid.
        intIndex = (decFreq - decAMMin) / decAMInc
        Dim intTableIndex As Integer
        ' Table slot: 549 - 522 = 27, independent of the list's step.
        intTableIndex = decFreq - 522

        lvwAM.Items.Item(intIndex).SubItems(2).Text = Globals.g_objConfigData.FreqTables.AMFreqTable(intTableIndex).strDesc
        ' A category value of 0 marks an empty slot and shows as a blank cell. The same rule holds
        ' for all four columns.
        If Globals.g_objConfigData.FreqTables.AMFreqTable(intTableIndex).bytCategory(0) <> 0 Then
            lvwAM.Items.Item(intIndex).SubItems(3).Text = Globals.g_objConfigData.strCategory(Globals.g_objConfigData.FreqTables.AMFreqTable(intTableIndex).bytCategory(0))
        Else
            lvwAM.Items.Item(intIndex).SubItems(3).Text = ""
        End If

        If Globals.g_objConfigData.FreqTables.AMFreqTable(intTableIndex).bytCategory(1) <> 0 Then
            lvwAM.Items.Item(intIndex).SubItems(4).Text = Globals.g_objConfigData.strCategory(Globals.g_objConfigData.FreqTables.AMFreqTable(intTableIndex).bytCategory(1))
        Else
            lvwAM.Items.Item(intIndex).SubItems(4).Text = ""
        End If

        If Globals.g_objConfigData.FreqTables.AMFreqTable(intTableIndex).bytCategory(2) <> 0 Then
            lvwAM.Items.Item(intIndex).SubItems(5).Text = Globals.g_objConfigData.strCategory(Globals.g_objConfigData.FreqTables.AMFreqTable(intTableIndex).bytCategory(2))
        Else
            lvwAM.Items.Item(intIndex).SubItems(5).Text = ""
        End If

        If Globals.g_objConfigData.FreqTables.AMFreqTable(intTableIndex).bytCategory(3) <> 0 Then
            lvwAM.Items.Item(intIndex).SubItems(6).Text = Globals.g_objConfigData.strCategory(Globals.g_objConfigData.FreqTables.AMFreqTable(intTableIndex).bytCategory(3))
        Else
            lvwAM.Items.Item(intIndex).SubItems(6).Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected AM entry into the name box and the four category boxes, then enables the
    ''' panel unless the data is read-only.
    ''' </summary>
    Private Sub AMInfo(Optional ByVal boolUpdateName As Boolean = True)
        If IsNothing(lvwAM.SelectedItems) OrElse lvwAM.SelectedItems.Count = 0 Then
            grpAMInfo.Enabled = False
            Return
        End If

        ' Reentry guard. While it is set, the category handlers also return early, so the rebuild
        ' below does not change the table.
        If boolAMInUpdate Then Return
        boolAMInUpdate = True

        Dim decFreq As Decimal
        decFreq = lvwAM.SelectedItems.Item(0).Tag

        Dim intIndex As Integer
        intIndex = decFreq - 522

        ' Callers can keep the name box as it is by passing False.
        If boolUpdateName Then txtAMInfoName.Text = Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).strDesc

        ' Clearing the items also drops each box's selection, so a slot whose category is not
        ' listed below is left with nothing selected.
        cbxAMInfoCat1.Items.Clear()
        cbxAMInfoCat2.Items.Clear()
        cbxAMInfoCat3.Items.Clear()
        cbxAMInfoCat4.Items.Clear()

        Dim i As Byte
        ' The Byte counter ends at 254, so index 255 is never offered.
        For i = 0 To 254
            ' A category is listed only if it has a name and its display bit is set. All four
            ' boxes get the same list in the same order, so one item index fits every box.
            If Globals.g_objConfigData.strCategory(i) <> "" And (Globals.g_objConfigData.bytCategoryStatus(i) And clsConfigData.CategoryStatus.maskDisplay) <> 0 Then
                Dim intItemIndex As Integer
                intItemIndex = cbxAMInfoCat1.Items.Add(Globals.g_objConfigData.strCategory(i))
                intItemIndex = cbxAMInfoCat2.Items.Add(Globals.g_objConfigData.strCategory(i))
                intItemIndex = cbxAMInfoCat3.Items.Add(Globals.g_objConfigData.strCategory(i))
                intItemIndex = cbxAMInfoCat4.Items.Add(Globals.g_objConfigData.strCategory(i))
                If i = Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).bytCategory(0) Then cbxAMInfoCat1.SelectedIndex = intItemIndex
                If i = Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).bytCategory(1) Then cbxAMInfoCat2.SelectedIndex = intItemIndex
                If i = Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).bytCategory(2) Then cbxAMInfoCat3.SelectedIndex = intItemIndex
                If i = Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).bytCategory(3) Then cbxAMInfoCat4.SelectedIndex = intItemIndex
            End If
        Next
        grpAMInfo.Enabled = Not Globals.g_objConfigData.IsReadOnly

        boolAMInUpdate = False
    End Sub

    ''' <summary>
    ''' With no selection the panel is disabled here; otherwise AMInfo loads it.
    ''' </summary>
    Private Sub lvwAM_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwAM.SelectedIndexChanged
        If IsNothing(lvwAM.SelectedItems) OrElse lvwAM.SelectedItems.Count = 0 Then
            grpAMInfo.Enabled = False
            Exit Sub
        End If

        AMInfo()
    End Sub

    'once again, this rapidly calls the event when text changed.  Don't question it, it's been tested.
    Private Sub txtAMInfoName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAMInfoName.TextChanged
        ' Unlike the category handlers, this one has no boolAMInUpdate check, so it also runs when
        ' AMInfo sets the name text.
        If IsNothing(lvwAM.SelectedItems) Then Return
        If lvwAM.SelectedItems.Count = 0 Then Return

        Dim decFreq As Decimal
        decFreq = lvwAM.SelectedItems.Item(0).Tag

        Dim intIndex As Integer
        ' Example: 531 - 522 gives slot 9.
        intIndex = decFreq - 522
        Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).strDesc = txtAMInfoName.Text

        AMUpdate(decFreq)
        SetModified()
    End Sub

    ''' <summary>
    ''' Replaces the selected AM entry's first category with the one chosen, then refreshes the row
    ''' and the panel.
    ''' </summary>
    Private Sub cbxAMInfoCat1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxAMInfoCat1.SelectedIndexChanged
        If boolAMInUpdate Then Exit Sub
        If IsNothing(lvwAM.SelectedItems) Then Return
        If lvwAM.SelectedItems.Count = 0 Then Return

        Dim bytCategory As clsConfigData.clsFreqTables.clsFreqTableEntry.Categories

        bytCategory = Globals.g_objConfigData.FindCategory(cbxAMInfoCat1.Text)

        Dim decFreq As Decimal
        decFreq = lvwAM.SelectedItems.Item(0).Tag

        Dim intIndex As Integer
        intIndex = decFreq - 522
        ' The old first category is removed before the new one is added.
        Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).CategoryRemove(Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).bytCategory(0))
        Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).CategoryAdd(bytCategory)
        Globals.g_objConfigData.CategoryStatusUpdate()

        AMUpdate(decFreq)
        ' AMInfo rebuilds the four boxes from the updated entry.
        AMInfo()
        SetModified()
    End Sub

    ''' <summary>
    ''' Same steps as the first AM category box, replacing slot 1.
    ''' </summary>
    Private Sub cbxAMInfoCat2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxAMInfoCat2.SelectedIndexChanged
        If boolAMInUpdate Then Exit Sub
        If IsNothing(lvwAM.SelectedItems) Then Return
        If lvwAM.SelectedItems.Count = 0 Then Return

        Dim bytCategory As clsConfigData.clsFreqTables.clsFreqTableEntry.Categories
        bytCategory = Globals.g_objConfigData.FindCategory(cbxAMInfoCat2.Text)

        Dim decFreq As Decimal
        decFreq = lvwAM.SelectedItems.Item(0).Tag

        Dim intIndex As Integer
        intIndex = decFreq - 522
        Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).CategoryRemove(Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).bytCategory(1))
        Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).CategoryAdd(bytCategory)
        Globals.g_objConfigData.CategoryStatusUpdate()

        AMUpdate(decFreq)
        AMInfo()
        SetModified()
    End Sub

    ''' <summary>
    ''' Same steps as the first AM category box, replacing slot 2.
    ''' </summary>
    Private Sub cbxAMInfoCat3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxAMInfoCat3.SelectedIndexChanged
        If boolAMInUpdate Then Exit Sub
        If IsNothing(lvwAM.SelectedItems) Then Return
        If lvwAM.SelectedItems.Count = 0 Then Return

        Dim bytCategory As clsConfigData.clsFreqTables.clsFreqTableEntry.Categories
        bytCategory = Globals.g_objConfigData.FindCategory(cbxAMInfoCat3.Text)

        Dim decFreq As Decimal
        decFreq = lvwAM.SelectedItems.Item(0).Tag

        Dim intIndex As Integer
        intIndex = decFreq - 522
        Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).CategoryRemove(Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).bytCategory(2))
        Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).CategoryAdd(bytCategory)
        Globals.g_objConfigData.CategoryStatusUpdate()

        AMUpdate(decFreq)
        AMInfo()
        SetModified()
    End Sub

    ''' <summary>
    ''' Same steps as the first AM category box, replacing slot 3.
    ''' </summary>
    Private Sub cbxAMInfoCat4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxAMInfoCat4.SelectedIndexChanged
        If boolAMInUpdate Then Exit Sub
        If IsNothing(lvwAM.SelectedItems) Then Return
        If lvwAM.SelectedItems.Count = 0 Then Return

        Dim bytCategory As clsConfigData.clsFreqTables.clsFreqTableEntry.Categories
        bytCategory = Globals.g_objConfigData.FindCategory(cbxAMInfoCat4.Text)

        Dim decFreq As Decimal
        decFreq = lvwAM.SelectedItems.Item(0).Tag

        Dim intIndex As Integer
        intIndex = decFreq - 522
        Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).CategoryRemove(Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).bytCategory(3))
        Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex).CategoryAdd(bytCategory)
        Globals.g_objConfigData.CategoryStatusUpdate()

        AMUpdate(decFreq)
        AMInfo()
        SetModified()
    End Sub

    ''' <summary>
    ''' Resets the selected AM entry to a new default entry object.
    ''' </summary>
    Private Sub btnAMInfoClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAMInfoClear.Click
        If boolAMInUpdate Then Exit Sub
        If IsNothing(lvwAM.SelectedItems) Then Return
        If lvwAM.SelectedItems.Count = 0 Then Return

        ' Held so any category handler fired while the entry is replaced does nothing.
        boolAMInUpdate = True

        Dim decFreq As Decimal
        decFreq = lvwAM.SelectedItems.Item(0).Tag

        Dim intIndex As Integer
        intIndex = decFreq - 522

        Globals.g_objConfigData.FreqTables.AMFreqTable(intIndex) = New clsConfigData.clsFreqTables.clsFreqTableEntry()
        Globals.g_objConfigData.CategoryStatusUpdate()

        ' Cleared before AMInfo, which would otherwise return at its own guard without reloading
        ' the panel.
        boolAMInUpdate = False

        AMUpdate(decFreq)
        AMInfo()
        SetModified()
    End Sub

    Private Sub lnkAMInfoRadioLocator_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAMInfoRadioLocator.LinkClicked
        ' Marks the link visited and opens its address with the system's default handler.
        lnkAMInfoRadioLocator.LinkVisited = True
        System.Diagnostics.Process.Start("http://www.radio-locator.com/")
    End Sub
#End Region

#Region " Form Code - XM Presets "
    ''' <summary>
    ''' Fills the XM preset name combo from g_listXMChannels, each entry shown as channel number and
    ''' name.
    ''' </summary>
    Private Sub XMPresetInfoNameFill()
        cboXMPresetInfoName.Items.Clear()
        ' The blank item at index 0 stands for no channel, so the channel at list position n sits
        ' at combo index n + 1. XMPresetInfoUpdate relies on that offset.
        cboXMPresetInfoName.Items.Add("")
        Dim XMChannel As clsXMChannel
        For Each XMChannel In g_listXMChannels
            cboXMPresetInfoName.Items.Add("XM" & XMChannel.bytChannelNumber & ": " & XMChannel.strName)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the XM preset list with cg_intPresetsPerBank rows for each bank that has a name,
    ''' and selects the row for iSelBank and iSelPreset.
    ''' </summary>
    Private Sub XMPresetFill(Optional ByVal iSelBank As Integer = 0, Optional ByVal iSelPreset As Integer = 0)
        ' The channel list is refreshed before the name combo is built from it, so combo positions
        ' match list positions.
        FillXMChannelList()
        XMPresetInfoNameFill()
        grpXMPresetInfo.Enabled = Not g_objConfigData.IsReadOnly
        btnXMPresetBankAdd.Enabled = Not g_objConfigData.IsReadOnly
        btnXMPresetBankErase.Enabled = Not g_objConfigData.IsReadOnly
        btnXMPresetBankRename.Enabled = Not g_objConfigData.IsReadOnly
        btnXMPresetReset.Enabled = Not g_objConfigData.IsReadOnly

        lvwXMPresets.BeginUpdate()
        lvwXMPresets.Items.Clear()

        Dim iBank As Integer
        For iBank = 0 To cg_intPresetBanks - 1
            ' Banks with an empty name get no rows.
            If g_objConfigData.strPresetBankXM(iBank) <> "" Then
                Dim iPreset As Integer
                For iPreset = 0 To cg_intPresetsPerBank - 1
                    Dim lvi As ListViewItem
                    lvi = lvwXMPresets.Items.Add("")
                    ' Tag packs the slot number above the low 8 bits. If cg_intPresetsPerBank were
                    ' 10, bank 2 preset 3 would give slot 23 and Tag 23 * 256 = 5888.
                    ' XMPresetItemUpdate later adds the SID into the low 8 bits.
                    lvi.Tag = ((iBank * cg_intPresetsPerBank) + iPreset) * 256
                    lvi.SubItems.Add("")
                    lvi.SubItems.Add("")
                    lvi.SubItems.Add("")
                    lvi.SubItems.Add("")
                    lvi.SubItems.Add("")
                    lvi.SubItems.Add("")
                    lvi.SubItems.Add("")
                    XMPresetItemUpdate(iBank, iPreset)
                    ' With the defaults, the first preset of bank 0 is selected.
                    If iBank = iSelBank And iPreset = iSelPreset Then lvi.Selected = True
                Next iPreset
            End If
        Next iBank
        lvwXMPresets.EndUpdate()
    End Sub

    'Updates a specific XM Preset item (row)
    Private Sub XMPresetItemUpdate(ByVal iBank As Integer, ByVal iPreset As Integer)
        ' Finds the row for the given bank and preset and writes the bank name, preset number,
        ' channel, mono flag and volume into it.
        Dim iTag As Integer
        iTag = ((iBank * cg_intPresetsPerBank) + iPreset) * 256

        Dim lvi As ListViewItem
        For Each lvi In lvwXMPresets.Items
            ' Dividing both sides by 256 drops the SID byte, so the row is matched on its slot
            ' alone.
            If CInt(lvi.Tag) \ 256 = iTag \ 256 Then
                lvi.SubItems(0).Text = g_objConfigData.strPresetBankXM(iBank)
                ' Shown number: preset 0 shows "1", preset 8 shows "9", preset 9 shows "0".
                lvi.SubItems(1).Text = CStr((iPreset + 1) Mod 10)
                ' An empty preset name marks an undefined preset, whose channel, mono and volume
                ' cells are blanked.
                If g_objConfigData.PresetXM(iBank, iPreset).strName <> "" Then
                    Dim XMChannel As clsXMChannel
                    For Each XMChannel In g_listXMChannels
                        ' If no SID matches, the loop variable is left on the last channel, or
                        ' Nothing for an empty list, so the match is checked again below, Nothing first.
                        If XMChannel.bytSid = g_objConfigData.PresetXM(iBank, iPreset).bytSID Then Exit For
                    Next
                    If IsSomething(XMChannel) AndAlso XMChannel.bytSid = g_objConfigData.PresetXM(iBank, iPreset).bytSID Then
                        lvi.SubItems(2).Text = XMChannel.strName
                        lvi.SubItems(3).Text = XMChannel.bytChannelNumber
                    End If
                    If g_objConfigData.PresetXM(iBank, iPreset).boolMono Then
                        lvi.SubItems(4).Text = "Yes"
                    Else
                        lvi.SubItems(4).Text = "No"
                    End If
                    ' Format: 3 shows "+3 dB", -5 shows "-5 dB", 0 shows "0 dB".
                    lvi.SubItems(5).Text = g_objConfigData.PresetXM(iBank, iPreset).intVolume.ToString("+#0 dB;-#0 dB;0 dB")
                    ' The SID goes into the low bits. Tag \ 256 still gives the slot as long as
                    ' the SID stays below 256.
                    lvi.Tag = iTag + g_objConfigData.PresetXM(iBank, iPreset).bytSID
                Else
                    lvi.SubItems(2).Text = ""
                    lvi.SubItems(3).Text = ""
                    lvi.SubItems(4).Text = ""
                    lvi.SubItems(5).Text = ""
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads the selected preset into the name combo, mono box and level controls. It reads
    ''' m_boolXMPresetDefined, so that flag must be set before the call.
    ''' </summary>
    Private Sub XMPresetInfoUpdate(Optional ByVal boolSkipName As Boolean = False)
        ' Static keeps the flag between calls, so a nested call made while controls are being set
        ' returns at once.
        Static boolUpdateInProgress As Boolean = False
        If boolUpdateInProgress Then Exit Sub

        ' With no selection the panel is disabled and the preset counts as undefined.
        If IsNothing(lvwXMPresets.SelectedItems) OrElse lvwXMPresets.SelectedItems.Count = 0 Then
            grpXMPresetInfo.Enabled = False
            m_boolXMPresetDefined = False
            Exit Sub
        End If

        boolUpdateInProgress = True
        ' The control events raised below are not user edits: SetModified and the name handler
        ' leave them alone.
        m_intInUpdate += 1

        'get current index into preset table
        Dim iPreset As Integer = (CInt(lvwXMPresets.SelectedItems.Item(0).Tag) \ 256) Mod cg_intPresetsPerBank
        ' Tag \ 256 drops the SID and leaves the slot. Mod gives the preset above and \ gives the
        ' bank. With 10 per bank, Tag 5928 gives slot 23, preset 3 and bank 2.
        Dim iBank As Integer = (CInt(lvwXMPresets.SelectedItems.Item(0).Tag) \ 256) \ cg_intPresetsPerBank

        ' These controls are enabled only for a defined preset.
        lblXMPresetInfoName.Enabled = m_boolXMPresetDefined
        chkXMPresetInfoMono.Enabled = m_boolXMPresetDefined
        grpXMPresetInfoAdvanced.Enabled = m_boolXMPresetDefined

        ' With boolSkipName set, the name combo keeps its current selection.
        If Not boolSkipName Then
            If m_boolXMPresetDefined Then
                Dim XMChannel As clsXMChannel
                Dim boolFound As Boolean = False
                For Each XMChannel In g_listXMChannels
                    If XMChannel.bytSid = g_objConfigData.PresetXM(iBank, iPreset).bytSID Then
                        ' The + 1 skips the blank first item.
                        cboXMPresetInfoName.SelectedIndex = g_listXMChannels.IndexOf(XMChannel) + 1
                        boolFound = True
                        Exit For
                    End If
                Next
                ' A SID that matches no channel shows the blank item.
                If Not boolFound Then cboXMPresetInfoName.SelectedIndex = 0
            Else
                cboXMPresetInfoName.SelectedIndex = 0
            End If
        End If

        chkXMPresetInfoMono.Checked = g_objConfigData.PresetXM(iBank, iPreset).boolMono
        ' The text box shows the track bar's value in the same dB format as the list.
        tbcXMPresetInfoLevel.Value = g_objConfigData.PresetXM(iBank, iPreset).intVolume
        txtXMPresetInfoLevel.Text = tbcXMPresetInfoLevel.Value.ToString("+#0 dB;-#0 dB;0 dB")

        grpXMPresetInfo.Enabled = Not g_objConfigData.IsReadOnly

        ' The counter is lowered only after every control above has been set, so the events they
        ' raised were still seen as internal.
        m_intInUpdate -= 1
        boolUpdateInProgress = False
    End Sub

    ''' <summary>
    ''' Sets the bank buttons for the selected row, works out whether its preset is defined, and
    ''' loads the panel.
    ''' </summary>
    Private Sub lvwXMPresets_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwXMPresets.SelectedIndexChanged
        If IsNothing(lvwXMPresets.SelectedItems) OrElse lvwXMPresets.SelectedItems.Count = 0 Then
            grpXMPresetInfo.Enabled = False
            m_boolXMPresetDefined = False
            btnXMPresetBankErase.Enabled = False
            btnXMPresetBankRename.Enabled = False
            'make sure add button active if anything therein allows adding a new bank
            btnXMPresetBankAdd.Enabled = g_objConfigData.boolCanAddBankXM And Not g_objConfigData.IsReadOnly
        Else
            'get current bank/preset
            Dim iPreset As Integer = (CInt(lvwXMPresets.SelectedItems.Item(0).Tag) \ 256) Mod cg_intPresetsPerBank
            Dim iBank As Integer = (CInt(lvwXMPresets.SelectedItems.Item(0).Tag) \ 256) \ cg_intPresetsPerBank

            ' Bank 0 can never be erased from here; other banks can be unless the data is
            ' read-only.
            btnXMPresetBankErase.Enabled = (iBank <> 0 And Not g_objConfigData.IsReadOnly)
            btnXMPresetBankRename.Enabled = Not g_objConfigData.IsReadOnly

            'enable/disable add button based on various things
            btnXMPresetBankAdd.Enabled = g_objConfigData.boolCanAddBankXM And Not g_objConfigData.IsReadOnly

            ' Set before XMPresetInfoUpdate, which reads it to enable controls and to choose the
            ' name shown.
            m_boolXMPresetDefined = (g_objConfigData.PresetXM(iBank, iPreset).strName <> "")
            XMPresetInfoUpdate()
            ' Focus moves to the name combo so a channel can be picked straight away.
            cboXMPresetInfoName.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Asks for a name and stores it in the first bank whose name is empty, which makes that bank
    ''' appear in the list.
    ''' </summary>
    Private Sub btnXMPresetBankAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXMPresetBankAdd.Click
        'this button can only generate events when allowed to add a bank by definition.
        If Not g_objConfigData.boolCanAddBankXM Then Exit Sub

        Dim fclsPrompt As New fclsPromptString
        fclsPrompt.Text = "New Preset Bank"
        fclsPrompt.lblLabel.Text = "Bank Name:"
        fclsPrompt.txtText.Text = ""
        If fclsPrompt.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' A cancelled dialog or an empty name stores nothing, but the list is still rebuilt,
            ' and the selection returns to the first preset of bank 0.
            If fclsPrompt.txtText.Text <> "" Then
                'Find first available slot.
                Dim i As Integer
                ' The loop stops at the first bank with an empty name, and i is left pointing at
                ' it.
                For i = 0 To cg_intPresetBanks - 1
                    If g_objConfigData.strPresetBankXM(i) = "" Then
                        Exit For
                    End If
                Next
                ' Giving the bank a name is what makes XMPresetFill list its presets.
                g_objConfigData.strPresetBankXM(i) = fclsPrompt.txtText.Text
                SetModified()
            End If
        End If
        ' The whole list is rebuilt.
        XMPresetFill()
    End Sub

#End Region

End Class 'fclsMain
