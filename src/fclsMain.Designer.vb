#Region " Imports "

Imports System.ComponentModel

#End Region

Partial Public Class fclsMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim listViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"1234567890123456", "1", "1234567890123456", "WX", "107.55", "Yes", "2.2 kHz", "+6 dB"}, -1)
        Dim listViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"", "102.70", "700 WLW123456789", "No"}, -1)
        Dim listViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Rock", "Yes", "No"}, -1)
        Dim listViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"1234567890123456", "1", "1234567890123456", "247", "Yes", "+6 dB"}, -1)
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(fclsMain))
        Me.mnuMain = New System.Windows.Forms.MainMenu()
        Me.mnuFile = New System.Windows.Forms.MenuItem()
        Me.mnuFileOpen = New System.Windows.Forms.MenuItem()
        Me.mnuFileSave = New System.Windows.Forms.MenuItem()
        Me.mnuFileSaveAs = New System.Windows.Forms.MenuItem()
        Me.mnuFilePrintSeparator = New System.Windows.Forms.MenuItem()
        Me.mnuFilePrint = New System.Windows.Forms.MenuItem()
        Me.mnuFileExitSeparator = New System.Windows.Forms.MenuItem()
        Me.mnuFileExit = New System.Windows.Forms.MenuItem()
        Me.mnuView = New System.Windows.Forms.MenuItem()
        Me.mnuViewAdvanced = New System.Windows.Forms.MenuItem()
        Me.mnuViewStartSeparator = New System.Windows.Forms.MenuItem()
        Me.mnuViewStart = New System.Windows.Forms.MenuItem()
        Me.mnuViewConfig = New System.Windows.Forms.MenuItem()
        Me.mnuViewPresetsFM = New System.Windows.Forms.MenuItem()
        Me.mnuViewCategories = New System.Windows.Forms.MenuItem()
        Me.mnuViewFMFreqs = New System.Windows.Forms.MenuItem()
        Me.mnuViewAMFreqs = New System.Windows.Forms.MenuItem()
        Me.mnuViewPresetsXM = New System.Windows.Forms.MenuItem()
        Me.mnuViewUpdateSystem = New System.Windows.Forms.MenuItem()
        Me.mnuViewTestSeparator = New System.Windows.Forms.MenuItem()
        Me.mnuViewTest = New System.Windows.Forms.MenuItem()
        Me.mnuHelp = New System.Windows.Forms.MenuItem()
        Me.mnuHelpUpdateInformation = New System.Windows.Forms.MenuItem()
        Me.mnuHelpAboutSeparator = New System.Windows.Forms.MenuItem()
        Me.mnuHelpAbout = New System.Windows.Forms.MenuItem()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.staStatus = New System.Windows.Forms.StatusBar()
        Me.sbpStatus = New System.Windows.Forms.StatusBarPanel()
        Me.sbpMemory = New System.Windows.Forms.StatusBarPanel()
        Me.tclMain = New System.Windows.Forms.TabControl()
        Me.tabStart = New System.Windows.Forms.TabPage()
        Me.lblStartOr = New System.Windows.Forms.Label()
        Me.btnStartRetrieve = New System.Windows.Forms.Button()
        Me.btnStartLoad = New System.Windows.Forms.Button()
        Me.tabConfig = New System.Windows.Forms.TabPage()
        Me.chkConfigDisableSiriusB = New System.Windows.Forms.CheckBox()
        Me.chkConfigDisableSiriusA = New System.Windows.Forms.CheckBox()
        Me.chkConfigDisableFM = New System.Windows.Forms.CheckBox()
        Me.chkConfigDisableWX = New System.Windows.Forms.CheckBox()
        Me.chkConfigDisableAM = New System.Windows.Forms.CheckBox()
        Me.chkConfigAntennaCheck = New System.Windows.Forms.CheckBox()
        Me.cbxConfigModel = New System.Windows.Forms.ComboBox()
        Me.lblConfigModel = New System.Windows.Forms.Label()
        Me.btnConfigReset = New System.Windows.Forms.Button()
        Me.grpConfigRegion = New System.Windows.Forms.GroupBox()
        Me.nudConfigAMStep = New System.Windows.Forms.NumericUpDown()
        Me.nudConfigAMMax = New System.Windows.Forms.NumericUpDown()
        Me.nudConfigAMMin = New System.Windows.Forms.NumericUpDown()
        Me.lblConfigAMStep = New System.Windows.Forms.Label()
        Me.lblConfigAMMax = New System.Windows.Forms.Label()
        Me.lblConfigAMMin = New System.Windows.Forms.Label()
        Me.nudConfigFMStep = New System.Windows.Forms.NumericUpDown()
        Me.nudConfigFMMax = New System.Windows.Forms.NumericUpDown()
        Me.nudConfigFMMin = New System.Windows.Forms.NumericUpDown()
        Me.lblConfigFMStep = New System.Windows.Forms.Label()
        Me.lblConfigFMMax = New System.Windows.Forms.Label()
        Me.lblConfigFMMin = New System.Windows.Forms.Label()
        Me.cbxConfigPreEmphasis = New System.Windows.Forms.ComboBox()
        Me.lblConfigPreEmphasis = New System.Windows.Forms.Label()
        Me.cbxConfigRegion = New System.Windows.Forms.ComboBox()
        Me.lblConfigRegion = New System.Windows.Forms.Label()
        Me.cbxConfigBrightness = New System.Windows.Forms.ComboBox()
        Me.lblConfigBrightness = New System.Windows.Forms.Label()
        Me.grpConfigAudio = New System.Windows.Forms.GroupBox()
        Me.txtConfigAudioBalance = New System.Windows.Forms.TextBox()
        Me.txtConfigAudioTrebleEQ = New System.Windows.Forms.TextBox()
        Me.txtConfigAudioBassEQ = New System.Windows.Forms.TextBox()
        Me.txtConfigAudioLevel = New System.Windows.Forms.TextBox()
        Me.tbcConfigAudioBalance = New System.Windows.Forms.TrackBar()
        Me.lblConfigAudioBalance = New System.Windows.Forms.Label()
        Me.tbcConfigAudioTrebleEQ = New System.Windows.Forms.TrackBar()
        Me.lblConfigAudioTrebleEQ = New System.Windows.Forms.Label()
        Me.tbcConfigAudioBassEQ = New System.Windows.Forms.TrackBar()
        Me.lblConfigAudioBassEQ = New System.Windows.Forms.Label()
        Me.tbcConfigAudioLevel = New System.Windows.Forms.TrackBar()
        Me.lblConfigAudioLevel = New System.Windows.Forms.Label()
        Me.grpConfigAux = New System.Windows.Forms.GroupBox()
        Me.txtConfigAuxGain = New System.Windows.Forms.TextBox()
        Me.tbcConfigAuxGain = New System.Windows.Forms.TrackBar()
        Me.lblConfigAuxGain = New System.Windows.Forms.Label()
        Me.chkConfigAuxEnable = New System.Windows.Forms.CheckBox()
        Me.grpConfigTuning = New System.Windows.Forms.GroupBox()
        Me.grpConfigTuningLevels = New System.Windows.Forms.GroupBox()
        Me.cbxConfigTuningLevelWX = New System.Windows.Forms.ComboBox()
        Me.lblConfigTuningLevelWX = New System.Windows.Forms.Label()
        Me.cbxConfigTuningLevelAM = New System.Windows.Forms.ComboBox()
        Me.lblConfigTuningLevelAM = New System.Windows.Forms.Label()
        Me.cbxConfigTuningLevelFM = New System.Windows.Forms.ComboBox()
        Me.lblConfigTuningLevelFM = New System.Windows.Forms.Label()
        Me.chkConfigTuningFine = New System.Windows.Forms.CheckBox()
        Me.chkConfigTuningDisableNoiseBlanking = New System.Windows.Forms.CheckBox()
        Me.chkConfigAutoOn = New System.Windows.Forms.CheckBox()
        Me.grpConfigNorlaNorNet = New System.Windows.Forms.GroupBox()
        Me.cbxConfigNorlaNorNetTunerB = New System.Windows.Forms.ComboBox()
        Me.lblConfigNorlaNorNetTunerB = New System.Windows.Forms.Label()
        Me.cbxConfigNorlaNorNetTunerA = New System.Windows.Forms.ComboBox()
        Me.lblConfigNorlaNorNetTunerA = New System.Windows.Forms.Label()
        Me.cbxConfigAntennaX = New System.Windows.Forms.ComboBox()
        Me.tabPresetsFM = New System.Windows.Forms.TabPage()
        Me.btnPresetReset = New System.Windows.Forms.Button()
        Me.btnPresetBankRename = New System.Windows.Forms.Button()
        Me.btnPresetBankErase = New System.Windows.Forms.Button()
        Me.btnPresetBankAdd = New System.Windows.Forms.Button()
        Me.lvwPresets = New System.Windows.Forms.ListView()
        Me.colBank = New System.Windows.Forms.ColumnHeader()
        Me.colNumber = New System.Windows.Forms.ColumnHeader()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colBand = New System.Windows.Forms.ColumnHeader()
        Me.colFrequency = New System.Windows.Forms.ColumnHeader()
        Me.colMono = New System.Windows.Forms.ColumnHeader()
        Me.colHighCut = New System.Windows.Forms.ColumnHeader()
        Me.colLevel = New System.Windows.Forms.ColumnHeader()
        Me.colFavorite = New System.Windows.Forms.ColumnHeader()
        Me.grpPresetInfo = New System.Windows.Forms.GroupBox()
        Me.chkPresetInfoFavorite = New System.Windows.Forms.CheckBox()
        Me.btnPresetInfoRetrieve = New System.Windows.Forms.Button()
        Me.lblPresetInfoStation = New System.Windows.Forms.Label()
        Me.grpPresetInfoAdvanced = New System.Windows.Forms.GroupBox()
        Me.cbxPresetInfoHighCut = New System.Windows.Forms.ComboBox()
        Me.lblPresetInfoHighCut = New System.Windows.Forms.Label()
        Me.txtPresetInfoLevel = New System.Windows.Forms.TextBox()
        Me.tbcPresetInfoLevel = New System.Windows.Forms.TrackBar()
        Me.lblPresetInfoLevel = New System.Windows.Forms.Label()
        Me.lblPresetInfoFrequency = New System.Windows.Forms.Label()
        Me.nudPresetInfoFrequency = New System.Windows.Forms.NumericUpDown()
        Me.cbxPresetInfoBand = New System.Windows.Forms.ComboBox()
        Me.lblPresetInfoBand = New System.Windows.Forms.Label()
        Me.btnPresetInfoErase = New System.Windows.Forms.Button()
        Me.txtPresetInfoName = New System.Windows.Forms.TextBox()
        Me.lblPresetInfoName = New System.Windows.Forms.Label()
        Me.chkPresetInfoMono = New System.Windows.Forms.CheckBox()
        Me.cbxPresetInfoStationSirius = New System.Windows.Forms.ComboBox()
        Me.cbxPresetInfoStationDAB = New System.Windows.Forms.ComboBox()
        Me.tabFMFreqs = New System.Windows.Forms.TabPage()
        Me.lnkFMInfoRadioLocator = New System.Windows.Forms.LinkLabel()
        Me.grpFMInfo = New System.Windows.Forms.GroupBox()
        Me.btnFMInfoClear = New System.Windows.Forms.Button()
        Me.cbxFMInfoCat4 = New System.Windows.Forms.ComboBox()
        Me.cbxFMInfoCat3 = New System.Windows.Forms.ComboBox()
        Me.cbxFMInfoCat2 = New System.Windows.Forms.ComboBox()
        Me.cbxFMInfoCat1 = New System.Windows.Forms.ComboBox()
        Me.lblFMInfoCat4 = New System.Windows.Forms.Label()
        Me.lblFMInfoCat3 = New System.Windows.Forms.Label()
        Me.lblFMInfoCat2 = New System.Windows.Forms.Label()
        Me.lblFMInfoCat1 = New System.Windows.Forms.Label()
        Me.txtFMInfoName = New System.Windows.Forms.TextBox()
        Me.lblFMInfoName = New System.Windows.Forms.Label()
        Me.lvwFM = New System.Windows.Forms.ListView()
        Me.colFMSpacer = New System.Windows.Forms.ColumnHeader()
        Me.colFMFrequency = New System.Windows.Forms.ColumnHeader()
        Me.colFMName = New System.Windows.Forms.ColumnHeader()
        Me.colFMCategory1 = New System.Windows.Forms.ColumnHeader()
        Me.colFMCategory2 = New System.Windows.Forms.ColumnHeader()
        Me.colFMCategory3 = New System.Windows.Forms.ColumnHeader()
        Me.colFMCategory4 = New System.Windows.Forms.ColumnHeader()
        Me.tabAMFreqs = New System.Windows.Forms.TabPage()
        Me.lnkAMInfoRadioLocator = New System.Windows.Forms.LinkLabel()
        Me.grpAMInfo = New System.Windows.Forms.GroupBox()
        Me.btnAMInfoClear = New System.Windows.Forms.Button()
        Me.cbxAMInfoCat4 = New System.Windows.Forms.ComboBox()
        Me.cbxAMInfoCat3 = New System.Windows.Forms.ComboBox()
        Me.cbxAMInfoCat2 = New System.Windows.Forms.ComboBox()
        Me.cbxAMInfoCat1 = New System.Windows.Forms.ComboBox()
        Me.lblAMInfoCat4 = New System.Windows.Forms.Label()
        Me.lblAMInfoCat3 = New System.Windows.Forms.Label()
        Me.lblAMInfoCat2 = New System.Windows.Forms.Label()
        Me.lblAMInfoCat1 = New System.Windows.Forms.Label()
        Me.txtAMInfoName = New System.Windows.Forms.TextBox()
        Me.lblAMInfoName = New System.Windows.Forms.Label()
        Me.lvwAM = New System.Windows.Forms.ListView()
        Me.colAMSpacer = New System.Windows.Forms.ColumnHeader()
        Me.colAMFrequency = New System.Windows.Forms.ColumnHeader()
        Me.colAMName = New System.Windows.Forms.ColumnHeader()
        Me.colAMCategory1 = New System.Windows.Forms.ColumnHeader()
        Me.colAMCategory2 = New System.Windows.Forms.ColumnHeader()
        Me.colAMCategory3 = New System.Windows.Forms.ColumnHeader()
        Me.colAMCategory4 = New System.Windows.Forms.ColumnHeader()
        Me.tabCategories = New System.Windows.Forms.TabPage()
        Me.btnCategoryOnOff = New System.Windows.Forms.Button()
        Me.btnCategoryRename = New System.Windows.Forms.Button()
        Me.btnCategoryDelete = New System.Windows.Forms.Button()
        Me.btnCategoryAdd = New System.Windows.Forms.Button()
        Me.lvwCategories = New System.Windows.Forms.ListView()
        Me.colCategoryName = New System.Windows.Forms.ColumnHeader()
        Me.colCategoryStatus = New System.Windows.Forms.ColumnHeader()
        Me.colCategoryUsed = New System.Windows.Forms.ColumnHeader()
        Me.tabPresetsXM = New System.Windows.Forms.TabPage()
        Me.btnXMPresetReset = New System.Windows.Forms.Button()
        Me.btnXMPresetBankRename = New System.Windows.Forms.Button()
        Me.btnXMPresetBankErase = New System.Windows.Forms.Button()
        Me.btnXMPresetBankAdd = New System.Windows.Forms.Button()
        Me.grpXMPresetInfo = New System.Windows.Forms.GroupBox()
        Me.cboXMPresetInfoName = New System.Windows.Forms.ComboBox()
        Me.grpXMPresetInfoAdvanced = New System.Windows.Forms.GroupBox()
        Me.txtXMPresetInfoLevel = New System.Windows.Forms.TextBox()
        Me.tbcXMPresetInfoLevel = New System.Windows.Forms.TrackBar()
        Me.lblXMPresetInfoLevel = New System.Windows.Forms.Label()
        Me.btnXMPresetInfoErase = New System.Windows.Forms.Button()
        Me.lblXMPresetInfoName = New System.Windows.Forms.Label()
        Me.chkXMPresetInfoMono = New System.Windows.Forms.CheckBox()
        Me.lvwXMPresets = New System.Windows.Forms.ListView()
        Me.colXMBank = New System.Windows.Forms.ColumnHeader()
        Me.colXMNumber = New System.Windows.Forms.ColumnHeader()
        Me.colXMName = New System.Windows.Forms.ColumnHeader()
        Me.colXMChannel = New System.Windows.Forms.ColumnHeader()
        Me.colXMMono = New System.Windows.Forms.ColumnHeader()
        Me.colXMLevel = New System.Windows.Forms.ColumnHeader()
        Me.btnXMPresetRetrieve = New System.Windows.Forms.Button()
        Me.tabUpdateSystem = New System.Windows.Forms.TabPage()
        Me.btnUpdateSystem = New System.Windows.Forms.Button()
        Me.dlgOpenFileConfig = New System.Windows.Forms.OpenFileDialog()
        Me.dlgSaveFileConfig = New System.Windows.Forms.SaveFileDialog()
        CType(Me.sbpStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpMemory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tclMain.SuspendLayout()
        Me.tabStart.SuspendLayout()
        Me.tabConfig.SuspendLayout()
        Me.grpConfigRegion.SuspendLayout()
        CType(Me.nudConfigAMStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudConfigAMMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudConfigAMMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudConfigFMStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudConfigFMMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudConfigFMMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConfigAudio.SuspendLayout()
        CType(Me.tbcConfigAudioBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbcConfigAudioTrebleEQ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbcConfigAudioBassEQ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbcConfigAudioLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConfigAux.SuspendLayout()
        CType(Me.tbcConfigAuxGain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConfigTuning.SuspendLayout()
        Me.grpConfigTuningLevels.SuspendLayout()
        Me.grpConfigNorlaNorNet.SuspendLayout()
        Me.tabPresetsFM.SuspendLayout()
        Me.grpPresetInfo.SuspendLayout()
        Me.grpPresetInfoAdvanced.SuspendLayout()
        CType(Me.tbcPresetInfoLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPresetInfoFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFMFreqs.SuspendLayout()
        Me.grpFMInfo.SuspendLayout()
        Me.tabAMFreqs.SuspendLayout()
        Me.grpAMInfo.SuspendLayout()
        Me.tabCategories.SuspendLayout()
        Me.tabPresetsXM.SuspendLayout()
        Me.grpXMPresetInfo.SuspendLayout()
        Me.grpXMPresetInfoAdvanced.SuspendLayout()
        CType(Me.tbcXMPresetInfoLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabUpdateSystem.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuView, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileOpen, Me.mnuFileSave, Me.mnuFileSaveAs, Me.mnuFilePrintSeparator, Me.mnuFilePrint, Me.mnuFileExitSeparator, Me.mnuFileExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Index = 0
        Me.mnuFileOpen.Text = "&Open"
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Index = 1
        Me.mnuFileSave.Text = "&Save"
        '
        'mnuFileSaveAs
        '
        Me.mnuFileSaveAs.Index = 2
        Me.mnuFileSaveAs.Text = "Save As..."
        '
        'mnuFilePrintSeparator
        '
        Me.mnuFilePrintSeparator.Index = 3
        Me.mnuFilePrintSeparator.Text = "-"
        '
        'mnuFilePrint
        '
        Me.mnuFilePrint.Index = 4
        Me.mnuFilePrint.Text = "&Print"
        '
        'mnuFileExitSeparator
        '
        Me.mnuFileExitSeparator.Index = 5
        Me.mnuFileExitSeparator.Text = "-"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Index = 6
        Me.mnuFileExit.Text = "E&xit"
        '
        'mnuView
        '
        Me.mnuView.Index = 1
        Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuViewAdvanced, Me.mnuViewStartSeparator, Me.mnuViewStart, Me.mnuViewConfig, Me.mnuViewPresetsFM, Me.mnuViewCategories, Me.mnuViewFMFreqs, Me.mnuViewAMFreqs, Me.mnuViewPresetsXM, Me.mnuViewUpdateSystem, Me.mnuViewTestSeparator, Me.mnuViewTest})
        Me.mnuView.Text = "&View"
        '
        'mnuViewAdvanced
        '
        Me.mnuViewAdvanced.Checked = True
        Me.mnuViewAdvanced.Index = 0
        Me.mnuViewAdvanced.Text = "Ad&vanced"
        '
        'mnuViewStartSeparator
        '
        Me.mnuViewStartSeparator.Index = 1
        Me.mnuViewStartSeparator.Text = "-"
        '
        'mnuViewStart
        '
        Me.mnuViewStart.Index = 2
        Me.mnuViewStart.Text = "&Start"
        '
        'mnuViewConfig
        '
        Me.mnuViewConfig.Index = 3
        Me.mnuViewConfig.Text = "&Config"
        '
        'mnuViewPresetsFM
        '
        Me.mnuViewPresetsFM.Index = 4
        Me.mnuViewPresetsFM.Text = "FM &Presets"
        '
        'mnuViewCategories
        '
        Me.mnuViewCategories.Index = 5
        Me.mnuViewCategories.Text = "Ca&tegories"
        '
        'mnuViewFMFreqs
        '
        Me.mnuViewFMFreqs.Index = 6
        Me.mnuViewFMFreqs.Text = "&FM Freqs"
        '
        'mnuViewAMFreqs
        '
        Me.mnuViewAMFreqs.Index = 7
        Me.mnuViewAMFreqs.Text = "&AM Freqs"
        '
        'mnuViewPresetsXM
        '
        Me.mnuViewPresetsXM.Index = 8
        Me.mnuViewPresetsXM.Text = "&XM Presets"
        '
        'mnuViewUpdateSystem
        '
        Me.mnuViewUpdateSystem.Index = 9
        Me.mnuViewUpdateSystem.Text = "&Update System"
        '
        'mnuViewTestSeparator
        '
        Me.mnuViewTestSeparator.Index = 10
        Me.mnuViewTestSeparator.Text = "-"
        '
        'mnuViewTest
        '
        Me.mnuViewTest.Index = 11
        Me.mnuViewTest.Text = "&Test Window"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 2
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpUpdateInformation, Me.mnuHelpAboutSeparator, Me.mnuHelpAbout})
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpUpdateInformation
        '
        Me.mnuHelpUpdateInformation.Index = 0
        Me.mnuHelpUpdateInformation.Text = "&Update Information"
        '
        'mnuHelpAboutSeparator
        '
        Me.mnuHelpAboutSeparator.Index = 1
        Me.mnuHelpAboutSeparator.Text = "-"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Index = 2
        Me.mnuHelpAbout.Text = "&About"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(660, 412)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.TabIndex = 3
        Me.btnNext.Text = "Next >"
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(580, 412)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.TabIndex = 2
        Me.btnBack.Text = "< Back"
        '
        'staStatus
        '
        Me.staStatus.Location = New System.Drawing.Point(0, 436)
        Me.staStatus.Name = "staStatus"
        Me.staStatus.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpStatus, Me.sbpMemory})
        Me.staStatus.ShowPanels = True
        Me.staStatus.Size = New System.Drawing.Size(740, 23)
        Me.staStatus.TabIndex = 1
        '
        'sbpStatus
        '
        Me.sbpStatus.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.sbpStatus.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.sbpStatus.Width = 714
        '
        'sbpMemory
        '
        Me.sbpMemory.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sbpMemory.Width = 10
        '
        'tclMain
        '
        Me.tclMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tclMain.Controls.Add(Me.tabStart)
        Me.tclMain.Controls.Add(Me.tabConfig)
        Me.tclMain.Controls.Add(Me.tabPresetsFM)
        Me.tclMain.Controls.Add(Me.tabFMFreqs)
        Me.tclMain.Controls.Add(Me.tabAMFreqs)
        Me.tclMain.Controls.Add(Me.tabCategories)
        Me.tclMain.Controls.Add(Me.tabPresetsXM)
        Me.tclMain.Controls.Add(Me.tabUpdateSystem)
        Me.tclMain.Location = New System.Drawing.Point(4, 4)
        Me.tclMain.Name = "tclMain"
        Me.tclMain.SelectedIndex = 0
        Me.tclMain.Size = New System.Drawing.Size(732, 404)
        Me.tclMain.TabIndex = 0
        '
        'tabStart
        '
        Me.tabStart.Controls.Add(Me.lblStartOr)
        Me.tabStart.Controls.Add(Me.btnStartRetrieve)
        Me.tabStart.Controls.Add(Me.btnStartLoad)
        Me.tabStart.Location = New System.Drawing.Point(4, 22)
        Me.tabStart.Name = "tabStart"
        Me.tabStart.Size = New System.Drawing.Size(724, 378)
        Me.tabStart.TabIndex = 6
        Me.tabStart.Text = "Start"
        '
        'lblStartOr
        '
        Me.lblStartOr.Location = New System.Drawing.Point(312, 146)
        Me.lblStartOr.Name = "lblStartOr"
        Me.lblStartOr.TabIndex = 2
        Me.lblStartOr.Text = "or"
        Me.lblStartOr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnStartRetrieve
        '
        Me.btnStartRetrieve.Location = New System.Drawing.Point(300, 169)
        Me.btnStartRetrieve.Name = "btnStartRetrieve"
        Me.btnStartRetrieve.Size = New System.Drawing.Size(124, 56)
        Me.btnStartRetrieve.TabIndex = 1
        Me.btnStartRetrieve.Text = "Retrieve Configuration From Tuner"
        '
        'btnStartLoad
        '
        Me.btnStartLoad.Location = New System.Drawing.Point(300, 90)
        Me.btnStartLoad.Name = "btnStartLoad"
        Me.btnStartLoad.Size = New System.Drawing.Size(124, 56)
        Me.btnStartLoad.TabIndex = 0
        Me.btnStartLoad.Text = "Load Existing or Create New Configuration"
        '
        'tabConfig
        '
        Me.tabConfig.Controls.Add(Me.chkConfigDisableSiriusB)
        Me.tabConfig.Controls.Add(Me.chkConfigDisableSiriusA)
        Me.tabConfig.Controls.Add(Me.chkConfigDisableFM)
        Me.tabConfig.Controls.Add(Me.chkConfigDisableWX)
        Me.tabConfig.Controls.Add(Me.chkConfigDisableAM)
        Me.tabConfig.Controls.Add(Me.chkConfigAntennaCheck)
        Me.tabConfig.Controls.Add(Me.cbxConfigModel)
        Me.tabConfig.Controls.Add(Me.lblConfigModel)
        Me.tabConfig.Controls.Add(Me.btnConfigReset)
        Me.tabConfig.Controls.Add(Me.grpConfigRegion)
        Me.tabConfig.Controls.Add(Me.cbxConfigBrightness)
        Me.tabConfig.Controls.Add(Me.lblConfigBrightness)
        Me.tabConfig.Controls.Add(Me.grpConfigAudio)
        Me.tabConfig.Controls.Add(Me.grpConfigAux)
        Me.tabConfig.Controls.Add(Me.grpConfigTuning)
        Me.tabConfig.Controls.Add(Me.chkConfigAutoOn)
        Me.tabConfig.Controls.Add(Me.grpConfigNorlaNorNet)
        Me.tabConfig.Controls.Add(Me.cbxConfigAntennaX)
        Me.tabConfig.Location = New System.Drawing.Point(4, 22)
        Me.tabConfig.Name = "tabConfig"
        Me.tabConfig.Size = New System.Drawing.Size(724, 378)
        Me.tabConfig.TabIndex = 8
        Me.tabConfig.Text = "Config"
        '
        'chkConfigDisableSiriusB
        '
        Me.chkConfigDisableSiriusB.Location = New System.Drawing.Point(587, 312)
        Me.chkConfigDisableSiriusB.Name = "chkConfigDisableSiriusB"
        Me.chkConfigDisableSiriusB.Size = New System.Drawing.Size(126, 24)
        Me.chkConfigDisableSiriusB.TabIndex = 17
        Me.chkConfigDisableSiriusB.Text = "Disable SIRIUS (B)"
        '
        'chkConfigDisableSiriusA
        '
        Me.chkConfigDisableSiriusA.Location = New System.Drawing.Point(587, 291)
        Me.chkConfigDisableSiriusA.Name = "chkConfigDisableSiriusA"
        Me.chkConfigDisableSiriusA.Size = New System.Drawing.Size(133, 24)
        Me.chkConfigDisableSiriusA.TabIndex = 16
        Me.chkConfigDisableSiriusA.Text = "Disable SIRIUS (A)"
        '
        'chkConfigDisableFM
        '
        Me.chkConfigDisableFM.Location = New System.Drawing.Point(587, 270)
        Me.chkConfigDisableFM.Name = "chkConfigDisableFM"
        Me.chkConfigDisableFM.Size = New System.Drawing.Size(133, 25)
        Me.chkConfigDisableFM.TabIndex = 15
        Me.chkConfigDisableFM.Text = "Disable FM Band"
        '
        'chkConfigDisableWX
        '
        Me.chkConfigDisableWX.Location = New System.Drawing.Point(587, 270)
        Me.chkConfigDisableWX.Name = "chkConfigDisableWX"
        Me.chkConfigDisableWX.Size = New System.Drawing.Size(133, 25)
        Me.chkConfigDisableWX.TabIndex = 13
        Me.chkConfigDisableWX.Text = "Disable Weather Band"
        '
        'chkConfigDisableAM
        '
        Me.chkConfigDisableAM.Location = New System.Drawing.Point(587, 250)
        Me.chkConfigDisableAM.Name = "chkConfigDisableAM"
        Me.chkConfigDisableAM.Size = New System.Drawing.Size(133, 24)
        Me.chkConfigDisableAM.TabIndex = 12
        Me.chkConfigDisableAM.Text = "Disable AM Band"
        '
        'chkConfigAntennaCheck
        '
        Me.chkConfigAntennaCheck.Location = New System.Drawing.Point(587, 215)
        Me.chkConfigAntennaCheck.Name = "chkConfigAntennaCheck"
        Me.chkConfigAntennaCheck.Size = New System.Drawing.Size(100, 24)
        Me.chkConfigAntennaCheck.TabIndex = 11
        Me.chkConfigAntennaCheck.Text = "Antenna Check"
        '
        'cbxConfigModel
        '
        Me.cbxConfigModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxConfigModel.Items.AddRange(New Object() {"NV-T2DFG", "NV-T2DXG", "NV-T2FXG", "NV-T2SIR", "NV-T2FAM", "NV-T2DAB"})
        Me.cbxConfigModel.Location = New System.Drawing.Point(88, 17)
        Me.cbxConfigModel.Name = "cbxConfigModel"
        Me.cbxConfigModel.Size = New System.Drawing.Size(112, 21)
        Me.cbxConfigModel.TabIndex = 10
        '
        'lblConfigModel
        '
        Me.lblConfigModel.Location = New System.Drawing.Point(8, 16)
        Me.lblConfigModel.Name = "lblConfigModel"
        Me.lblConfigModel.Size = New System.Drawing.Size(80, 23)
        Me.lblConfigModel.TabIndex = 9
        Me.lblConfigModel.Text = "Tuner Model:"
        Me.lblConfigModel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnConfigReset
        '
        Me.btnConfigReset.Location = New System.Drawing.Point(592, 344)
        Me.btnConfigReset.Name = "btnConfigReset"
        Me.btnConfigReset.Size = New System.Drawing.Size(120, 23)
        Me.btnConfigReset.TabIndex = 8
        Me.btnConfigReset.Text = "Reset Config"
        '
        'grpConfigRegion
        '
        Me.grpConfigRegion.Controls.Add(Me.nudConfigAMStep)
        Me.grpConfigRegion.Controls.Add(Me.nudConfigAMMax)
        Me.grpConfigRegion.Controls.Add(Me.nudConfigAMMin)
        Me.grpConfigRegion.Controls.Add(Me.lblConfigAMStep)
        Me.grpConfigRegion.Controls.Add(Me.lblConfigAMMax)
        Me.grpConfigRegion.Controls.Add(Me.lblConfigAMMin)
        Me.grpConfigRegion.Controls.Add(Me.nudConfigFMStep)
        Me.grpConfigRegion.Controls.Add(Me.nudConfigFMMax)
        Me.grpConfigRegion.Controls.Add(Me.nudConfigFMMin)
        Me.grpConfigRegion.Controls.Add(Me.lblConfigFMStep)
        Me.grpConfigRegion.Controls.Add(Me.lblConfigFMMax)
        Me.grpConfigRegion.Controls.Add(Me.lblConfigFMMin)
        Me.grpConfigRegion.Controls.Add(Me.cbxConfigPreEmphasis)
        Me.grpConfigRegion.Controls.Add(Me.lblConfigPreEmphasis)
        Me.grpConfigRegion.Controls.Add(Me.cbxConfigRegion)
        Me.grpConfigRegion.Controls.Add(Me.lblConfigRegion)
        Me.grpConfigRegion.Location = New System.Drawing.Point(272, 40)
        Me.grpConfigRegion.Name = "grpConfigRegion"
        Me.grpConfigRegion.Size = New System.Drawing.Size(344, 160)
        Me.grpConfigRegion.TabIndex = 4
        Me.grpConfigRegion.TabStop = False
        Me.grpConfigRegion.Text = "Regional Setup"
        '
        'nudConfigAMStep
        '
        Me.nudConfigAMStep.Location = New System.Drawing.Point(264, 130)
        Me.nudConfigAMStep.Maximum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.nudConfigAMStep.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudConfigAMStep.Name = "nudConfigAMStep"
        Me.nudConfigAMStep.ReadOnly = True
        Me.nudConfigAMStep.Size = New System.Drawing.Size(72, 20)
        Me.nudConfigAMStep.TabIndex = 15
        Me.nudConfigAMStep.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'nudConfigAMMax
        '
        Me.nudConfigAMMax.Location = New System.Drawing.Point(264, 106)
        Me.nudConfigAMMax.Maximum = New Decimal(New Integer() {1720, 0, 0, 0})
        Me.nudConfigAMMax.Minimum = New Decimal(New Integer() {522, 0, 0, 0})
        Me.nudConfigAMMax.Name = "nudConfigAMMax"
        Me.nudConfigAMMax.ReadOnly = True
        Me.nudConfigAMMax.Size = New System.Drawing.Size(72, 20)
        Me.nudConfigAMMax.TabIndex = 13
        Me.nudConfigAMMax.Value = New Decimal(New Integer() {1710, 0, 0, 0})
        '
        'nudConfigAMMin
        '
        Me.nudConfigAMMin.Location = New System.Drawing.Point(264, 82)
        Me.nudConfigAMMin.Maximum = New Decimal(New Integer() {1720, 0, 0, 0})
        Me.nudConfigAMMin.Minimum = New Decimal(New Integer() {522, 0, 0, 0})
        Me.nudConfigAMMin.Name = "nudConfigAMMin"
        Me.nudConfigAMMin.ReadOnly = True
        Me.nudConfigAMMin.Size = New System.Drawing.Size(72, 20)
        Me.nudConfigAMMin.TabIndex = 11
        Me.nudConfigAMMin.Value = New Decimal(New Integer() {530, 0, 0, 0})
        '
        'lblConfigAMStep
        '
        Me.lblConfigAMStep.Location = New System.Drawing.Point(184, 128)
        Me.lblConfigAMStep.Name = "lblConfigAMStep"
        Me.lblConfigAMStep.Size = New System.Drawing.Size(80, 24)
        Me.lblConfigAMStep.TabIndex = 14
        Me.lblConfigAMStep.Text = "AM Step:"
        Me.lblConfigAMStep.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblConfigAMMax
        '
        Me.lblConfigAMMax.Location = New System.Drawing.Point(184, 104)
        Me.lblConfigAMMax.Name = "lblConfigAMMax"
        Me.lblConfigAMMax.Size = New System.Drawing.Size(80, 24)
        Me.lblConfigAMMax.TabIndex = 12
        Me.lblConfigAMMax.Text = "AM Max:"
        Me.lblConfigAMMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblConfigAMMin
        '
        Me.lblConfigAMMin.Location = New System.Drawing.Point(184, 80)
        Me.lblConfigAMMin.Name = "lblConfigAMMin"
        Me.lblConfigAMMin.Size = New System.Drawing.Size(80, 24)
        Me.lblConfigAMMin.TabIndex = 10
        Me.lblConfigAMMin.Text = "AM Min:"
        Me.lblConfigAMMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudConfigFMStep
        '
        Me.nudConfigFMStep.DecimalPlaces = 2
        Me.nudConfigFMStep.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nudConfigFMStep.Location = New System.Drawing.Point(96, 130)
        Me.nudConfigFMStep.Maximum = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.nudConfigFMStep.Minimum = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nudConfigFMStep.Name = "nudConfigFMStep"
        Me.nudConfigFMStep.ReadOnly = True
        Me.nudConfigFMStep.Size = New System.Drawing.Size(72, 20)
        Me.nudConfigFMStep.TabIndex = 9
        Me.nudConfigFMStep.Value = New Decimal(New Integer() {20, 0, 0, 131072})
        '
        'nudConfigFMMax
        '
        Me.nudConfigFMMax.DecimalPlaces = 2
        Me.nudConfigFMMax.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nudConfigFMMax.Location = New System.Drawing.Point(96, 106)
        Me.nudConfigFMMax.Maximum = New Decimal(New Integer() {10800, 0, 0, 131072})
        Me.nudConfigFMMax.Minimum = New Decimal(New Integer() {8750, 0, 0, 131072})
        Me.nudConfigFMMax.Name = "nudConfigFMMax"
        Me.nudConfigFMMax.ReadOnly = True
        Me.nudConfigFMMax.Size = New System.Drawing.Size(72, 20)
        Me.nudConfigFMMax.TabIndex = 7
        Me.nudConfigFMMax.Value = New Decimal(New Integer() {10790, 0, 0, 131072})
        '
        'nudConfigFMMin
        '
        Me.nudConfigFMMin.DecimalPlaces = 2
        Me.nudConfigFMMin.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nudConfigFMMin.Location = New System.Drawing.Point(96, 82)
        Me.nudConfigFMMin.Maximum = New Decimal(New Integer() {10800, 0, 0, 131072})
        Me.nudConfigFMMin.Minimum = New Decimal(New Integer() {8750, 0, 0, 131072})
        Me.nudConfigFMMin.Name = "nudConfigFMMin"
        Me.nudConfigFMMin.ReadOnly = True
        Me.nudConfigFMMin.Size = New System.Drawing.Size(72, 20)
        Me.nudConfigFMMin.TabIndex = 5
        Me.nudConfigFMMin.Value = New Decimal(New Integer() {8790, 0, 0, 131072})
        '
        'lblConfigFMStep
        '
        Me.lblConfigFMStep.Location = New System.Drawing.Point(16, 128)
        Me.lblConfigFMStep.Name = "lblConfigFMStep"
        Me.lblConfigFMStep.Size = New System.Drawing.Size(80, 24)
        Me.lblConfigFMStep.TabIndex = 8
        Me.lblConfigFMStep.Text = "FM Step:"
        Me.lblConfigFMStep.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblConfigFMMax
        '
        Me.lblConfigFMMax.Location = New System.Drawing.Point(16, 104)
        Me.lblConfigFMMax.Name = "lblConfigFMMax"
        Me.lblConfigFMMax.Size = New System.Drawing.Size(80, 24)
        Me.lblConfigFMMax.TabIndex = 6
        Me.lblConfigFMMax.Text = "FM Max:"
        Me.lblConfigFMMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblConfigFMMin
        '
        Me.lblConfigFMMin.Location = New System.Drawing.Point(16, 80)
        Me.lblConfigFMMin.Name = "lblConfigFMMin"
        Me.lblConfigFMMin.Size = New System.Drawing.Size(80, 24)
        Me.lblConfigFMMin.TabIndex = 4
        Me.lblConfigFMMin.Text = "FM Min:"
        Me.lblConfigFMMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxConfigPreEmphasis
        '
        Me.cbxConfigPreEmphasis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxConfigPreEmphasis.Items.AddRange(New Object() {"50 µS", "75 µS"})
        Me.cbxConfigPreEmphasis.Location = New System.Drawing.Point(96, 48)
        Me.cbxConfigPreEmphasis.Name = "cbxConfigPreEmphasis"
        Me.cbxConfigPreEmphasis.Size = New System.Drawing.Size(144, 21)
        Me.cbxConfigPreEmphasis.TabIndex = 3
        '
        'lblConfigPreEmphasis
        '
        Me.lblConfigPreEmphasis.Location = New System.Drawing.Point(8, 48)
        Me.lblConfigPreEmphasis.Name = "lblConfigPreEmphasis"
        Me.lblConfigPreEmphasis.Size = New System.Drawing.Size(88, 23)
        Me.lblConfigPreEmphasis.TabIndex = 2
        Me.lblConfigPreEmphasis.Text = "Pre-Emphasis: "
        Me.lblConfigPreEmphasis.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxConfigRegion
        '
        Me.cbxConfigRegion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxConfigRegion.Items.AddRange(New Object() {"USA & Canada", "Western Europe", "Austrailia", "New Zealand", "Custom"})
        Me.cbxConfigRegion.Location = New System.Drawing.Point(96, 16)
        Me.cbxConfigRegion.Name = "cbxConfigRegion"
        Me.cbxConfigRegion.Size = New System.Drawing.Size(144, 21)
        Me.cbxConfigRegion.TabIndex = 1
        '
        'lblConfigRegion
        '
        Me.lblConfigRegion.Location = New System.Drawing.Point(8, 16)
        Me.lblConfigRegion.Name = "lblConfigRegion"
        Me.lblConfigRegion.Size = New System.Drawing.Size(88, 23)
        Me.lblConfigRegion.TabIndex = 0
        Me.lblConfigRegion.Text = "Region: "
        Me.lblConfigRegion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxConfigBrightness
        '
        Me.cbxConfigBrightness.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxConfigBrightness.Items.AddRange(New Object() {"Level 1 (Min)", "Level 2", "Level 3", "Level 4", "Level 5", "Level 6", "Level 7 (Max)"})
        Me.cbxConfigBrightness.Location = New System.Drawing.Point(360, 16)
        Me.cbxConfigBrightness.Name = "cbxConfigBrightness"
        Me.cbxConfigBrightness.Size = New System.Drawing.Size(121, 21)
        Me.cbxConfigBrightness.TabIndex = 3
        '
        'lblConfigBrightness
        '
        Me.lblConfigBrightness.Location = New System.Drawing.Point(272, 16)
        Me.lblConfigBrightness.Name = "lblConfigBrightness"
        Me.lblConfigBrightness.Size = New System.Drawing.Size(88, 23)
        Me.lblConfigBrightness.TabIndex = 2
        Me.lblConfigBrightness.Text = "Brightness: "
        Me.lblConfigBrightness.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpConfigAudio
        '
        Me.grpConfigAudio.Controls.Add(Me.txtConfigAudioBalance)
        Me.grpConfigAudio.Controls.Add(Me.txtConfigAudioTrebleEQ)
        Me.grpConfigAudio.Controls.Add(Me.txtConfigAudioBassEQ)
        Me.grpConfigAudio.Controls.Add(Me.txtConfigAudioLevel)
        Me.grpConfigAudio.Controls.Add(Me.tbcConfigAudioBalance)
        Me.grpConfigAudio.Controls.Add(Me.lblConfigAudioBalance)
        Me.grpConfigAudio.Controls.Add(Me.tbcConfigAudioTrebleEQ)
        Me.grpConfigAudio.Controls.Add(Me.lblConfigAudioTrebleEQ)
        Me.grpConfigAudio.Controls.Add(Me.tbcConfigAudioBassEQ)
        Me.grpConfigAudio.Controls.Add(Me.lblConfigAudioBassEQ)
        Me.grpConfigAudio.Controls.Add(Me.tbcConfigAudioLevel)
        Me.grpConfigAudio.Controls.Add(Me.lblConfigAudioLevel)
        Me.grpConfigAudio.Location = New System.Drawing.Point(8, 200)
        Me.grpConfigAudio.Name = "grpConfigAudio"
        Me.grpConfigAudio.Size = New System.Drawing.Size(344, 176)
        Me.grpConfigAudio.TabIndex = 6
        Me.grpConfigAudio.TabStop = False
        Me.grpConfigAudio.Text = "Audio"
        '
        'txtConfigAudioBalance
        '
        Me.txtConfigAudioBalance.BackColor = System.Drawing.SystemColors.Control
        Me.txtConfigAudioBalance.Location = New System.Drawing.Point(98, 145)
        Me.txtConfigAudioBalance.Name = "txtConfigAudioBalance"
        Me.txtConfigAudioBalance.ReadOnly = True
        Me.txtConfigAudioBalance.Size = New System.Drawing.Size(60, 20)
        Me.txtConfigAudioBalance.TabIndex = 5
        Me.txtConfigAudioBalance.TabStop = False
        Me.txtConfigAudioBalance.Text = "Center"
        Me.txtConfigAudioBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtConfigAudioTrebleEQ
        '
        Me.txtConfigAudioTrebleEQ.BackColor = System.Drawing.SystemColors.Control
        Me.txtConfigAudioTrebleEQ.Location = New System.Drawing.Point(274, 145)
        Me.txtConfigAudioTrebleEQ.Name = "txtConfigAudioTrebleEQ"
        Me.txtConfigAudioTrebleEQ.ReadOnly = True
        Me.txtConfigAudioTrebleEQ.Size = New System.Drawing.Size(60, 20)
        Me.txtConfigAudioTrebleEQ.TabIndex = 11
        Me.txtConfigAudioTrebleEQ.TabStop = False
        Me.txtConfigAudioTrebleEQ.Text = "0 dB"
        Me.txtConfigAudioTrebleEQ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtConfigAudioBassEQ
        '
        Me.txtConfigAudioBassEQ.BackColor = System.Drawing.SystemColors.Control
        Me.txtConfigAudioBassEQ.Location = New System.Drawing.Point(186, 145)
        Me.txtConfigAudioBassEQ.Name = "txtConfigAudioBassEQ"
        Me.txtConfigAudioBassEQ.ReadOnly = True
        Me.txtConfigAudioBassEQ.Size = New System.Drawing.Size(60, 20)
        Me.txtConfigAudioBassEQ.TabIndex = 8
        Me.txtConfigAudioBassEQ.TabStop = False
        Me.txtConfigAudioBassEQ.Text = "0 dB"
        Me.txtConfigAudioBassEQ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtConfigAudioLevel
        '
        Me.txtConfigAudioLevel.BackColor = System.Drawing.SystemColors.Control
        Me.txtConfigAudioLevel.Location = New System.Drawing.Point(10, 145)
        Me.txtConfigAudioLevel.Name = "txtConfigAudioLevel"
        Me.txtConfigAudioLevel.ReadOnly = True
        Me.txtConfigAudioLevel.Size = New System.Drawing.Size(60, 20)
        Me.txtConfigAudioLevel.TabIndex = 2
        Me.txtConfigAudioLevel.TabStop = False
        Me.txtConfigAudioLevel.Text = "0 dB"
        Me.txtConfigAudioLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbcConfigAudioBalance
        '
        Me.tbcConfigAudioBalance.LargeChange = 6
        Me.tbcConfigAudioBalance.Location = New System.Drawing.Point(76, 69)
        Me.tbcConfigAudioBalance.Maximum = 12
        Me.tbcConfigAudioBalance.Minimum = -12
        Me.tbcConfigAudioBalance.Name = "tbcConfigAudioBalance"
        Me.tbcConfigAudioBalance.Size = New System.Drawing.Size(104, 45)
        Me.tbcConfigAudioBalance.TabIndex = 4
        Me.tbcConfigAudioBalance.TickFrequency = 2
        Me.tbcConfigAudioBalance.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'lblConfigAudioBalance
        '
        Me.lblConfigAudioBalance.Location = New System.Drawing.Point(96, 16)
        Me.lblConfigAudioBalance.Name = "lblConfigAudioBalance"
        Me.lblConfigAudioBalance.Size = New System.Drawing.Size(64, 25)
        Me.lblConfigAudioBalance.TabIndex = 3
        Me.lblConfigAudioBalance.Text = "Balance"
        Me.lblConfigAudioBalance.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbcConfigAudioTrebleEQ
        '
        Me.tbcConfigAudioTrebleEQ.LargeChange = 6
        Me.tbcConfigAudioTrebleEQ.Location = New System.Drawing.Point(280, 41)
        Me.tbcConfigAudioTrebleEQ.Maximum = 12
        Me.tbcConfigAudioTrebleEQ.Minimum = -12
        Me.tbcConfigAudioTrebleEQ.Name = "tbcConfigAudioTrebleEQ"
        Me.tbcConfigAudioTrebleEQ.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbcConfigAudioTrebleEQ.Size = New System.Drawing.Size(45, 104)
        Me.tbcConfigAudioTrebleEQ.SmallChange = 2
        Me.tbcConfigAudioTrebleEQ.TabIndex = 10
        Me.tbcConfigAudioTrebleEQ.TickFrequency = 2
        Me.tbcConfigAudioTrebleEQ.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'lblConfigAudioTrebleEQ
        '
        Me.lblConfigAudioTrebleEQ.Location = New System.Drawing.Point(272, 16)
        Me.lblConfigAudioTrebleEQ.Name = "lblConfigAudioTrebleEQ"
        Me.lblConfigAudioTrebleEQ.Size = New System.Drawing.Size(64, 25)
        Me.lblConfigAudioTrebleEQ.TabIndex = 9
        Me.lblConfigAudioTrebleEQ.Text = "Treble EQ"
        Me.lblConfigAudioTrebleEQ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbcConfigAudioBassEQ
        '
        Me.tbcConfigAudioBassEQ.LargeChange = 6
        Me.tbcConfigAudioBassEQ.Location = New System.Drawing.Point(192, 41)
        Me.tbcConfigAudioBassEQ.Maximum = 12
        Me.tbcConfigAudioBassEQ.Minimum = -12
        Me.tbcConfigAudioBassEQ.Name = "tbcConfigAudioBassEQ"
        Me.tbcConfigAudioBassEQ.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbcConfigAudioBassEQ.Size = New System.Drawing.Size(45, 104)
        Me.tbcConfigAudioBassEQ.SmallChange = 2
        Me.tbcConfigAudioBassEQ.TabIndex = 7
        Me.tbcConfigAudioBassEQ.TickFrequency = 2
        Me.tbcConfigAudioBassEQ.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'lblConfigAudioBassEQ
        '
        Me.lblConfigAudioBassEQ.Location = New System.Drawing.Point(184, 16)
        Me.lblConfigAudioBassEQ.Name = "lblConfigAudioBassEQ"
        Me.lblConfigAudioBassEQ.Size = New System.Drawing.Size(64, 25)
        Me.lblConfigAudioBassEQ.TabIndex = 6
        Me.lblConfigAudioBassEQ.Text = "Bass EQ"
        Me.lblConfigAudioBassEQ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbcConfigAudioLevel
        '
        Me.tbcConfigAudioLevel.LargeChange = 6
        Me.tbcConfigAudioLevel.Location = New System.Drawing.Point(16, 41)
        Me.tbcConfigAudioLevel.Maximum = 12
        Me.tbcConfigAudioLevel.Minimum = -6
        Me.tbcConfigAudioLevel.Name = "tbcConfigAudioLevel"
        Me.tbcConfigAudioLevel.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbcConfigAudioLevel.Size = New System.Drawing.Size(45, 104)
        Me.tbcConfigAudioLevel.TabIndex = 1
        Me.tbcConfigAudioLevel.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'lblConfigAudioLevel
        '
        Me.lblConfigAudioLevel.Location = New System.Drawing.Point(8, 16)
        Me.lblConfigAudioLevel.Name = "lblConfigAudioLevel"
        Me.lblConfigAudioLevel.Size = New System.Drawing.Size(64, 25)
        Me.lblConfigAudioLevel.TabIndex = 0
        Me.lblConfigAudioLevel.Text = "Output Level"
        Me.lblConfigAudioLevel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpConfigAux
        '
        Me.grpConfigAux.Controls.Add(Me.txtConfigAuxGain)
        Me.grpConfigAux.Controls.Add(Me.tbcConfigAuxGain)
        Me.grpConfigAux.Controls.Add(Me.lblConfigAuxGain)
        Me.grpConfigAux.Controls.Add(Me.chkConfigAuxEnable)
        Me.grpConfigAux.Location = New System.Drawing.Point(624, 8)
        Me.grpConfigAux.Name = "grpConfigAux"
        Me.grpConfigAux.Size = New System.Drawing.Size(88, 200)
        Me.grpConfigAux.TabIndex = 5
        Me.grpConfigAux.TabStop = False
        Me.grpConfigAux.Text = "AUX Input"
        '
        'txtConfigAuxGain
        '
        Me.txtConfigAuxGain.BackColor = System.Drawing.SystemColors.Control
        Me.txtConfigAuxGain.Location = New System.Drawing.Point(14, 168)
        Me.txtConfigAuxGain.Name = "txtConfigAuxGain"
        Me.txtConfigAuxGain.ReadOnly = True
        Me.txtConfigAuxGain.Size = New System.Drawing.Size(60, 20)
        Me.txtConfigAuxGain.TabIndex = 3
        Me.txtConfigAuxGain.TabStop = False
        Me.txtConfigAuxGain.Text = "0 dB"
        Me.txtConfigAuxGain.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbcConfigAuxGain
        '
        Me.tbcConfigAuxGain.LargeChange = 6
        Me.tbcConfigAuxGain.Location = New System.Drawing.Point(20, 64)
        Me.tbcConfigAuxGain.Maximum = 12
        Me.tbcConfigAuxGain.Minimum = -6
        Me.tbcConfigAuxGain.Name = "tbcConfigAuxGain"
        Me.tbcConfigAuxGain.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbcConfigAuxGain.Size = New System.Drawing.Size(45, 104)
        Me.tbcConfigAuxGain.TabIndex = 2
        Me.tbcConfigAuxGain.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'lblConfigAuxGain
        '
        Me.lblConfigAuxGain.Location = New System.Drawing.Point(12, 48)
        Me.lblConfigAuxGain.Name = "lblConfigAuxGain"
        Me.lblConfigAuxGain.Size = New System.Drawing.Size(64, 16)
        Me.lblConfigAuxGain.TabIndex = 1
        Me.lblConfigAuxGain.Text = "Gain"
        Me.lblConfigAuxGain.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkConfigAuxEnable
        '
        Me.chkConfigAuxEnable.Location = New System.Drawing.Point(12, 16)
        Me.chkConfigAuxEnable.Name = "chkConfigAuxEnable"
        Me.chkConfigAuxEnable.Size = New System.Drawing.Size(64, 24)
        Me.chkConfigAuxEnable.TabIndex = 0
        Me.chkConfigAuxEnable.Text = "Enable"
        '
        'grpConfigTuning
        '
        Me.grpConfigTuning.Controls.Add(Me.grpConfigTuningLevels)
        Me.grpConfigTuning.Controls.Add(Me.chkConfigTuningFine)
        Me.grpConfigTuning.Controls.Add(Me.chkConfigTuningDisableNoiseBlanking)
        Me.grpConfigTuning.Location = New System.Drawing.Point(360, 208)
        Me.grpConfigTuning.Name = "grpConfigTuning"
        Me.grpConfigTuning.Size = New System.Drawing.Size(224, 168)
        Me.grpConfigTuning.TabIndex = 7
        Me.grpConfigTuning.TabStop = False
        Me.grpConfigTuning.Text = "Tuning Parameters"
        '
        'grpConfigTuningLevels
        '
        Me.grpConfigTuningLevels.Controls.Add(Me.cbxConfigTuningLevelWX)
        Me.grpConfigTuningLevels.Controls.Add(Me.lblConfigTuningLevelWX)
        Me.grpConfigTuningLevels.Controls.Add(Me.cbxConfigTuningLevelAM)
        Me.grpConfigTuningLevels.Controls.Add(Me.lblConfigTuningLevelAM)
        Me.grpConfigTuningLevels.Controls.Add(Me.cbxConfigTuningLevelFM)
        Me.grpConfigTuningLevels.Controls.Add(Me.lblConfigTuningLevelFM)
        Me.grpConfigTuningLevels.Location = New System.Drawing.Point(8, 40)
        Me.grpConfigTuningLevels.Name = "grpConfigTuningLevels"
        Me.grpConfigTuningLevels.Size = New System.Drawing.Size(208, 96)
        Me.grpConfigTuningLevels.TabIndex = 1
        Me.grpConfigTuningLevels.TabStop = False
        Me.grpConfigTuningLevels.Text = "Seek/Scan Levels"
        '
        'cbxConfigTuningLevelWX
        '
        Me.cbxConfigTuningLevelWX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxConfigTuningLevelWX.Items.AddRange(New Object() {"Level 0 (Low)", "Level 1", "Level 2 (Medium)", "Level 3", "Level 4 (High)"})
        Me.cbxConfigTuningLevelWX.Location = New System.Drawing.Point(61, 63)
        Me.cbxConfigTuningLevelWX.Name = "cbxConfigTuningLevelWX"
        Me.cbxConfigTuningLevelWX.Size = New System.Drawing.Size(139, 21)
        Me.cbxConfigTuningLevelWX.TabIndex = 0
        '
        'lblConfigTuningLevelWX
        '
        Me.lblConfigTuningLevelWX.Location = New System.Drawing.Point(8, 62)
        Me.lblConfigTuningLevelWX.Name = "lblConfigTuningLevelWX"
        Me.lblConfigTuningLevelWX.Size = New System.Drawing.Size(53, 23)
        Me.lblConfigTuningLevelWX.TabIndex = 5
        Me.lblConfigTuningLevelWX.Text = "Weather: "
        Me.lblConfigTuningLevelWX.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxConfigTuningLevelAM
        '
        Me.cbxConfigTuningLevelAM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxConfigTuningLevelAM.Items.AddRange(New Object() {"Level 0 (Low)", "Level 1", "Level 2 (Medium)", "Level 3", "Level 4 (High)"})
        Me.cbxConfigTuningLevelAM.Location = New System.Drawing.Point(61, 40)
        Me.cbxConfigTuningLevelAM.Name = "cbxConfigTuningLevelAM"
        Me.cbxConfigTuningLevelAM.Size = New System.Drawing.Size(139, 21)
        Me.cbxConfigTuningLevelAM.TabIndex = 4
        '
        'lblConfigTuningLevelAM
        '
        Me.lblConfigTuningLevelAM.Location = New System.Drawing.Point(8, 39)
        Me.lblConfigTuningLevelAM.Name = "lblConfigTuningLevelAM"
        Me.lblConfigTuningLevelAM.Size = New System.Drawing.Size(53, 23)
        Me.lblConfigTuningLevelAM.TabIndex = 3
        Me.lblConfigTuningLevelAM.Text = "AM: "
        Me.lblConfigTuningLevelAM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxConfigTuningLevelFM
        '
        Me.cbxConfigTuningLevelFM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxConfigTuningLevelFM.Items.AddRange(New Object() {"Level 0 (Low)", "Level 1", "Level 2 (Medium)", "Level 3", "Level 4 (High)"})
        Me.cbxConfigTuningLevelFM.Location = New System.Drawing.Point(61, 17)
        Me.cbxConfigTuningLevelFM.Name = "cbxConfigTuningLevelFM"
        Me.cbxConfigTuningLevelFM.Size = New System.Drawing.Size(139, 21)
        Me.cbxConfigTuningLevelFM.TabIndex = 2
        '
        'lblConfigTuningLevelFM
        '
        Me.lblConfigTuningLevelFM.Location = New System.Drawing.Point(8, 16)
        Me.lblConfigTuningLevelFM.Name = "lblConfigTuningLevelFM"
        Me.lblConfigTuningLevelFM.Size = New System.Drawing.Size(53, 23)
        Me.lblConfigTuningLevelFM.TabIndex = 1
        Me.lblConfigTuningLevelFM.Text = "FM: "
        Me.lblConfigTuningLevelFM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkConfigTuningFine
        '
        Me.chkConfigTuningFine.Location = New System.Drawing.Point(8, 16)
        Me.chkConfigTuningFine.Name = "chkConfigTuningFine"
        Me.chkConfigTuningFine.TabIndex = 0
        Me.chkConfigTuningFine.Text = "Fine Tuning"
        '
        'chkConfigTuningDisableNoiseBlanking
        '
        Me.chkConfigTuningDisableNoiseBlanking.Location = New System.Drawing.Point(8, 136)
        Me.chkConfigTuningDisableNoiseBlanking.Name = "chkConfigTuningDisableNoiseBlanking"
        Me.chkConfigTuningDisableNoiseBlanking.Size = New System.Drawing.Size(168, 24)
        Me.chkConfigTuningDisableNoiseBlanking.TabIndex = 2
        Me.chkConfigTuningDisableNoiseBlanking.Text = "Disable Noise Blanking"
        '
        'chkConfigAutoOn
        '
        Me.chkConfigAutoOn.Location = New System.Drawing.Point(16, 152)
        Me.chkConfigAutoOn.Name = "chkConfigAutoOn"
        Me.chkConfigAutoOn.Size = New System.Drawing.Size(168, 48)
        Me.chkConfigAutoOn.TabIndex = 1
        Me.chkConfigAutoOn.Text = "Automatically Turn Tuner on when power is applied"
        '
        'grpConfigNorlaNorNet
        '
        Me.grpConfigNorlaNorNet.Controls.Add(Me.cbxConfigNorlaNorNetTunerB)
        Me.grpConfigNorlaNorNet.Controls.Add(Me.lblConfigNorlaNorNetTunerB)
        Me.grpConfigNorlaNorNet.Controls.Add(Me.cbxConfigNorlaNorNetTunerA)
        Me.grpConfigNorlaNorNet.Controls.Add(Me.lblConfigNorlaNorNetTunerA)
        Me.grpConfigNorlaNorNet.Location = New System.Drawing.Point(8, 72)
        Me.grpConfigNorlaNorNet.Name = "grpConfigNorlaNorNet"
        Me.grpConfigNorlaNorNet.Size = New System.Drawing.Size(192, 80)
        Me.grpConfigNorlaNorNet.TabIndex = 0
        Me.grpConfigNorlaNorNet.TabStop = False
        Me.grpConfigNorlaNorNet.Text = "NorlaNor Net Operating Mode"
        '
        'cbxConfigNorlaNorNetTunerB
        '
        Me.cbxConfigNorlaNorNetTunerB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxConfigNorlaNorNetTunerB.Items.AddRange(New Object() {"Source 1", "Source 2", "Source 3", "Source 4", "Source 5", "Source 6", "Stand Alone"})
        Me.cbxConfigNorlaNorNetTunerB.Location = New System.Drawing.Point(64, 48)
        Me.cbxConfigNorlaNorNetTunerB.Name = "cbxConfigNorlaNorNetTunerB"
        Me.cbxConfigNorlaNorNetTunerB.Size = New System.Drawing.Size(121, 21)
        Me.cbxConfigNorlaNorNetTunerB.TabIndex = 3
        '
        'lblConfigNorlaNorNetTunerB
        '
        Me.lblConfigNorlaNorNetTunerB.Location = New System.Drawing.Point(8, 47)
        Me.lblConfigNorlaNorNetTunerB.Name = "lblConfigNorlaNorNetTunerB"
        Me.lblConfigNorlaNorNetTunerB.Size = New System.Drawing.Size(56, 23)
        Me.lblConfigNorlaNorNetTunerB.TabIndex = 2
        Me.lblConfigNorlaNorNetTunerB.Text = "Tuner B: "
        Me.lblConfigNorlaNorNetTunerB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxConfigNorlaNorNetTunerA
        '
        Me.cbxConfigNorlaNorNetTunerA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxConfigNorlaNorNetTunerA.Items.AddRange(New Object() {"Source 1", "Source 2", "Source 3", "Source 4", "Source 5", "Source 6", "Stand Alone"})
        Me.cbxConfigNorlaNorNetTunerA.Location = New System.Drawing.Point(64, 24)
        Me.cbxConfigNorlaNorNetTunerA.Name = "cbxConfigNorlaNorNetTunerA"
        Me.cbxConfigNorlaNorNetTunerA.Size = New System.Drawing.Size(121, 21)
        Me.cbxConfigNorlaNorNetTunerA.TabIndex = 1
        '
        'lblConfigNorlaNorNetTunerA
        '
        Me.lblConfigNorlaNorNetTunerA.Location = New System.Drawing.Point(8, 24)
        Me.lblConfigNorlaNorNetTunerA.Name = "lblConfigNorlaNorNetTunerA"
        Me.lblConfigNorlaNorNetTunerA.Size = New System.Drawing.Size(56, 23)
        Me.lblConfigNorlaNorNetTunerA.TabIndex = 0
        Me.lblConfigNorlaNorNetTunerA.Text = "Tuner A: "
        Me.lblConfigNorlaNorNetTunerA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxConfigAntennaX
        '
        Me.cbxConfigAntennaX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxConfigAntennaX.Items.AddRange(New Object() {"Antenna Auto", "Antenna On", "Antenna Off"})
        Me.cbxConfigAntennaX.Location = New System.Drawing.Point(587, 215)
        Me.cbxConfigAntennaX.Name = "cbxConfigAntennaX"
        Me.cbxConfigAntennaX.Size = New System.Drawing.Size(133, 21)
        Me.cbxConfigAntennaX.TabIndex = 14
        '
        'tabPresetsFM
        '
        Me.tabPresetsFM.Controls.Add(Me.btnPresetReset)
        Me.tabPresetsFM.Controls.Add(Me.btnPresetBankRename)
        Me.tabPresetsFM.Controls.Add(Me.btnPresetBankErase)
        Me.tabPresetsFM.Controls.Add(Me.btnPresetBankAdd)
        Me.tabPresetsFM.Controls.Add(Me.lvwPresets)
        Me.tabPresetsFM.Controls.Add(Me.grpPresetInfo)
        Me.tabPresetsFM.Location = New System.Drawing.Point(4, 22)
        Me.tabPresetsFM.Name = "tabPresetsFM"
        Me.tabPresetsFM.Size = New System.Drawing.Size(724, 378)
        Me.tabPresetsFM.TabIndex = 7
        Me.tabPresetsFM.Text = "AM/FM/WX Presets"
        '
        'btnPresetReset
        '
        Me.btnPresetReset.Location = New System.Drawing.Point(408, 344)
        Me.btnPresetReset.Name = "btnPresetReset"
        Me.btnPresetReset.Size = New System.Drawing.Size(104, 23)
        Me.btnPresetReset.TabIndex = 5
        Me.btnPresetReset.Text = "Reset Presets"
        '
        'btnPresetBankRename
        '
        Me.btnPresetBankRename.Location = New System.Drawing.Point(120, 344)
        Me.btnPresetBankRename.Name = "btnPresetBankRename"
        Me.btnPresetBankRename.Size = New System.Drawing.Size(104, 23)
        Me.btnPresetBankRename.TabIndex = 3
        Me.btnPresetBankRename.Text = "Rename Bank"
        '
        'btnPresetBankErase
        '
        Me.btnPresetBankErase.Location = New System.Drawing.Point(232, 344)
        Me.btnPresetBankErase.Name = "btnPresetBankErase"
        Me.btnPresetBankErase.Size = New System.Drawing.Size(104, 23)
        Me.btnPresetBankErase.TabIndex = 4
        Me.btnPresetBankErase.Text = "Erase Bank"
        '
        'btnPresetBankAdd
        '
        Me.btnPresetBankAdd.Location = New System.Drawing.Point(8, 344)
        Me.btnPresetBankAdd.Name = "btnPresetBankAdd"
        Me.btnPresetBankAdd.Size = New System.Drawing.Size(104, 23)
        Me.btnPresetBankAdd.TabIndex = 2
        Me.btnPresetBankAdd.Text = "Add Bank"
        '
        'lvwPresets
        '
        Me.lvwPresets.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colBank, Me.colNumber, Me.colName, Me.colBand, Me.colFrequency, Me.colMono, Me.colHighCut, Me.colLevel, Me.colFavorite})
        Me.lvwPresets.FullRowSelect = True
        Me.lvwPresets.GridLines = True
        Me.lvwPresets.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwPresets.HideSelection = False
        listViewItem1.Tag = "0"
        Me.lvwPresets.Items.AddRange(New System.Windows.Forms.ListViewItem() {listViewItem1})
        Me.lvwPresets.LabelWrap = False
        Me.lvwPresets.Location = New System.Drawing.Point(8, 8)
        Me.lvwPresets.MultiSelect = False
        Me.lvwPresets.Name = "lvwPresets"
        Me.lvwPresets.Size = New System.Drawing.Size(504, 328)
        Me.lvwPresets.TabIndex = 0
        Me.lvwPresets.View = System.Windows.Forms.View.Details
        '
        'colBank
        '
        Me.colBank.Text = "Bank"
        Me.colBank.Width = 109
        '
        'colNumber
        '
        Me.colNumber.Text = "#"
        Me.colNumber.Width = 30
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 110
        '
        'colBand
        '
        Me.colBand.Text = "Band"
        Me.colBand.Width = 53
        '
        'colFrequency
        '
        Me.colFrequency.Text = "Frequency"
        Me.colFrequency.Width = 142
        '
        'colMono
        '
        Me.colMono.Text = "Mono"
        Me.colMono.Width = 40
        '
        'colHighCut
        '
        Me.colHighCut.Text = "High-Cut"
        Me.colHighCut.Width = 55
        '
        'colLevel
        '
        Me.colLevel.Text = "Level"
        Me.colLevel.Width = 42
        '
        'colFavorite
        '
        Me.colFavorite.Text = "Fav"
        Me.colFavorite.Width = 35
        '
        'grpPresetInfo
        '
        Me.grpPresetInfo.Controls.Add(Me.chkPresetInfoFavorite)
        Me.grpPresetInfo.Controls.Add(Me.btnPresetInfoRetrieve)
        Me.grpPresetInfo.Controls.Add(Me.lblPresetInfoStation)
        Me.grpPresetInfo.Controls.Add(Me.grpPresetInfoAdvanced)
        Me.grpPresetInfo.Controls.Add(Me.lblPresetInfoFrequency)
        Me.grpPresetInfo.Controls.Add(Me.nudPresetInfoFrequency)
        Me.grpPresetInfo.Controls.Add(Me.cbxPresetInfoBand)
        Me.grpPresetInfo.Controls.Add(Me.lblPresetInfoBand)
        Me.grpPresetInfo.Controls.Add(Me.btnPresetInfoErase)
        Me.grpPresetInfo.Controls.Add(Me.txtPresetInfoName)
        Me.grpPresetInfo.Controls.Add(Me.lblPresetInfoName)
        Me.grpPresetInfo.Controls.Add(Me.chkPresetInfoMono)
        Me.grpPresetInfo.Controls.Add(Me.cbxPresetInfoStationSirius)
        Me.grpPresetInfo.Controls.Add(Me.cbxPresetInfoStationDAB)
        Me.grpPresetInfo.Enabled = False
        Me.grpPresetInfo.Location = New System.Drawing.Point(520, 8)
        Me.grpPresetInfo.Name = "grpPresetInfo"
        Me.grpPresetInfo.Size = New System.Drawing.Size(200, 368)
        Me.grpPresetInfo.TabIndex = 1
        Me.grpPresetInfo.TabStop = False
        Me.grpPresetInfo.Text = "Preset Information"
        '
        'chkPresetInfoFavorite
        '
        Me.chkPresetInfoFavorite.Location = New System.Drawing.Point(72, 96)
        Me.chkPresetInfoFavorite.Name = "chkPresetInfoFavorite"
        Me.chkPresetInfoFavorite.Size = New System.Drawing.Size(64, 24)
        Me.chkPresetInfoFavorite.TabIndex = 12
        Me.chkPresetInfoFavorite.Text = "Favorite"
        '
        'btnPresetInfoRetrieve
        '
        Me.btnPresetInfoRetrieve.Location = New System.Drawing.Point(27, 291)
        Me.btnPresetInfoRetrieve.Name = "btnPresetInfoRetrieve"
        Me.btnPresetInfoRetrieve.Size = New System.Drawing.Size(151, 40)
        Me.btnPresetInfoRetrieve.TabIndex = 11
        Me.btnPresetInfoRetrieve.Text = "Get SIRIUS Channel List from Tuner"
        '
        'lblPresetInfoStation
        '
        Me.lblPresetInfoStation.Location = New System.Drawing.Point(7, 69)
        Me.lblPresetInfoStation.Name = "lblPresetInfoStation"
        Me.lblPresetInfoStation.Size = New System.Drawing.Size(66, 21)
        Me.lblPresetInfoStation.TabIndex = 9
        Me.lblPresetInfoStation.Text = "Station: "
        Me.lblPresetInfoStation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpPresetInfoAdvanced
        '
        Me.grpPresetInfoAdvanced.Controls.Add(Me.cbxPresetInfoHighCut)
        Me.grpPresetInfoAdvanced.Controls.Add(Me.lblPresetInfoHighCut)
        Me.grpPresetInfoAdvanced.Controls.Add(Me.txtPresetInfoLevel)
        Me.grpPresetInfoAdvanced.Controls.Add(Me.tbcPresetInfoLevel)
        Me.grpPresetInfoAdvanced.Controls.Add(Me.lblPresetInfoLevel)
        Me.grpPresetInfoAdvanced.Location = New System.Drawing.Point(16, 160)
        Me.grpPresetInfoAdvanced.Name = "grpPresetInfoAdvanced"
        Me.grpPresetInfoAdvanced.Size = New System.Drawing.Size(168, 200)
        Me.grpPresetInfoAdvanced.TabIndex = 6
        Me.grpPresetInfoAdvanced.TabStop = False
        Me.grpPresetInfoAdvanced.Text = "Advanced"
        '
        'cbxPresetInfoHighCut
        '
        Me.cbxPresetInfoHighCut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPresetInfoHighCut.Items.AddRange(New Object() {"1.5 kHz", "2.2 kHz", "3.3 kHz", "4.7 kHz", "6.8 kHz", "10 kHz", "High", "Unlimited"})
        Me.cbxPresetInfoHighCut.Location = New System.Drawing.Point(80, 17)
        Me.cbxPresetInfoHighCut.Name = "cbxPresetInfoHighCut"
        Me.cbxPresetInfoHighCut.Size = New System.Drawing.Size(72, 21)
        Me.cbxPresetInfoHighCut.TabIndex = 2
        '
        'lblPresetInfoHighCut
        '
        Me.lblPresetInfoHighCut.Location = New System.Drawing.Point(16, 16)
        Me.lblPresetInfoHighCut.Name = "lblPresetInfoHighCut"
        Me.lblPresetInfoHighCut.Size = New System.Drawing.Size(64, 23)
        Me.lblPresetInfoHighCut.TabIndex = 1
        Me.lblPresetInfoHighCut.Text = "High-Cut: "
        Me.lblPresetInfoHighCut.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPresetInfoLevel
        '
        Me.txtPresetInfoLevel.BackColor = System.Drawing.SystemColors.Control
        Me.txtPresetInfoLevel.Location = New System.Drawing.Point(60, 175)
        Me.txtPresetInfoLevel.Name = "txtPresetInfoLevel"
        Me.txtPresetInfoLevel.ReadOnly = True
        Me.txtPresetInfoLevel.Size = New System.Drawing.Size(48, 20)
        Me.txtPresetInfoLevel.TabIndex = 5
        Me.txtPresetInfoLevel.TabStop = False
        Me.txtPresetInfoLevel.Text = "0 dB"
        Me.txtPresetInfoLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbcPresetInfoLevel
        '
        Me.tbcPresetInfoLevel.LargeChange = 6
        Me.tbcPresetInfoLevel.Location = New System.Drawing.Point(60, 71)
        Me.tbcPresetInfoLevel.Maximum = 6
        Me.tbcPresetInfoLevel.Minimum = -6
        Me.tbcPresetInfoLevel.Name = "tbcPresetInfoLevel"
        Me.tbcPresetInfoLevel.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbcPresetInfoLevel.Size = New System.Drawing.Size(45, 104)
        Me.tbcPresetInfoLevel.TabIndex = 4
        Me.tbcPresetInfoLevel.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'lblPresetInfoLevel
        '
        Me.lblPresetInfoLevel.Location = New System.Drawing.Point(64, 48)
        Me.lblPresetInfoLevel.Name = "lblPresetInfoLevel"
        Me.lblPresetInfoLevel.Size = New System.Drawing.Size(40, 23)
        Me.lblPresetInfoLevel.TabIndex = 3
        Me.lblPresetInfoLevel.Text = "Level"
        Me.lblPresetInfoLevel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPresetInfoFrequency
        '
        Me.lblPresetInfoFrequency.Location = New System.Drawing.Point(7, 69)
        Me.lblPresetInfoFrequency.Name = "lblPresetInfoFrequency"
        Me.lblPresetInfoFrequency.Size = New System.Drawing.Size(66, 21)
        Me.lblPresetInfoFrequency.TabIndex = 4
        Me.lblPresetInfoFrequency.Text = "Frequency: "
        Me.lblPresetInfoFrequency.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudPresetInfoFrequency
        '
        Me.nudPresetInfoFrequency.DecimalPlaces = 2
        Me.nudPresetInfoFrequency.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nudPresetInfoFrequency.Location = New System.Drawing.Point(73, 71)
        Me.nudPresetInfoFrequency.Maximum = New Decimal(New Integer() {10800, 0, 0, 131072})
        Me.nudPresetInfoFrequency.Minimum = New Decimal(New Integer() {8750, 0, 0, 131072})
        Me.nudPresetInfoFrequency.Name = "nudPresetInfoFrequency"
        Me.nudPresetInfoFrequency.ReadOnly = True
        Me.nudPresetInfoFrequency.Size = New System.Drawing.Size(74, 20)
        Me.nudPresetInfoFrequency.TabIndex = 5
        Me.nudPresetInfoFrequency.Value = New Decimal(New Integer() {8750, 0, 0, 131072})
        '
        'cbxPresetInfoBand
        '
        Me.cbxPresetInfoBand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPresetInfoBand.Items.AddRange(New Object() {"FM", "AM", "Weather"})
        Me.cbxPresetInfoBand.Location = New System.Drawing.Point(73, 28)
        Me.cbxPresetInfoBand.Name = "cbxPresetInfoBand"
        Me.cbxPresetInfoBand.Size = New System.Drawing.Size(80, 21)
        Me.cbxPresetInfoBand.TabIndex = 3
        '
        'lblPresetInfoBand
        '
        Me.lblPresetInfoBand.Location = New System.Drawing.Point(7, 28)
        Me.lblPresetInfoBand.Name = "lblPresetInfoBand"
        Me.lblPresetInfoBand.Size = New System.Drawing.Size(66, 21)
        Me.lblPresetInfoBand.TabIndex = 2
        Me.lblPresetInfoBand.Text = "Band: "
        Me.lblPresetInfoBand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnPresetInfoErase
        '
        Me.btnPresetInfoErase.Location = New System.Drawing.Point(52, 128)
        Me.btnPresetInfoErase.Name = "btnPresetInfoErase"
        Me.btnPresetInfoErase.Size = New System.Drawing.Size(96, 23)
        Me.btnPresetInfoErase.TabIndex = 7
        Me.btnPresetInfoErase.Text = "Erase Preset"
        '
        'txtPresetInfoName
        '
        Me.txtPresetInfoName.Location = New System.Drawing.Point(73, 49)
        Me.txtPresetInfoName.MaxLength = 16
        Me.txtPresetInfoName.Name = "txtPresetInfoName"
        Me.txtPresetInfoName.Size = New System.Drawing.Size(120, 20)
        Me.txtPresetInfoName.TabIndex = 1
        Me.txtPresetInfoName.Text = ""
        '
        'lblPresetInfoName
        '
        Me.lblPresetInfoName.Location = New System.Drawing.Point(7, 49)
        Me.lblPresetInfoName.Name = "lblPresetInfoName"
        Me.lblPresetInfoName.Size = New System.Drawing.Size(66, 20)
        Me.lblPresetInfoName.TabIndex = 0
        Me.lblPresetInfoName.Text = "Name: "
        Me.lblPresetInfoName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkPresetInfoMono
        '
        Me.chkPresetInfoMono.Location = New System.Drawing.Point(72, 96)
        Me.chkPresetInfoMono.Name = "chkPresetInfoMono"
        Me.chkPresetInfoMono.Size = New System.Drawing.Size(64, 24)
        Me.chkPresetInfoMono.TabIndex = 0
        Me.chkPresetInfoMono.Text = "Mono"
        '
        'cbxPresetInfoStationSirius
        '
        Me.cbxPresetInfoStationSirius.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPresetInfoStationSirius.Location = New System.Drawing.Point(73, 69)
        Me.cbxPresetInfoStationSirius.Name = "cbxPresetInfoStationSirius"
        Me.cbxPresetInfoStationSirius.Size = New System.Drawing.Size(120, 21)
        Me.cbxPresetInfoStationSirius.TabIndex = 8
        '
        'cbxPresetInfoStationDAB
        '
        Me.cbxPresetInfoStationDAB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPresetInfoStationDAB.Location = New System.Drawing.Point(73, 69)
        Me.cbxPresetInfoStationDAB.Name = "cbxPresetInfoStationDAB"
        Me.cbxPresetInfoStationDAB.Size = New System.Drawing.Size(120, 21)
        Me.cbxPresetInfoStationDAB.TabIndex = 10
        '
        'tabFMFreqs
        '
        Me.tabFMFreqs.Controls.Add(Me.lnkFMInfoRadioLocator)
        Me.tabFMFreqs.Controls.Add(Me.grpFMInfo)
        Me.tabFMFreqs.Controls.Add(Me.lvwFM)
        Me.tabFMFreqs.Location = New System.Drawing.Point(4, 22)
        Me.tabFMFreqs.Name = "tabFMFreqs"
        Me.tabFMFreqs.Size = New System.Drawing.Size(724, 378)
        Me.tabFMFreqs.TabIndex = 9
        Me.tabFMFreqs.Text = "FM Freqs"
        '
        'lnkFMInfoRadioLocator
        '
        Me.lnkFMInfoRadioLocator.Location = New System.Drawing.Point(536, 288)
        Me.lnkFMInfoRadioLocator.Name = "lnkFMInfoRadioLocator"
        Me.lnkFMInfoRadioLocator.Size = New System.Drawing.Size(184, 80)
        Me.lnkFMInfoRadioLocator.TabIndex = 2
        Me.lnkFMInfoRadioLocator.TabStop = True
        Me.lnkFMInfoRadioLocator.Text = "To find a list of radio stations in an area, we recommend www.radio-locator.com"
        Me.lnkFMInfoRadioLocator.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpFMInfo
        '
        Me.grpFMInfo.Controls.Add(Me.btnFMInfoClear)
        Me.grpFMInfo.Controls.Add(Me.cbxFMInfoCat4)
        Me.grpFMInfo.Controls.Add(Me.cbxFMInfoCat3)
        Me.grpFMInfo.Controls.Add(Me.cbxFMInfoCat2)
        Me.grpFMInfo.Controls.Add(Me.cbxFMInfoCat1)
        Me.grpFMInfo.Controls.Add(Me.lblFMInfoCat4)
        Me.grpFMInfo.Controls.Add(Me.lblFMInfoCat3)
        Me.grpFMInfo.Controls.Add(Me.lblFMInfoCat2)
        Me.grpFMInfo.Controls.Add(Me.lblFMInfoCat1)
        Me.grpFMInfo.Controls.Add(Me.txtFMInfoName)
        Me.grpFMInfo.Controls.Add(Me.lblFMInfoName)
        Me.grpFMInfo.Location = New System.Drawing.Point(536, 72)
        Me.grpFMInfo.Name = "grpFMInfo"
        Me.grpFMInfo.Size = New System.Drawing.Size(184, 208)
        Me.grpFMInfo.TabIndex = 1
        Me.grpFMInfo.TabStop = False
        Me.grpFMInfo.Text = "Frequency Information"
        '
        'btnFMInfoClear
        '
        Me.btnFMInfoClear.Location = New System.Drawing.Point(40, 176)
        Me.btnFMInfoClear.Name = "btnFMInfoClear"
        Me.btnFMInfoClear.Size = New System.Drawing.Size(104, 23)
        Me.btnFMInfoClear.TabIndex = 10
        Me.btnFMInfoClear.Text = "Clear Info"
        '
        'cbxFMInfoCat4
        '
        Me.cbxFMInfoCat4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFMInfoCat4.Location = New System.Drawing.Point(56, 134)
        Me.cbxFMInfoCat4.Name = "cbxFMInfoCat4"
        Me.cbxFMInfoCat4.Size = New System.Drawing.Size(120, 20)
        Me.cbxFMInfoCat4.TabIndex = 9
        '
        'cbxFMInfoCat3
        '
        Me.cbxFMInfoCat3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFMInfoCat3.Location = New System.Drawing.Point(56, 111)
        Me.cbxFMInfoCat3.Name = "cbxFMInfoCat3"
        Me.cbxFMInfoCat3.Size = New System.Drawing.Size(120, 20)
        Me.cbxFMInfoCat3.TabIndex = 7
        '
        'cbxFMInfoCat2
        '
        Me.cbxFMInfoCat2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFMInfoCat2.Location = New System.Drawing.Point(56, 88)
        Me.cbxFMInfoCat2.Name = "cbxFMInfoCat2"
        Me.cbxFMInfoCat2.Size = New System.Drawing.Size(120, 20)
        Me.cbxFMInfoCat2.TabIndex = 5
        '
        'cbxFMInfoCat1
        '
        Me.cbxFMInfoCat1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFMInfoCat1.Location = New System.Drawing.Point(56, 65)
        Me.cbxFMInfoCat1.Name = "cbxFMInfoCat1"
        Me.cbxFMInfoCat1.Size = New System.Drawing.Size(120, 20)
        Me.cbxFMInfoCat1.TabIndex = 3
        '
        'lblFMInfoCat4
        '
        Me.lblFMInfoCat4.Location = New System.Drawing.Point(8, 133)
        Me.lblFMInfoCat4.Name = "lblFMInfoCat4"
        Me.lblFMInfoCat4.Size = New System.Drawing.Size(48, 23)
        Me.lblFMInfoCat4.TabIndex = 8
        Me.lblFMInfoCat4.Text = "Cat 4:"
        Me.lblFMInfoCat4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFMInfoCat3
        '
        Me.lblFMInfoCat3.Location = New System.Drawing.Point(8, 110)
        Me.lblFMInfoCat3.Name = "lblFMInfoCat3"
        Me.lblFMInfoCat3.Size = New System.Drawing.Size(48, 23)
        Me.lblFMInfoCat3.TabIndex = 6
        Me.lblFMInfoCat3.Text = "Cat 3:"
        Me.lblFMInfoCat3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFMInfoCat2
        '
        Me.lblFMInfoCat2.Location = New System.Drawing.Point(8, 87)
        Me.lblFMInfoCat2.Name = "lblFMInfoCat2"
        Me.lblFMInfoCat2.Size = New System.Drawing.Size(48, 23)
        Me.lblFMInfoCat2.TabIndex = 4
        Me.lblFMInfoCat2.Text = "Cat 2:"
        Me.lblFMInfoCat2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFMInfoCat1
        '
        Me.lblFMInfoCat1.Location = New System.Drawing.Point(8, 64)
        Me.lblFMInfoCat1.Name = "lblFMInfoCat1"
        Me.lblFMInfoCat1.Size = New System.Drawing.Size(48, 23)
        Me.lblFMInfoCat1.TabIndex = 2
        Me.lblFMInfoCat1.Text = "Cat 1:"
        Me.lblFMInfoCat1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFMInfoName
        '
        Me.txtFMInfoName.Location = New System.Drawing.Point(56, 24)
        Me.txtFMInfoName.MaxLength = 16
        Me.txtFMInfoName.Name = "txtFMInfoName"
        Me.txtFMInfoName.Size = New System.Drawing.Size(120, 20)
        Me.txtFMInfoName.TabIndex = 1
        Me.txtFMInfoName.Text = ""
        '
        'lblFMInfoName
        '
        Me.lblFMInfoName.Location = New System.Drawing.Point(8, 24)
        Me.lblFMInfoName.Name = "lblFMInfoName"
        Me.lblFMInfoName.Size = New System.Drawing.Size(48, 23)
        Me.lblFMInfoName.TabIndex = 0
        Me.lblFMInfoName.Text = "Name: "
        Me.lblFMInfoName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lvwFM
        '
        Me.lvwFM.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFMSpacer, Me.colFMFrequency, Me.colFMName, Me.colFMCategory1, Me.colFMCategory2, Me.colFMCategory3, Me.colFMCategory4})
        Me.lvwFM.FullRowSelect = True
        Me.lvwFM.GridLines = True
        Me.lvwFM.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwFM.HideSelection = False
        listViewItem2.Tag = "1"
        Me.lvwFM.Items.AddRange(New System.Windows.Forms.ListViewItem() {listViewItem2})
        Me.lvwFM.LabelWrap = False
        Me.lvwFM.Location = New System.Drawing.Point(8, 9)
        Me.lvwFM.MultiSelect = False
        Me.lvwFM.Name = "lvwFM"
        Me.lvwFM.Size = New System.Drawing.Size(520, 360)
        Me.lvwFM.TabIndex = 0
        Me.lvwFM.View = System.Windows.Forms.View.Details
        '
        'colFMSpacer
        '
        Me.colFMSpacer.Text = ""
        Me.colFMSpacer.Width = 0
        '
        'colFMFrequency
        '
        Me.colFMFrequency.Text = "Freq"
        Me.colFMFrequency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colFMFrequency.Width = 48
        '
        'colFMName
        '
        Me.colFMName.Text = "Name"
        Me.colFMName.Width = 122
        '
        'colFMCategory1
        '
        Me.colFMCategory1.Text = "Category 1"
        Me.colFMCategory1.Width = 110
        '
        'colFMCategory2
        '
        Me.colFMCategory2.Text = "Category 2"
        Me.colFMCategory2.Width = 110
        '
        'colFMCategory3
        '
        Me.colFMCategory3.Text = "Category 3"
        Me.colFMCategory3.Width = 110
        '
        'colFMCategory4
        '
        Me.colFMCategory4.Text = "Category 4"
        Me.colFMCategory4.Width = 110
        '
        'tabAMFreqs
        '
        Me.tabAMFreqs.Controls.Add(Me.lnkAMInfoRadioLocator)
        Me.tabAMFreqs.Controls.Add(Me.grpAMInfo)
        Me.tabAMFreqs.Controls.Add(Me.lvwAM)
        Me.tabAMFreqs.Location = New System.Drawing.Point(4, 22)
        Me.tabAMFreqs.Name = "tabAMFreqs"
        Me.tabAMFreqs.Size = New System.Drawing.Size(724, 378)
        Me.tabAMFreqs.TabIndex = 10
        Me.tabAMFreqs.Text = "AM Freqs"
        '
        'lnkAMInfoRadioLocator
        '
        Me.lnkAMInfoRadioLocator.Location = New System.Drawing.Point(536, 288)
        Me.lnkAMInfoRadioLocator.Name = "lnkAMInfoRadioLocator"
        Me.lnkAMInfoRadioLocator.Size = New System.Drawing.Size(184, 80)
        Me.lnkAMInfoRadioLocator.TabIndex = 3
        Me.lnkAMInfoRadioLocator.TabStop = True
        Me.lnkAMInfoRadioLocator.Text = "To find a list of radio stations in an area, we recommend www.radio-locator.com"
        Me.lnkAMInfoRadioLocator.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpAMInfo
        '
        Me.grpAMInfo.Controls.Add(Me.btnAMInfoClear)
        Me.grpAMInfo.Controls.Add(Me.cbxAMInfoCat4)
        Me.grpAMInfo.Controls.Add(Me.cbxAMInfoCat3)
        Me.grpAMInfo.Controls.Add(Me.cbxAMInfoCat2)
        Me.grpAMInfo.Controls.Add(Me.cbxAMInfoCat1)
        Me.grpAMInfo.Controls.Add(Me.lblAMInfoCat4)
        Me.grpAMInfo.Controls.Add(Me.lblAMInfoCat3)
        Me.grpAMInfo.Controls.Add(Me.lblAMInfoCat2)
        Me.grpAMInfo.Controls.Add(Me.lblAMInfoCat1)
        Me.grpAMInfo.Controls.Add(Me.txtAMInfoName)
        Me.grpAMInfo.Controls.Add(Me.lblAMInfoName)
        Me.grpAMInfo.Location = New System.Drawing.Point(536, 72)
        Me.grpAMInfo.Name = "grpAMInfo"
        Me.grpAMInfo.Size = New System.Drawing.Size(184, 208)
        Me.grpAMInfo.TabIndex = 1
        Me.grpAMInfo.TabStop = False
        Me.grpAMInfo.Text = "Frequency Information"
        '
        'btnAMInfoClear
        '
        Me.btnAMInfoClear.Location = New System.Drawing.Point(40, 176)
        Me.btnAMInfoClear.Name = "btnAMInfoClear"
        Me.btnAMInfoClear.Size = New System.Drawing.Size(104, 23)
        Me.btnAMInfoClear.TabIndex = 10
        Me.btnAMInfoClear.Text = "Clear Info"
        '
        'cbxAMInfoCat4
        '
        Me.cbxAMInfoCat4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAMInfoCat4.Location = New System.Drawing.Point(56, 134)
        Me.cbxAMInfoCat4.Name = "cbxAMInfoCat4"
        Me.cbxAMInfoCat4.Size = New System.Drawing.Size(120, 20)
        Me.cbxAMInfoCat4.TabIndex = 9
        '
        'cbxAMInfoCat3
        '
        Me.cbxAMInfoCat3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAMInfoCat3.Location = New System.Drawing.Point(56, 111)
        Me.cbxAMInfoCat3.Name = "cbxAMInfoCat3"
        Me.cbxAMInfoCat3.Size = New System.Drawing.Size(120, 20)
        Me.cbxAMInfoCat3.TabIndex = 7
        '
        'cbxAMInfoCat2
        '
        Me.cbxAMInfoCat2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAMInfoCat2.Location = New System.Drawing.Point(56, 88)
        Me.cbxAMInfoCat2.Name = "cbxAMInfoCat2"
        Me.cbxAMInfoCat2.Size = New System.Drawing.Size(120, 20)
        Me.cbxAMInfoCat2.TabIndex = 5
        '
        'cbxAMInfoCat1
        '
        Me.cbxAMInfoCat1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAMInfoCat1.Location = New System.Drawing.Point(56, 65)
        Me.cbxAMInfoCat1.Name = "cbxAMInfoCat1"
        Me.cbxAMInfoCat1.Size = New System.Drawing.Size(120, 20)
        Me.cbxAMInfoCat1.TabIndex = 3
        '
        'lblAMInfoCat4
        '
        Me.lblAMInfoCat4.Location = New System.Drawing.Point(8, 133)
        Me.lblAMInfoCat4.Name = "lblAMInfoCat4"
        Me.lblAMInfoCat4.Size = New System.Drawing.Size(48, 23)
        Me.lblAMInfoCat4.TabIndex = 8
        Me.lblAMInfoCat4.Text = "Cat 4:"
        Me.lblAMInfoCat4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAMInfoCat3
        '
        Me.lblAMInfoCat3.Location = New System.Drawing.Point(8, 110)
        Me.lblAMInfoCat3.Name = "lblAMInfoCat3"
        Me.lblAMInfoCat3.Size = New System.Drawing.Size(48, 23)
        Me.lblAMInfoCat3.TabIndex = 6
        Me.lblAMInfoCat3.Text = "Cat 3:"
        Me.lblAMInfoCat3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAMInfoCat2
        '
        Me.lblAMInfoCat2.Location = New System.Drawing.Point(8, 87)
        Me.lblAMInfoCat2.Name = "lblAMInfoCat2"
        Me.lblAMInfoCat2.Size = New System.Drawing.Size(48, 23)
        Me.lblAMInfoCat2.TabIndex = 4
        Me.lblAMInfoCat2.Text = "Cat 2:"
        Me.lblAMInfoCat2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAMInfoCat1
        '
        Me.lblAMInfoCat1.Location = New System.Drawing.Point(8, 64)
        Me.lblAMInfoCat1.Name = "lblAMInfoCat1"
        Me.lblAMInfoCat1.Size = New System.Drawing.Size(48, 23)
        Me.lblAMInfoCat1.TabIndex = 2
        Me.lblAMInfoCat1.Text = "Cat 1:"
        Me.lblAMInfoCat1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAMInfoName
        '
        Me.txtAMInfoName.Location = New System.Drawing.Point(56, 24)
        Me.txtAMInfoName.MaxLength = 16
        Me.txtAMInfoName.Name = "txtAMInfoName"
        Me.txtAMInfoName.Size = New System.Drawing.Size(120, 20)
        Me.txtAMInfoName.TabIndex = 1
        Me.txtAMInfoName.Text = ""
        '
        'lblAMInfoName
        '
        Me.lblAMInfoName.Location = New System.Drawing.Point(8, 24)
        Me.lblAMInfoName.Name = "lblAMInfoName"
        Me.lblAMInfoName.Size = New System.Drawing.Size(48, 23)
        Me.lblAMInfoName.TabIndex = 0
        Me.lblAMInfoName.Text = "Name:"
        Me.lblAMInfoName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lvwAM
        '
        Me.lvwAM.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colAMSpacer, Me.colAMFrequency, Me.colAMName, Me.colAMCategory1, Me.colAMCategory2, Me.colAMCategory3, Me.colAMCategory4})
        Me.lvwAM.FullRowSelect = True
        Me.lvwAM.GridLines = True
        Me.lvwAM.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwAM.HideSelection = False
        Me.lvwAM.LabelWrap = False
        Me.lvwAM.Location = New System.Drawing.Point(8, 8)
        Me.lvwAM.MultiSelect = False
        Me.lvwAM.Name = "lvwAM"
        Me.lvwAM.Size = New System.Drawing.Size(520, 360)
        Me.lvwAM.TabIndex = 0
        Me.lvwAM.View = System.Windows.Forms.View.Details
        '
        'colAMSpacer
        '
        Me.colAMSpacer.Text = ""
        Me.colAMSpacer.Width = 0
        '
        'colAMFrequency
        '
        Me.colAMFrequency.Text = "Freq"
        Me.colAMFrequency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colAMFrequency.Width = 48
        '
        'colAMName
        '
        Me.colAMName.Text = "Name"
        Me.colAMName.Width = 122
        '
        'colAMCategory1
        '
        Me.colAMCategory1.Text = "Category 1"
        Me.colAMCategory1.Width = 110
        '
        'colAMCategory2
        '
        Me.colAMCategory2.Text = "Category 2"
        Me.colAMCategory2.Width = 110
        '
        'colAMCategory3
        '
        Me.colAMCategory3.Text = "Category 3"
        Me.colAMCategory3.Width = 110
        '
        'colAMCategory4
        '
        Me.colAMCategory4.Text = "Category 4"
        Me.colAMCategory4.Width = 110
        '
        'tabCategories
        '
        Me.tabCategories.Controls.Add(Me.btnCategoryOnOff)
        Me.tabCategories.Controls.Add(Me.btnCategoryRename)
        Me.tabCategories.Controls.Add(Me.btnCategoryDelete)
        Me.tabCategories.Controls.Add(Me.btnCategoryAdd)
        Me.tabCategories.Controls.Add(Me.lvwCategories)
        Me.tabCategories.Location = New System.Drawing.Point(4, 22)
        Me.tabCategories.Name = "tabCategories"
        Me.tabCategories.Size = New System.Drawing.Size(724, 378)
        Me.tabCategories.TabIndex = 11
        Me.tabCategories.Text = "Categories"
        '
        'btnCategoryOnOff
        '
        Me.btnCategoryOnOff.Location = New System.Drawing.Point(456, 32)
        Me.btnCategoryOnOff.Name = "btnCategoryOnOff"
        Me.btnCategoryOnOff.TabIndex = 1
        Me.btnCategoryOnOff.Text = "On/Off"
        '
        'btnCategoryRename
        '
        Me.btnCategoryRename.Location = New System.Drawing.Point(456, 64)
        Me.btnCategoryRename.Name = "btnCategoryRename"
        Me.btnCategoryRename.TabIndex = 2
        Me.btnCategoryRename.Text = "Rename"
        '
        'btnCategoryDelete
        '
        Me.btnCategoryDelete.Location = New System.Drawing.Point(456, 96)
        Me.btnCategoryDelete.Name = "btnCategoryDelete"
        Me.btnCategoryDelete.TabIndex = 3
        Me.btnCategoryDelete.Text = "Delete"
        '
        'btnCategoryAdd
        '
        Me.btnCategoryAdd.Location = New System.Drawing.Point(456, 136)
        Me.btnCategoryAdd.Name = "btnCategoryAdd"
        Me.btnCategoryAdd.TabIndex = 4
        Me.btnCategoryAdd.Text = "Add"
        '
        'lvwCategories
        '
        Me.lvwCategories.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colCategoryName, Me.colCategoryStatus, Me.colCategoryUsed})
        Me.lvwCategories.FullRowSelect = True
        Me.lvwCategories.GridLines = True
        Me.lvwCategories.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwCategories.HideSelection = False
        listViewItem3.Tag = "1"
        Me.lvwCategories.Items.AddRange(New System.Windows.Forms.ListViewItem() {listViewItem3})
        Me.lvwCategories.LabelWrap = False
        Me.lvwCategories.Location = New System.Drawing.Point(197, 8)
        Me.lvwCategories.MultiSelect = False
        Me.lvwCategories.Name = "lvwCategories"
        Me.lvwCategories.Size = New System.Drawing.Size(248, 360)
        Me.lvwCategories.TabIndex = 0
        Me.lvwCategories.View = System.Windows.Forms.View.Details
        '
        'colCategoryName
        '
        Me.colCategoryName.Text = "Name"
        Me.colCategoryName.Width = 135
        '
        'colCategoryStatus
        '
        Me.colCategoryStatus.Text = "Status"
        Me.colCategoryStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colCategoryStatus.Width = 46
        '
        'colCategoryUsed
        '
        Me.colCategoryUsed.Text = "Used"
        Me.colCategoryUsed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colCategoryUsed.Width = 41
        '
        'tabPresetsXM
        '
        Me.tabPresetsXM.Controls.Add(Me.btnXMPresetReset)
        Me.tabPresetsXM.Controls.Add(Me.btnXMPresetBankRename)
        Me.tabPresetsXM.Controls.Add(Me.btnXMPresetBankErase)
        Me.tabPresetsXM.Controls.Add(Me.btnXMPresetBankAdd)
        Me.tabPresetsXM.Controls.Add(Me.grpXMPresetInfo)
        Me.tabPresetsXM.Controls.Add(Me.lvwXMPresets)
        Me.tabPresetsXM.Controls.Add(Me.btnXMPresetRetrieve)
        Me.tabPresetsXM.Location = New System.Drawing.Point(4, 22)
        Me.tabPresetsXM.Name = "tabPresetsXM"
        Me.tabPresetsXM.Size = New System.Drawing.Size(724, 378)
        Me.tabPresetsXM.TabIndex = 12
        Me.tabPresetsXM.Text = "XM Presets"
        '
        'btnXMPresetReset
        '
        Me.btnXMPresetReset.Location = New System.Drawing.Point(408, 344)
        Me.btnXMPresetReset.Name = "btnXMPresetReset"
        Me.btnXMPresetReset.Size = New System.Drawing.Size(104, 23)
        Me.btnXMPresetReset.TabIndex = 9
        Me.btnXMPresetReset.Text = "Reset Presets"
        '
        'btnXMPresetBankRename
        '
        Me.btnXMPresetBankRename.Location = New System.Drawing.Point(120, 344)
        Me.btnXMPresetBankRename.Name = "btnXMPresetBankRename"
        Me.btnXMPresetBankRename.Size = New System.Drawing.Size(104, 23)
        Me.btnXMPresetBankRename.TabIndex = 7
        Me.btnXMPresetBankRename.Text = "Rename Bank"
        '
        'btnXMPresetBankErase
        '
        Me.btnXMPresetBankErase.Location = New System.Drawing.Point(232, 344)
        Me.btnXMPresetBankErase.Name = "btnXMPresetBankErase"
        Me.btnXMPresetBankErase.Size = New System.Drawing.Size(104, 23)
        Me.btnXMPresetBankErase.TabIndex = 8
        Me.btnXMPresetBankErase.Text = "Erase Bank"
        '
        'btnXMPresetBankAdd
        '
        Me.btnXMPresetBankAdd.Location = New System.Drawing.Point(8, 344)
        Me.btnXMPresetBankAdd.Name = "btnXMPresetBankAdd"
        Me.btnXMPresetBankAdd.Size = New System.Drawing.Size(104, 23)
        Me.btnXMPresetBankAdd.TabIndex = 6
        Me.btnXMPresetBankAdd.Text = "Add Bank"
        '
        'grpXMPresetInfo
        '
        Me.grpXMPresetInfo.Controls.Add(Me.cboXMPresetInfoName)
        Me.grpXMPresetInfo.Controls.Add(Me.grpXMPresetInfoAdvanced)
        Me.grpXMPresetInfo.Controls.Add(Me.btnXMPresetInfoErase)
        Me.grpXMPresetInfo.Controls.Add(Me.lblXMPresetInfoName)
        Me.grpXMPresetInfo.Controls.Add(Me.chkXMPresetInfoMono)
        Me.grpXMPresetInfo.Enabled = False
        Me.grpXMPresetInfo.Location = New System.Drawing.Point(520, 8)
        Me.grpXMPresetInfo.Name = "grpXMPresetInfo"
        Me.grpXMPresetInfo.Size = New System.Drawing.Size(200, 280)
        Me.grpXMPresetInfo.TabIndex = 2
        Me.grpXMPresetInfo.TabStop = False
        Me.grpXMPresetInfo.Text = "Preset Information"
        '
        'cboXMPresetInfoName
        '
        Me.cboXMPresetInfoName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboXMPresetInfoName.Location = New System.Drawing.Point(56, 24)
        Me.cboXMPresetInfoName.Name = "cboXMPresetInfoName"
        Me.cboXMPresetInfoName.Size = New System.Drawing.Size(136, 20)
        Me.cboXMPresetInfoName.TabIndex = 8
        '
        'grpXMPresetInfoAdvanced
        '
        Me.grpXMPresetInfoAdvanced.Controls.Add(Me.txtXMPresetInfoLevel)
        Me.grpXMPresetInfoAdvanced.Controls.Add(Me.tbcXMPresetInfoLevel)
        Me.grpXMPresetInfoAdvanced.Controls.Add(Me.lblXMPresetInfoLevel)
        Me.grpXMPresetInfoAdvanced.Location = New System.Drawing.Point(16, 104)
        Me.grpXMPresetInfoAdvanced.Name = "grpXMPresetInfoAdvanced"
        Me.grpXMPresetInfoAdvanced.Size = New System.Drawing.Size(168, 168)
        Me.grpXMPresetInfoAdvanced.TabIndex = 6
        Me.grpXMPresetInfoAdvanced.TabStop = False
        Me.grpXMPresetInfoAdvanced.Text = "Advanced"
        '
        'txtXMPresetInfoLevel
        '
        Me.txtXMPresetInfoLevel.BackColor = System.Drawing.SystemColors.Control
        Me.txtXMPresetInfoLevel.Location = New System.Drawing.Point(60, 144)
        Me.txtXMPresetInfoLevel.Name = "txtXMPresetInfoLevel"
        Me.txtXMPresetInfoLevel.ReadOnly = True
        Me.txtXMPresetInfoLevel.Size = New System.Drawing.Size(48, 20)
        Me.txtXMPresetInfoLevel.TabIndex = 5
        Me.txtXMPresetInfoLevel.TabStop = False
        Me.txtXMPresetInfoLevel.Text = "0 dB"
        Me.txtXMPresetInfoLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbcXMPresetInfoLevel
        '
        Me.tbcXMPresetInfoLevel.LargeChange = 6
        Me.tbcXMPresetInfoLevel.Location = New System.Drawing.Point(60, 40)
        Me.tbcXMPresetInfoLevel.Maximum = 6
        Me.tbcXMPresetInfoLevel.Minimum = -6
        Me.tbcXMPresetInfoLevel.Name = "tbcXMPresetInfoLevel"
        Me.tbcXMPresetInfoLevel.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbcXMPresetInfoLevel.Size = New System.Drawing.Size(45, 104)
        Me.tbcXMPresetInfoLevel.TabIndex = 4
        Me.tbcXMPresetInfoLevel.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'lblXMPresetInfoLevel
        '
        Me.lblXMPresetInfoLevel.Location = New System.Drawing.Point(64, 16)
        Me.lblXMPresetInfoLevel.Name = "lblXMPresetInfoLevel"
        Me.lblXMPresetInfoLevel.Size = New System.Drawing.Size(40, 23)
        Me.lblXMPresetInfoLevel.TabIndex = 3
        Me.lblXMPresetInfoLevel.Text = "Level"
        Me.lblXMPresetInfoLevel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnXMPresetInfoErase
        '
        Me.btnXMPresetInfoErase.Location = New System.Drawing.Point(48, 72)
        Me.btnXMPresetInfoErase.Name = "btnXMPresetInfoErase"
        Me.btnXMPresetInfoErase.Size = New System.Drawing.Size(96, 23)
        Me.btnXMPresetInfoErase.TabIndex = 7
        Me.btnXMPresetInfoErase.Text = "Erase Preset"
        '
        'lblXMPresetInfoName
        '
        Me.lblXMPresetInfoName.Location = New System.Drawing.Point(8, 24)
        Me.lblXMPresetInfoName.Name = "lblXMPresetInfoName"
        Me.lblXMPresetInfoName.Size = New System.Drawing.Size(48, 23)
        Me.lblXMPresetInfoName.TabIndex = 0
        Me.lblXMPresetInfoName.Text = "Name: "
        Me.lblXMPresetInfoName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkXMPresetInfoMono
        '
        Me.chkXMPresetInfoMono.Location = New System.Drawing.Point(72, 48)
        Me.chkXMPresetInfoMono.Name = "chkXMPresetInfoMono"
        Me.chkXMPresetInfoMono.Size = New System.Drawing.Size(64, 24)
        Me.chkXMPresetInfoMono.TabIndex = 0
        Me.chkXMPresetInfoMono.Text = "Mono"
        '
        'lvwXMPresets
        '
        Me.lvwXMPresets.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colXMBank, Me.colXMNumber, Me.colXMName, Me.colXMChannel, Me.colXMMono, Me.colXMLevel})
        Me.lvwXMPresets.FullRowSelect = True
        Me.lvwXMPresets.GridLines = True
        Me.lvwXMPresets.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwXMPresets.HideSelection = False
        listViewItem4.Tag = "0"
        Me.lvwXMPresets.Items.AddRange(New System.Windows.Forms.ListViewItem() {listViewItem4})
        Me.lvwXMPresets.LabelWrap = False
        Me.lvwXMPresets.Location = New System.Drawing.Point(8, 8)
        Me.lvwXMPresets.MultiSelect = False
        Me.lvwXMPresets.Name = "lvwXMPresets"
        Me.lvwXMPresets.Size = New System.Drawing.Size(504, 328)
        Me.lvwXMPresets.TabIndex = 1
        Me.lvwXMPresets.View = System.Windows.Forms.View.Details
        '
        'colXMBank
        '
        Me.colXMBank.Text = "Bank"
        Me.colXMBank.Width = 109
        '
        'colXMNumber
        '
        Me.colXMNumber.Text = "#"
        Me.colXMNumber.Width = 20
        '
        'colXMName
        '
        Me.colXMName.Text = "Name"
        Me.colXMName.Width = 110
        '
        'colXMChannel
        '
        Me.colXMChannel.Text = "Channel"
        Me.colXMChannel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colXMChannel.Width = 64
        '
        'colXMMono
        '
        Me.colXMMono.Text = "Mono"
        Me.colXMMono.Width = 40
        '
        'colXMLevel
        '
        Me.colXMLevel.Text = "Level"
        Me.colXMLevel.Width = 42
        '
        'btnXMPresetRetrieve
        '
        Me.btnXMPresetRetrieve.Location = New System.Drawing.Point(544, 296)
        Me.btnXMPresetRetrieve.Name = "btnXMPresetRetrieve"
        Me.btnXMPresetRetrieve.Size = New System.Drawing.Size(152, 40)
        Me.btnXMPresetRetrieve.TabIndex = 9
        Me.btnXMPresetRetrieve.Text = "Get XM Channel List from Tuner"
        '
        'tabUpdateSystem
        '
        Me.tabUpdateSystem.Controls.Add(Me.btnUpdateSystem)
        Me.tabUpdateSystem.Location = New System.Drawing.Point(4, 22)
        Me.tabUpdateSystem.Name = "tabUpdateSystem"
        Me.tabUpdateSystem.Size = New System.Drawing.Size(724, 378)
        Me.tabUpdateSystem.TabIndex = 5
        Me.tabUpdateSystem.Text = "Update System"
        Me.tabUpdateSystem.Visible = False
        '
        'btnUpdateSystem
        '
        Me.btnUpdateSystem.Location = New System.Drawing.Point(284, 165)
        Me.btnUpdateSystem.Name = "btnUpdateSystem"
        Me.btnUpdateSystem.Size = New System.Drawing.Size(156, 48)
        Me.btnUpdateSystem.TabIndex = 0
        Me.btnUpdateSystem.Text = "Download Update to Tuner"
        '
        'dlgOpenFileConfig
        '
        Me.dlgOpenFileConfig.CheckFileExists = False
        Me.dlgOpenFileConfig.DefaultExt = "t2gc"
        Me.dlgOpenFileConfig.Filter = "T2G Tuner Config|*.t2gc"
        Me.dlgOpenFileConfig.Title = "Open T2G Tuner Configurarion File"
        '
        'dlgSaveFileConfig
        '
        Me.dlgSaveFileConfig.DefaultExt = "t2gc"
        Me.dlgSaveFileConfig.Filter = "T2G Config|*.t2gc"
        Me.dlgSaveFileConfig.Title = "Save T2G Tuner Configuration File"
        '
        'fclsMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(740, 459)
        Me.Controls.Add(Me.tclMain)
        Me.Controls.Add(Me.staStatus)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnBack)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mnuMain
        Me.Name = "fclsMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NorlaNor Tuner Configurator"
        CType(Me.sbpStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpMemory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tclMain.ResumeLayout(False)
        Me.tabStart.ResumeLayout(False)
        Me.tabConfig.ResumeLayout(False)
        Me.grpConfigRegion.ResumeLayout(False)
        CType(Me.nudConfigAMStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudConfigAMMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudConfigAMMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudConfigFMStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudConfigFMMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudConfigFMMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConfigAudio.ResumeLayout(False)
        CType(Me.tbcConfigAudioBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbcConfigAudioTrebleEQ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbcConfigAudioBassEQ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbcConfigAudioLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConfigAux.ResumeLayout(False)
        CType(Me.tbcConfigAuxGain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConfigTuning.ResumeLayout(False)
        Me.grpConfigTuningLevels.ResumeLayout(False)
        Me.grpConfigNorlaNorNet.ResumeLayout(False)
        Me.tabPresetsFM.ResumeLayout(False)
        Me.grpPresetInfo.ResumeLayout(False)
        Me.grpPresetInfoAdvanced.ResumeLayout(False)
        CType(Me.tbcPresetInfoLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPresetInfoFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFMFreqs.ResumeLayout(False)
        Me.grpFMInfo.ResumeLayout(False)
        Me.tabAMFreqs.ResumeLayout(False)
        Me.grpAMInfo.ResumeLayout(False)
        Me.tabCategories.ResumeLayout(False)
        Me.tabPresetsXM.ResumeLayout(False)
        Me.grpXMPresetInfo.ResumeLayout(False)
        Me.grpXMPresetInfoAdvanced.ResumeLayout(False)
        CType(Me.tbcXMPresetInfoLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabUpdateSystem.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
