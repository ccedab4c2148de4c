Imports System.IO

''' <summary>
''' One test a job of the program, each from the program's own start, through its forms
''' and their handlers.
''' </summary>
Public Class JobTests

    ''' <summary>
    ''' Stores the model and a plain view through Job.Start, then checks that the start path shows
    ''' them. The window opens on the Start page, the model reaches both the configuration and the
    ''' model box as its product name, and the Advanced menu item stays unchecked.
    ''' </summary>
    <Fact>
    Public Sub StartShowsTheMainWindowWithTheStoredModel()
        ' Job.Run queues the body on the harness's single STA thread and waits for it. Any
        ' assertion failure thrown inside is rethrown here on the test thread.
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DXG, False)
                    Assert.Same(frmMain.tabStart, frmMain.tclMain.SelectedTab)
                    Assert.Equal(Models.T2DXG, g_objConfigData.Model)
                    Assert.Equal("NV-T2DXG", frmMain.cbxConfigModel.Text)
                    Assert.False(frmMain.mnuViewAdvanced.Checked)
                End Sub)
    End Sub

    ''' <summary>The configuration as its file in Config/ holds it now.</summary>
    Private Shared Function Saved(ByVal strName As String) As clsConfigData
        ' The model given here is only a starting value. Open reads the file on disk again, so
        ' every assert through Saved checks what was written, not what is in memory.
        Dim objData As New clsConfigData(Models.T2DFG, "")
        ' Open must return True. A missing or unreadable file fails the test here instead of
        ' handing back an empty configuration.
        Assert.True(objData.Open(Path.Combine(g_strDirectory, "Config", strName & ".t2gc")))
        Return objData
    End Function

    ''' <summary>Moves a slider as the user does: the value, then its Scroll event.</summary>
    Private Shared Sub Slide(ByVal tbc As TrackBar, ByVal intValue As Integer)
        ' Setting Value alone does not raise Scroll in WinForms. Handlers that listen only to
        ' Scroll would never see the change.
        tbc.Value = intValue
        ' OnScroll is protected, so it is reached by reflection to raise Scroll exactly once with
        ' the value already set.
        GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tbc, {EventArgs.Empty})
    End Sub

    ''' <summary>Answers a fclsPromptString with the given text and every other dialog with Yes/OK.</summary>
    Private Shared Function Answer(ByVal strText As String) As Func(Of Form, DialogResult)
        ' The function is called by Dialogs.Poll for each visible modal form, one form per 50 ms
        ' tick.
        Return Function(f)
                   If TypeOf f Is fclsPromptString Then
                       ' The text is typed into the prompt's box before OK is returned, so the
                       ' handler that opened the prompt reads it once the dialog closes.
                       DirectCast(f, fclsPromptString).txtText.Text = strText
                       Return DialogResult.OK
                   End If
                   ' The check is by type name because the message box class is matched only by
                   ' its name here. Yes lets Yes/No questions proceed; every other form gets OK.
                   Return If(f.GetType().Name = "MessageBoxForm", DialogResult.Yes, DialogResult.OK)
               End Function
    End Function

    <Fact>
    Public Sub LoadOpensOrCreatesAConfiguration()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DFG)
                    ' PerformClick blocks while the modal file dialog runs its own message loop.
                    ' The Dialogs timer still ticks inside that loop, and ChooseFile fills in a
                    ' name that does not exist yet.
                    Using objDialogs As New Dialogs(Function(f) ChooseFile(f, Path.Combine(g_strDirectory, "Config", "Brand New.t2gc")))
                        frmMain.btnStartLoad.PerformClick()
                    End Using
                    ' The new name appears in the caption, so choosing a file that does not exist
                    ' creates the configuration instead of failing.
                    Assert.Equal("NorlaNor Tuner Configurator -- Brand New", frmMain.Text)
                    ' A successful load moves the window to the Config page.
                    Assert.Same(frmMain.tabConfig, frmMain.tclMain.SelectedTab)

                    ' LoadFile takes a bare name; Saved and the other tests show it resolves to
                    ' Config/<name>.t2gc in the job's folder.
                    frmMain.LoadFile("Cincinnati, OH")
                    Assert.Equal("NorlaNor Tuner Configurator -- Cincinnati, OH", frmMain.Text)
                    ' The model shown comes from the file itself, since Saved reads the same file
                    ' independently.
                    Assert.Equal(Saved("Cincinnati, OH").Model, g_objConfigData.Model)
                    Assert.True(frmMain.cbxConfigModel.Enabled)

                    Dim strLocked = Path.Combine(g_strDirectory, "Config", "Locked.t2gc")
                    File.Copy(Path.Combine(g_strDirectory, "Config", "Cincinnati, OH.t2gc"), strLocked)
                    ' A copy of a known file is marked read-only, so only the attribute differs
                    ' from the Cincinnati load.
                    File.SetAttributes(strLocked, FileAttributes.ReadOnly)
                    frmMain.LoadFile("Locked")
                    ' A read-only file is still loaded, but it is flagged in the caption, and the
                    ' editing controls checked next are disabled.
                    Assert.Equal("NorlaNor Tuner Configurator -- Locked (Read-Only)", frmMain.Text)
                    Assert.False(frmMain.cbxConfigModel.Enabled)
                    Assert.False(frmMain.btnConfigReset.Enabled)
                End Sub)
    End Sub

    <Fact>
    Public Sub EditsAreSavedAtOnceAndSaveAsWritesANewFile()
        Job.Run(Sub()
                    ' No Advanced argument is given, so Job.Start's default of True applies.
                    Dim frmMain = Job.Start(Models.T2DFG)
                    frmMain.LoadFile("Edits")
                    ' Checking the box writes the file at once; no Save is needed for control
                    ' edits.
                    frmMain.chkConfigAutoOn.Checked = True
                    Assert.True(Saved("Edits").ConfigFM.boolAutoOn)

                    ' Changing the configuration object directly bypasses the form's handlers.
                    ' This field therefore reaches the file only through File > Save.
                    g_objConfigData.ConfigFM.boolAuxEnabled = True
                    frmMain.mnuFileSave.PerformClick()
                    Assert.True(Saved("Edits").ConfigFM.boolAuxEnabled)

                    Dim strCopy = Path.Combine(g_strDirectory, "Config", "Copy.t2gc")
                    ' Save As goes through the same file dialog as Load, answered by ChooseFile
                    ' with a path in Config/.
                    Using objDialogs As New Dialogs(Function(f) ChooseFile(f, strCopy))
                        frmMain.mnuFileSaveAs.PerformClick()
                    End Using
                    ' The copy carries the AutoOn edit made before it was written.
                    Assert.True(Saved("Copy").ConfigFM.boolAutoOn)
                    Assert.Equal("NorlaNor Tuner Configurator -- Copy", frmMain.Text)
                    ' After Save As, the current file is Copy. This edit must land there and leave
                    ' Edits with AutoOn still True.
                    frmMain.chkConfigAutoOn.Checked = False
                    Assert.False(Saved("Copy").ConfigFM.boolAutoOn)
                    Assert.True(Saved("Edits").ConfigFM.boolAutoOn)
                End Sub)
    End Sub

    ''' <summary>Answers Mono's file dialog: types the name and presses its Save or Open button.</summary>
    Private Shared Function ChooseFile(ByVal f As Form, ByVal strFile As String) As DialogResult
        ' The file dialog is searched through all nested controls, since its name box and buttons
        ' sit inside containers.
        Dim ctls = AllControls(f)
        ' The only editable combo box (DropDown style) is taken to be the file name box, and the
        ' full path is typed into it.
        ctls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = strFile
        ' The "&" that marks a mnemonic is removed before matching, so "&Save" and "&Open" are
        ' found. First throws if neither button exists, which fails the test.
        ctls.OfType(Of Button)().First(Function(b) {"Save", "Open"}.Contains(b.Text.Replace("&", ""))).PerformClick()
        ' OK is returned to Poll only after the click; Poll then also sets it as the dialog's
        ' result.
        Return DialogResult.OK
    End Function

    ''' <summary>
    ''' A depth-first walk: each child is listed before its own descendants, and the form itself is
    ''' not included.
    ''' </summary>
    Private Shared Function AllControls(ByVal c As Control) As List(Of Control)
        Dim lst As New List(Of Control)
        For Each child As Control In c.Controls
            lst.Add(child)
            lst.AddRange(AllControls(child))
        Next
        Return lst
    End Function

    <Fact>
    Public Sub ConfigTabEditsLandInTheConfiguration()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DFG, True)
                    frmMain.LoadFile("Tuned")
                    ' Choosing entry 2 for tuner A's source locks the FM band limits. The assert
                    ' on bytSource(0) expects 3 for this entry.
                    frmMain.cbxConfigNorlaNorNetTunerA.SelectedIndex = 2
                    Assert.False(frmMain.nudConfigFMMin.Enabled)
                    ' Region entry 4 unlocks the limits again and is saved as the Custom region.
                    frmMain.cbxConfigRegion.SelectedIndex = 4
                    Assert.True(frmMain.nudConfigFMMin.Enabled)
                    ' FM limits are kept in hundredths of a MHz: 88.1 is stored as 8810. AM is
                    ' kept in kHz as entered, so 1600 stays 1600.
                    frmMain.nudConfigFMMin.Value = 88.1D
                    frmMain.nudConfigAMMax.Value = 1600
                    ' The level reaches the file only through Slide's Scroll event, not through a
                    ' plain Value change.
                    Slide(frmMain.tbcConfigAudioLevel, 3)
                    Dim objSaved = Saved("Tuned")
                    Assert.Equal(3, objSaved.ConfigFM.bytSource(0))
                    Assert.Equal(clsConfigData.clsConfigFM.Regions.Custom, CType(objSaved.ConfigFM.bytRegion, clsConfigData.clsConfigFM.Regions))
                    Assert.Equal(8810, objSaved.ConfigFM.intFMMin)
                    Assert.Equal(1600, objSaved.ConfigFM.intAMMax)
                    Assert.Equal(3, objSaved.ConfigFM.intOutputLevel)

                    ' Reset restores the defaults for the whole page: level 0 (shown as "0 dB"),
                    ' FM minimum 8790 (87.9 MHz), and the first region.
                    frmMain.btnConfigReset.PerformClick()
                    objSaved = Saved("Tuned")
                    Assert.Equal(0, objSaved.ConfigFM.intOutputLevel)
                    Assert.Equal(8790, objSaved.ConfigFM.intFMMin)
                    Assert.Equal(0, frmMain.cbxConfigRegion.SelectedIndex)
                    Assert.Equal("0 dB", frmMain.txtConfigAudioLevel.Text)

                    ' A model change from the Config page is saved at once; entry 2 is T2FXG.
                    frmMain.cbxConfigModel.SelectedIndex = 2
                    Assert.Equal(Models.T2FXG, Saved("Tuned").Model)
                End Sub)
    End Sub

    <Fact>
    Public Sub AmFmWxPresetsAreEditedAndSaved()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DFG, True)
                    frmMain.LoadFile("Presets")
                    frmMain.mnuViewPresetsFM.PerformClick()
                    ' Answer("Road Trip") fills the bank-name prompt. Only one dialog, titled New
                    ' Preset Bank, is expected.
                    Using objDialogs As New Dialogs(Answer("Road Trip"))
                        frmMain.btnPresetBankAdd.PerformClick()
                        Assert.Equal({"New Preset Bank"}, objDialogs.Captions)
                    End Using
                    ' The first added bank takes index 1, and the page then lists 20 rows, ten per
                    ' bank.
                    Assert.Equal("Road Trip", Saved("Presets").strPresetBankFM(1))
                    Assert.Equal(20, frmMain.lvwPresets.Items.Count)

                    ' Row 11 is the second bank's second slot (1 × 10 + 1), matching PresetFM(1,
                    ' 1) read below.
                    frmMain.lvwPresets.Items(11).Selected = True
                    ' Band entry 1 is AM, and the frequency is then taken in kHz, so 700 is saved
                    ' as 700.
                    frmMain.cbxPresetInfoBand.SelectedIndex = 1
                    frmMain.txtPresetInfoName.Text = "WLW"
                    frmMain.nudPresetInfoFrequency.Value = 700
                    Slide(frmMain.tbcPresetInfoLevel, 2)
                    Dim objPreset = Saved("Presets").PresetFM(1, 1)
                    Assert.Equal("WLW", objPreset.strName)
                    Assert.Equal(clsConfigData.clsPresetFM.Bands.AM, objPreset.bytBand)
                    Assert.Equal(700, objPreset.intFreq)
                    Assert.Equal(2, objPreset.intVolume)
                    Assert.Equal("700", frmMain.lvwPresets.Items(11).SubItems(4).Text)
                    ' Selecting another row and leaving and re-entering the page makes the list
                    ' rebuild from the configuration. The level column must then read "+2 dB".
                    frmMain.lvwPresets.Items(0).Selected = True
                    frmMain.mnuViewStart.PerformClick()
                    frmMain.mnuViewPresetsFM.PerformClick()
                    Assert.Equal("+2 dB", frmMain.lvwPresets.Items(11).SubItems(7).Text)
                    frmMain.lvwPresets.Items(11).Selected = True

                    ' Erase empties the selected preset's name in the file.
                    frmMain.btnPresetInfoErase.PerformClick()
                    Assert.Equal("", Saved("Presets").PresetFM(1, 1).strName)

                    ' Preset reset removes the added bank name and returns the list to one bank of
                    ' 10 rows.
                    frmMain.btnPresetReset.PerformClick()
                    Assert.Equal("", Saved("Presets").strPresetBankFM(1))
                    Assert.Equal(10, frmMain.lvwPresets.Items.Count)
                End Sub)
    End Sub

    <Fact>
    Public Sub SiriusAndDabPresetsTakeStationsFromTheChannelLists()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2SIR, True)
                    ' Sirius list lines are channel, a second number, and a quoted name. The
                    ' station box shows them as "SR<channel>: <name>" after a leading blank entry.
                    File.WriteAllLines(Path.Combine(g_strDirectory, "Config", "ChannelList.sir"), {"184,52,""Hits""", "7,9,""Jazz"""})
                    ' DAB lines hold an ensemble id, a second number, and a quoted name.
                    File.WriteAllLines(Path.Combine(g_strDirectory, "Config", "ChannelList.dab"), {"4097,1,""Radio""", "12,0,""News"""})
                    frmMain.LoadFile("Satellite")
                    ' Model entry 3 is the Sirius model, which a later Startup in the tuner tests
                    ' also reads back as T2SIR.
                    frmMain.cbxConfigModel.SelectedIndex = 3
                    frmMain.mnuViewPresetsFM.PerformClick()
                    Assert.Equal({"", "SR184: Hits", "SR7: Jazz"}, frmMain.cbxPresetInfoStationSirius.Items.Cast(Of String)())

                    frmMain.lvwPresets.Items(0).Selected = True
                    frmMain.txtPresetInfoName.Text = "WVXU"
                    ' An FM preset here is saved in kHz: 91.7 becomes 91700.
                    frmMain.nudPresetInfoFrequency.Value = 91.7D
                    frmMain.lvwPresets.Items(1).Selected = True
                    frmMain.cbxPresetInfoBand.SelectedIndex = 2
                    ' Station entry 2 is Jazz because of the blank first entry.
                    frmMain.cbxPresetInfoStationSirius.SelectedIndex = 2
                    frmMain.chkPresetInfoFavorite.Checked = True
                    Dim objSaved = Saved("Satellite")
                    Assert.Equal("WVXU", objSaved.PresetX(0, 0).strName)
                    Assert.Equal(91700, objSaved.PresetX(0, 0).intFreq)
                    Assert.Equal("Jazz", objSaved.PresetX(0, 1).strName)
                    Assert.Equal(clsConfigData.clsPresetX.Bands.SIRIUS, objSaved.PresetX(0, 1).bytBand)
                    ' The list line "7,9" is saved as 7 + 9 × 65536 = 589831, with the channel in
                    ' the low 16 bits.
                    Assert.Equal(7 + 9 * 65536, objSaved.PresetX(0, 1).intFreq)
                    Assert.True(objSaved.PresetX(0, 1).boolIsFavorite)
                    ' A list without the preset's station: selecting the preset keeps its station.
                    File.WriteAllLines(Path.Combine(g_strDirectory, "Config", "ChannelList.sir"), {"184,52,""Hits"""})
                    frmMain.mnuViewStart.PerformClick()
                    ' Re-entering the page reloads the station box from the shortened list before
                    ' the row is selected again.
                    frmMain.mnuViewPresetsFM.PerformClick()
                    frmMain.lvwPresets.Items(1).Selected = True
                    Assert.Equal("Jazz", g_objConfigData.PresetX(0, 1).strName)

                    frmMain.mnuViewConfig.PerformClick()
                    ' Entry 5 switches the model to T2DAB, which changes the preset page to the
                    ' DAB station box.
                    frmMain.cbxConfigModel.SelectedIndex = 5
                    frmMain.mnuViewPresetsFM.PerformClick()
                    frmMain.lvwPresets.Items(2).Selected = True
                    frmMain.cbxPresetInfoBand.SelectedIndex = 1
                    ' Entry 1 is the first list line, "4097,1,Radio". The asserts expect ensemble
                    ' 4097 and the secondary flag set.
                    frmMain.cbxPresetInfoStationDAB.SelectedIndex = 1
                    objSaved = Saved("Satellite")
                    Assert.Equal(Models.T2DAB, objSaved.Model)
                    Assert.Equal("Radio", objSaved.PresetX(0, 2).strName)
                    Assert.Equal(clsConfigData.clsPresetX.Bands.DAB, objSaved.PresetX(0, 2).bytBand)
                    Assert.Equal(4097, objSaved.PresetX(0, 2).intEnsembleId)
                    Assert.True(objSaved.PresetX(0, 2).boolIsSecondary)
                End Sub)
    End Sub

    <Fact>
    Public Sub CategoriesAreAddedRenamedSwitchedAndDeleted()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DFG, True)
                    frmMain.LoadFile("Categories")
                    frmMain.mnuViewCategories.PerformClick()
                    Using objDialogs As New Dialogs(Answer("Jazz"))
                        ' The first added category takes slot 1 in strCategory and shows as list
                        ' row 0.
                        frmMain.btnCategoryAdd.PerformClick()
                    End Using
                    Assert.Equal("Jazz", Saved("Categories").strCategory(1))
                    frmMain.lvwCategories.Items(0).Selected = True
                    Using objDialogs As New Dialogs(Answer("Smooth Jazz"))
                        frmMain.btnCategoryRename.PerformClick()
                    End Using
                    Assert.Equal("Smooth Jazz", Saved("Categories").strCategory(1))
                    ' On/Off clears the display bit of the category's status and shows "Off" in
                    ' the list.
                    frmMain.btnCategoryOnOff.PerformClick()
                    Assert.Equal("Off", frmMain.lvwCategories.Items(0).SubItems(1).Text)
                    Assert.Equal(0, Saved("Categories").bytCategoryStatus(1) And clsConfigData.CategoryStatus.maskDisplay)

                    ' In use, as a loaded file may have it: deleting asks first.
                    g_objConfigData.FreqTables.FMFreqTable(84).CategoryAdd(CType(1, clsConfigData.clsFreqTables.clsFreqTableEntry.Categories))
                    ' A category set directly on FM table entry 84 is not yet counted as in use.
                    ' CategoryStatusUpdate recomputes the status so Delete sees it.
                    g_objConfigData.CategoryStatusUpdate()
                    ' Answering No must leave the category's name in memory. The dialog's caption
                    ' is recorded to prove that exactly one question was asked.
                    Using objDialogs As New Dialogs(Function(f) DialogResult.No)
                        frmMain.btnCategoryDelete.PerformClick()
                        Assert.Equal({"Category Delete"}, objDialogs.Captions)
                    End Using
                    Assert.Equal("Smooth Jazz", g_objConfigData.strCategory(1))
                    Using objDialogs As New Dialogs(Function(f) DialogResult.Yes)
                        ' Yes deletes the name and also removes the category from table entry 84,
                        ' so nothing refers to the freed slot.
                        frmMain.btnCategoryDelete.PerformClick()
                    End Using
                    Assert.Equal("", Saved("Categories").strCategory(1))
                    Assert.Equal(0, Saved("Categories").FreqTables.FMFreqTable(84).bytCategory(0))
                    Assert.Equal(0, frmMain.lvwCategories.Items.Count)
                End Sub)
    End Sub

    <Fact>
    Public Sub FmAndAmFrequenciesAreNamedCategorisedAndCleared()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DFG, True)
                    frmMain.LoadFile("Frequencies")
                    For Each strCat As String In {"News", "Talk"}
                        Using objDialogs As New Dialogs(Answer(strCat))
                            ' Each pass adds one category, News at 1 and Talk at 2; the prompt is
                            ' answered by Answer(strCat).
                            frmMain.mnuViewCategories.PerformClick()
                            frmMain.btnCategoryAdd.PerformClick()
                        End Using
                    Next
                    frmMain.mnuViewFMFreqs.PerformClick()
                    ' 87.9 by 0.2: row 19 is 91.7 MHz, table slot (9170 - 8750) \ 5 = 84.
                    frmMain.lvwFM.Items(19).Selected = True
                    frmMain.txtFMInfoName.Text = "WVXU"
                    ' Box entries are categories from 1 upward: entry 0 saves 1 (News) and entry 1
                    ' saves 2 (Talk). The unused slots stay 0.
                    frmMain.cbxFMInfoCat1.SelectedIndex = 0
                    frmMain.cbxFMInfoCat2.SelectedIndex = 1
                    Dim objEntry = Saved("Frequencies").FreqTables.FMFreqTable(84)
                    Assert.Equal("WVXU", objEntry.strDesc)
                    Assert.Equal({1, 2, 0, 0}, objEntry.bytCategory.Select(Function(b) CInt(b)))
                    Assert.Equal("Talk", frmMain.lvwFM.Items(19).SubItems(4).Text)
                    ' Clear empties both the name and the categories of table entry 84.
                    frmMain.btnFMInfoClear.PerformClick()
                    Assert.Equal("", Saved("Frequencies").FreqTables.FMFreqTable(84).strDesc)
                    Assert.Equal(0, Saved("Frequencies").FreqTables.FMFreqTable(84).bytCategory(0))

                    frmMain.mnuViewAMFreqs.PerformClick()
                    ' 530 by 10: row 17 is 700 kHz, table slot 700 - 522.
                    frmMain.lvwAM.Items(17).Selected = True
                    frmMain.txtAMInfoName.Text = "WLW"
                    frmMain.cbxAMInfoCat1.SelectedIndex = 1
                    objEntry = Saved("Frequencies").FreqTables.AMFreqTable(178)
                    Assert.Equal("WLW", objEntry.strDesc)
                    Assert.Equal(2, objEntry.bytCategory(0))
                    Assert.Equal("Talk", frmMain.lvwAM.Items(17).SubItems(3).Text)
                    frmMain.btnAMInfoClear.PerformClick()
                    Assert.Equal("", Saved("Frequencies").FreqTables.AMFreqTable(178).strDesc)
                End Sub)
    End Sub

    <Fact>
    Public Sub XmPresetsTakeChannelsByNameAndShowWithoutAList()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DXG)
                    Dim strList = Path.Combine(g_strDirectory, "Config", "ChannelList.xm")
                    ' XM list lines hold the channel and the SID as zero-padded numbers, then a
                    ' quoted name. "020 045" is saved as channel 20 and SID 45.
                    File.WriteAllLines(strList, {"012 034 ""Hits""", "020 045 ""Jazz"""})
                    frmMain.LoadFile("XM")
                    ' Model entry 1 is an XM model, which opens the XM Presets page.
                    frmMain.cbxConfigModel.SelectedIndex = 1
                    frmMain.mnuViewPresetsXM.PerformClick()
                    Using objDialogs As New Dialogs(Answer("Drive"))
                        frmMain.btnXMPresetBankAdd.PerformClick()
                    End Using
                    Assert.Equal("Drive", Saved("XM").strPresetBankXM(1))
                    ' Row 10 is the second XM bank's first slot, read back as PresetXM(1, 0).
                    frmMain.lvwXMPresets.Items(10).Selected = True
                    ' Name entry 2 is Jazz, so there is one entry before the list's first line.
                    frmMain.cboXMPresetInfoName.SelectedIndex = 2
                    frmMain.chkXMPresetInfoMono.Checked = True
                    ' Negative levels go through Slide the same way; −2 is saved as −2.
                    Slide(frmMain.tbcXMPresetInfoLevel, -2)
                    Dim objPreset = Saved("XM").PresetXM(1, 0)
                    Assert.Equal("Jazz", objPreset.strName)
                    Assert.Equal(45, objPreset.bytSID)
                    Assert.True(objPreset.boolMono)
                    Assert.Equal(-2, objPreset.intVolume)
                    Assert.Equal("20", frmMain.lvwXMPresets.Items(10).SubItems(3).Text)
                    ' A list without the preset's channel: selecting the preset keeps its channel.
                    frmMain.lvwXMPresets.Items(0).Selected = True
                    ' This edit is on row 0, leaving preset (1, 0) as Jazz for the check after the
                    ' list is shortened.
                    frmMain.cboXMPresetInfoName.SelectedIndex = 1
                    File.WriteAllLines(strList, {"012 034 ""Hits"""})
                    frmMain.mnuViewStart.PerformClick()
                    frmMain.mnuViewPresetsXM.PerformClick()
                    frmMain.lvwXMPresets.Items(10).Selected = True
                    Assert.Equal("Jazz", g_objConfigData.PresetXM(1, 0).strName)

                    ' A named preset and no channel list: the page still fills.
                    File.Delete(strList)
                    frmMain.mnuViewStart.PerformClick()
                    frmMain.mnuViewPresetsXM.PerformClick()
                    ' With the list file deleted, the page still shows both banks. Each row is
                    ' built from the saved preset alone.
                    Assert.Equal(20, frmMain.lvwXMPresets.Items.Count)
                    Assert.Equal("Yes", frmMain.lvwXMPresets.Items(10).SubItems(4).Text)
                    Assert.Equal("-2 dB", frmMain.lvwXMPresets.Items(10).SubItems(5).Text)
                    ' The row's Tag is asserted as 10 × 256 + 45 = 2605, where 45 is the SID saved
                    ' above.
                    Assert.Equal(10 * 256 + 45, CInt(frmMain.lvwXMPresets.Items(10).Tag))

                    frmMain.lvwXMPresets.Items(10).Selected = True
                    frmMain.btnXMPresetInfoErase.PerformClick()
                    Assert.Equal("", Saved("XM").PresetXM(1, 0).strName)
                    ' XM reset, like the FM one, drops the added bank and returns the list to 10
                    ' rows.
                    frmMain.btnXMPresetReset.PerformClick()
                    Assert.Equal("", Saved("XM").strPresetBankXM(1))
                    Assert.Equal(10, frmMain.lvwXMPresets.Items.Count)
                End Sub)
    End Sub

    <Fact>
    Public Sub PrintDrawsEveryPageForEveryModel()
        ' Each model runs in its own Job.Run, so every pass starts from a fresh folder and a new
        ' main window.
        For Each objModel As Models In ModelSupportedList
            Job.Run(Sub()
                        Dim frmMain = Job.Start(objModel, True)
                        ' A named second bank holding a named preset is set directly in memory, so
                        ' printing has a second bank to print.
                        g_objConfigData.strPresetBankFM(1) = "Second"
                        g_objConfigData.PresetFM(1, 0).strName = "WLW"
                        Dim objType = GetType(fclsMain)
                        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                        ' The private page and bank counters are set to their starting values, as
                        ' a real print would have them. pd_PrintPage then runs from its first
                        ' page.
                        objType.GetField("m_intPrintPage", flags).SetValue(frmMain, 1)
                        objType.GetField("m_intPrintBank", flags).SetValue(frmMain, 0)
                        Dim intPages As Integer = 0
                        ' The bitmap is letter size at 100 units per inch (850 × 1100). The 650 ×
                        ' 900 margin box leaves one inch on each side.
                        Using bmp As New Bitmap(850, 1100)
                            Using g = Graphics.FromImage(bmp)
                                Dim ev As Printing.PrintPageEventArgs
                                ' PrintPage is called until it clears HasMorePages, as the print
                                ' system does. The cap of 20 stops a page count that never ends.
                                Do
                                    ev = New Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), New Printing.PageSettings())
                                    objType.GetMethod("pd_PrintPage", flags).Invoke(frmMain, {Nothing, ev})
                                    intPages += 1
                                Loop While ev.HasMorePages AndAlso intPages < 20
                            End Using
                        End Using
                        ' Each model prints exactly two pages with the second bank filled in.
                        Assert.Equal(2, intPages)
                    End Sub)
        Next
        ' File > Print with no printer here: the failure is shown, not dropped.
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DFG, True)
                    ' The default Dialogs answers OK. The only form expected is the error message,
                    ' proving the print failure is reported rather than swallowed.
                    Using objDialogs As New Dialogs()
                        frmMain.mnuFilePrint.PerformClick()
                        Assert.Equal({"Error printing"}, objDialogs.Captions)
                    End Using
                End Sub)
    End Sub

    <Fact>
    Public Sub AdvancedViewChangesTheTabsPerModelAndIsRemembered()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DFG, True)
                    Assert.Equal("Start,Config,AM/FM/WX Presets,FM Freqs,AM Freqs,Categories,Update System", Job.Tabs(frmMain))
                    ' Turning Advanced off removes FM Freqs, AM Freqs and Categories, and writes
                    ' the new setting to the registry at once.
                    frmMain.mnuViewAdvanced.PerformClick()
                    Assert.Equal("Start,Config,AM/FM/WX Presets,Update System", Job.Tabs(frmMain))
                    Assert.Equal("False", g_keyUser.GetValue("AdvancedView").ToString())

                    ' Next steps from Start to Config.
                    frmMain.btnNext.PerformClick()
                    Assert.Same(frmMain.tabConfig, frmMain.tclMain.SelectedTab)
                    frmMain.cbxConfigModel.SelectedIndex = 1
                    Assert.Equal("Start,Config,XM Presets,Update System", Job.Tabs(frmMain))
                    ' With the Sirius model, the preset page is titled Presets instead of AM/FM/WX
                    ' Presets.
                    frmMain.cbxConfigModel.SelectedIndex = 3
                    Assert.Equal("Start,Config,Presets,Update System", Job.Tabs(frmMain))
                    frmMain.mnuViewUpdateSystem.PerformClick()
                    Assert.Same(frmMain.tabUpdateSystem, frmMain.tclMain.SelectedTab)
                    ' Back from Update System lands on the preset page, the page before it in the
                    ' current order.
                    frmMain.btnBack.PerformClick()
                    Assert.Same(frmMain.tabPresetsFM, frmMain.tclMain.SelectedTab)
                End Sub)
        Job.Run(Sub()
                    ' A second start without Job.Start reads only the registry. It must see the
                    ' view turned off and the model last chosen (entry 3, T2SIR), so both choices
                    ' were stored.
                    Startup.Start(New String() {})
                    Assert.False(g_boolAdvancedView)
                    Assert.Equal(Models.T2SIR, g_objConfigData.Model)
                End Sub)
    End Sub

    <Fact>
    Public Sub APageRemovedWhileItHoldsTheFocusLeavesTheWindowWorking()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DXG)
                    frmMain.mnuViewPresetsXM.PerformClick()
                    ' Focus is placed on a control of the XM page, which the next load removes.
                    Assert.True(frmMain.lvwXMPresets.Focus())
                    frmMain.LoadFile("Plain")
                    ' Loading Plain drops the XM page and restores the FM/AM pages, so the focused
                    ' control has gone.
                    Assert.Equal("Start,Config,AM/FM/WX Presets,Categories,FM Freqs,AM Freqs,Update System", Job.Tabs(frmMain))
                    Assert.Same(frmMain.tabConfig, frmMain.tclMain.SelectedTab)
                    ' Refresh repaints the window; it must not throw with the focus lost.
                    frmMain.Refresh()
                End Sub)
    End Sub

    <Fact>
    Public Sub UpdateInformationOpens()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DFG)
                    Using objDialogs As New Dialogs()
                        ' The Help item opens exactly one modal form, titled Update Information.
                        frmMain.mnuHelpUpdateInformation.PerformClick()
                        Assert.Equal({"Update Information"}, objDialogs.Captions)
                    End Using
                End Sub)
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgram()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DFG)
                    ' Exit disposes the main window; the harness then disposes any forms still
                    ' open.
                    frmMain.mnuFileExit.PerformClick()
                    Assert.True(frmMain.IsDisposed)
                End Sub)
    End Sub

End Class
