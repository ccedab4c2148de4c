' Declares the main form's controls as Friend WithEvents fields, so handlers bound with Handles
' clauses follow whichever control each field holds, and keeps private state for printing and for
' the FM and AM frequency lists. Startup.Start creates the one instance in g_objMain only after it
' has set g_strDirectory, g_keyUser, g_boolAdvancedView, g_boolAtNorlaNor and g_objConfigData, so
' all of them are ready while this form is constructed. The splash form is shown and painted
' before the constructor runs and is closed only after this form's Show. Application.Run then
' keeps the message loop going and ends it when this form closes.
Partial Public Class fclsMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Because every field here is WithEvents, assigning a different control to one moves its
    ''' Handles-clause handlers from the old control to the new one, and setting it to Nothing
    ''' leaves those handlers attached to nothing.
    ''' </summary>
    Friend WithEvents tabUpdateSystem As System.Windows.Forms.TabPage
    Friend WithEvents cbxConfigTuningLevelWX As System.Windows.Forms.ComboBox
    Friend WithEvents lblConfigTuningLevelWX As System.Windows.Forms.Label
    Friend WithEvents grpConfigAux As System.Windows.Forms.GroupBox
    Friend WithEvents chkConfigAuxEnable As System.Windows.Forms.CheckBox
    Friend WithEvents txtConfigAuxGain As System.Windows.Forms.TextBox
    Friend WithEvents tbcConfigAuxGain As System.Windows.Forms.TrackBar
    Friend WithEvents lblConfigAuxGain As System.Windows.Forms.Label
    Friend WithEvents grpConfigAudio As System.Windows.Forms.GroupBox
    Friend WithEvents txtConfigAudioBalance As System.Windows.Forms.TextBox
    Friend WithEvents txtConfigAudioTrebleEQ As System.Windows.Forms.TextBox
    Friend WithEvents txtConfigAudioBassEQ As System.Windows.Forms.TextBox
    Friend WithEvents txtConfigAudioLevel As System.Windows.Forms.TextBox
    Friend WithEvents tbcConfigAudioBalance As System.Windows.Forms.TrackBar
    Friend WithEvents lblConfigAudioBalance As System.Windows.Forms.Label
    Friend WithEvents tbcConfigAudioTrebleEQ As System.Windows.Forms.TrackBar
    Friend WithEvents lblConfigAudioTrebleEQ As System.Windows.Forms.Label
    Friend WithEvents btnCategoryDelete As System.Windows.Forms.Button
    Friend WithEvents lvwCategories As System.Windows.Forms.ListView
    Friend WithEvents btnCategoryRename As System.Windows.Forms.Button
    Friend WithEvents btnCategoryAdd As System.Windows.Forms.Button
    Friend WithEvents mnuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents tbcConfigAudioBassEQ As System.Windows.Forms.TrackBar
    Friend WithEvents lblConfigAudioBassEQ As System.Windows.Forms.Label
    Friend WithEvents tbcConfigAudioLevel As System.Windows.Forms.TrackBar
    Friend WithEvents sbpMemory As System.Windows.Forms.StatusBarPanel
    Friend WithEvents lblConfigAudioLevel As System.Windows.Forms.Label
    Friend WithEvents lblConfigBrightness As System.Windows.Forms.Label
    Friend WithEvents cbxConfigBrightness As System.Windows.Forms.ComboBox
    Friend WithEvents tabConfig As System.Windows.Forms.TabPage
    Friend WithEvents lblPresetInfoName As System.Windows.Forms.Label
    Friend WithEvents grpPresetInfo As System.Windows.Forms.GroupBox
    Friend WithEvents txtPresetInfoName As System.Windows.Forms.TextBox
    Friend WithEvents tabFMFreqs As System.Windows.Forms.TabPage
    Friend WithEvents btnPresetInfoErase As System.Windows.Forms.Button
    Friend WithEvents lblPresetInfoBand As System.Windows.Forms.Label
    Friend WithEvents cbxPresetInfoBand As System.Windows.Forms.ComboBox
    Friend WithEvents tabAMFreqs As System.Windows.Forms.TabPage
    Friend WithEvents lblPresetInfoHighCut As System.Windows.Forms.Label
    Friend WithEvents cbxPresetInfoHighCut As System.Windows.Forms.ComboBox
    Friend WithEvents grpPresetInfoAdvanced As System.Windows.Forms.GroupBox
    Friend WithEvents cbxConfigNorlaNorNetTunerB As System.Windows.Forms.ComboBox
    Friend WithEvents chkPresetInfoMono As System.Windows.Forms.CheckBox
    Friend WithEvents txtPresetInfoLevel As System.Windows.Forms.TextBox
    Friend WithEvents tbcPresetInfoLevel As System.Windows.Forms.TrackBar
    Friend WithEvents lblConfigNorlaNorNetTunerB As System.Windows.Forms.Label
    Friend WithEvents lblPresetInfoLevel As System.Windows.Forms.Label
    Friend WithEvents cbxConfigNorlaNorNetTunerA As System.Windows.Forms.ComboBox
    Friend WithEvents lblConfigNorlaNorNetTunerA As System.Windows.Forms.Label
    Friend WithEvents colNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents colBank As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblConfigRegion As System.Windows.Forms.Label
    Friend WithEvents cbxConfigRegion As System.Windows.Forms.ComboBox
    Friend WithEvents btnPresetBankAdd As System.Windows.Forms.Button
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkConfigAutoOn As System.Windows.Forms.CheckBox
    Friend WithEvents colBand As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFrequency As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkConfigTuningFine As System.Windows.Forms.CheckBox
    Friend WithEvents lvwFM As System.Windows.Forms.ListView
    Friend WithEvents lblConfigTuningLevelFM As System.Windows.Forms.Label
    Friend WithEvents mnuFileOpen As System.Windows.Forms.MenuItem
    Friend WithEvents nudPresetInfoFrequency As System.Windows.Forms.NumericUpDown
    Friend WithEvents colFMFrequency As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents lblPresetInfoFrequency As System.Windows.Forms.Label
    Friend WithEvents cbxConfigTuningLevelFM As System.Windows.Forms.ComboBox
    Friend WithEvents mnuFileSave As System.Windows.Forms.MenuItem
    Friend WithEvents colFMName As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents staStatus As System.Windows.Forms.StatusBar
    Friend WithEvents cbxConfigTuningLevelAM As System.Windows.Forms.ComboBox
    Friend WithEvents colFMCategory1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnPresetBankRename As System.Windows.Forms.Button
    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents colFMCategory2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents grpConfigNorlaNorNet As System.Windows.Forms.GroupBox
    Friend WithEvents grpConfigNuVoNet As System.Windows.Forms.GroupBox
    Friend WithEvents lblConfigTuningLevelAM As System.Windows.Forms.Label
    Friend WithEvents colAMSpacer As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwAM As System.Windows.Forms.ListView
    Friend WithEvents lblAMInfoName As System.Windows.Forms.Label
    Friend WithEvents colAMName As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuViewStartSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents colXMChannel As System.Windows.Forms.ColumnHeader
    Friend WithEvents colXMName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkPresetInfoFavorite As System.Windows.Forms.CheckBox
    Friend WithEvents colFavorite As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnPresetInfoRetrieve As System.Windows.Forms.Button
    Friend WithEvents cbxPresetInfoStationDAB As System.Windows.Forms.ComboBox
    Friend WithEvents mnuFileExitSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents cbxPresetInfoStationSirius As System.Windows.Forms.ComboBox
    Friend WithEvents lblPresetInfoStation As System.Windows.Forms.Label
    Friend WithEvents colAMCategory1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkConfigDisableSiriusB As System.Windows.Forms.CheckBox
    Friend WithEvents chkConfigDisableSiriusA As System.Windows.Forms.CheckBox
    Friend WithEvents chkConfigDisableFM As System.Windows.Forms.CheckBox
    Friend WithEvents cbxConfigAntennaX As System.Windows.Forms.ComboBox
    Friend WithEvents chkConfigDisableWX As System.Windows.Forms.CheckBox
    Friend WithEvents chkConfigDisableAM As System.Windows.Forms.CheckBox
    Friend WithEvents colXMNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkConfigAntennaCheck As System.Windows.Forms.CheckBox
    Friend WithEvents colXMBank As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnXMPresetRetrieve As System.Windows.Forms.Button
    Friend WithEvents chkXMPresetInfoMono As System.Windows.Forms.CheckBox
    Friend WithEvents btnXMPresetReset As System.Windows.Forms.Button
    Friend WithEvents btnXMPresetBankAdd As System.Windows.Forms.Button
    Friend WithEvents btnXMPresetBankErase As System.Windows.Forms.Button
    Friend WithEvents btnXMPresetBankRename As System.Windows.Forms.Button
    Friend WithEvents mnuHelpAboutSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents btnPresetReset As System.Windows.Forms.Button
    Friend WithEvents cboXMPresetInfoName As System.Windows.Forms.ComboBox
    Friend WithEvents btnXMPresetInfoErase As System.Windows.Forms.Button
    Friend WithEvents lblXMPresetInfoLevel As System.Windows.Forms.Label
    Friend WithEvents tbcXMPresetInfoLevel As System.Windows.Forms.TrackBar
    Friend WithEvents txtXMPresetInfoLevel As System.Windows.Forms.TextBox
    Friend WithEvents grpXMPresetInfoAdvanced As System.Windows.Forms.GroupBox
    Friend WithEvents lblXMPresetInfoName As System.Windows.Forms.Label
    Friend WithEvents grpXMPresetInfo As System.Windows.Forms.GroupBox
    Friend WithEvents colXMLevel As System.Windows.Forms.ColumnHeader
    Friend WithEvents colXMMono As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwXMPresets As System.Windows.Forms.ListView
    Friend WithEvents mnuViewPresetsXM As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewPresetsFM As System.Windows.Forms.MenuItem
    Friend WithEvents tabPresetsXM As System.Windows.Forms.TabPage
    Friend WithEvents tabPresetsFM As System.Windows.Forms.TabPage
    ''' <summary>
    ''' By the time the form is built, g_objConfigData already holds a configuration for the
    ''' DefaultModel value under the user's registry key, or for Models.T2DFG when that value is
    ''' absent.
    ''' </summary>
    Friend WithEvents cbxConfigModel As System.Windows.Forms.ComboBox
    Friend WithEvents btnStartRetrieve As System.Windows.Forms.Button
    Friend WithEvents lblConfigModel As System.Windows.Forms.Label
    Friend WithEvents lnkAMInfoRadioLocator As System.Windows.Forms.LinkLabel
    Friend WithEvents dlgSaveFileConfig As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lnkFMInfoRadioLocator As System.Windows.Forms.LinkLabel
    Friend WithEvents txtAMInfoName As System.Windows.Forms.TextBox
    Friend WithEvents mnuViewTestSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents colAMFrequency As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCategoryName As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblAMInfoCat1 As System.Windows.Forms.Label
    Friend WithEvents colAMCategory2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAMCategory3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAMCategory4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwPresets As System.Windows.Forms.ListView
    Friend WithEvents mnuFileSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewConfig As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewCategories As System.Windows.Forms.MenuItem
    Friend WithEvents btnBack As System.Windows.Forms.Button
    ''' <summary>
    ''' The Startup summary ties this item to in-house mode. g_boolAtNorlaNor is set before New
    ''' fclsMain runs, and only a command-line argument equal to "/inhouse" as a whole, matched
    ''' case-sensitively by Array.IndexOf, turns it on.
    ''' </summary>
    Friend WithEvents mnuViewTest As System.Windows.Forms.MenuItem
    Friend WithEvents colFMCategory3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents grpConfigTuning As System.Windows.Forms.GroupBox
    Friend WithEvents colFMCategory4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFMSpacer As System.Windows.Forms.ColumnHeader
    Friend WithEvents grpFMInfo As System.Windows.Forms.GroupBox
    Friend WithEvents txtFMInfoName As System.Windows.Forms.TextBox
    Friend WithEvents chkConfigTuningDisableNoiseBlanking As System.Windows.Forms.CheckBox
    Friend WithEvents lblFMInfoName As System.Windows.Forms.Label
    Friend WithEvents lblFMInfoCat1 As System.Windows.Forms.Label
    Friend WithEvents tclMain As System.Windows.Forms.TabControl
    Friend WithEvents tabCategories As System.Windows.Forms.TabPage
    Friend WithEvents mnuFilePrint As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFilePrintSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents lblFMInfoCat2 As System.Windows.Forms.Label
    Friend WithEvents lblFMInfoCat3 As System.Windows.Forms.Label
    Friend WithEvents lblFMInfoCat4 As System.Windows.Forms.Label
    Friend WithEvents cbxFMInfoCat1 As System.Windows.Forms.ComboBox
    Friend WithEvents grpConfigTuningLevels As System.Windows.Forms.GroupBox
    Friend WithEvents cbxFMInfoCat2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxFMInfoCat3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxFMInfoCat4 As System.Windows.Forms.ComboBox
    Friend WithEvents mnuViewFMFreqs As System.Windows.Forms.MenuItem
    Friend WithEvents colCategoryStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuViewAMFreqs As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewUpdateSystem As MenuItem
    Friend WithEvents mnuHelpUpdateInformation As MenuItem
    Friend WithEvents mnuFile As MenuItem
    Friend WithEvents colCategoryUsed As ColumnHeader
    Friend WithEvents mnuView As MenuItem
    Friend WithEvents mnuViewAdvanced As MenuItem
    Friend WithEvents btnPresetBankErase As Button
    Friend WithEvents colMono As ColumnHeader
    Friend WithEvents colHighCut As ColumnHeader
    Friend WithEvents lblAMInfoCat2 As Label
    Friend WithEvents lblAMInfoCat3 As Label
    Friend WithEvents btnConfigReset As Button
    Friend WithEvents lblAMInfoCat4 As Label
    Friend WithEvents colLevel As ColumnHeader
    Friend WithEvents cbxAMInfoCat1 As ComboBox
    Friend WithEvents lblConfigAMMin As Label
    Friend WithEvents cbxAMInfoCat2 As ComboBox
    Friend WithEvents lblConfigAMMax As Label
    Friend WithEvents cbxAMInfoCat3 As ComboBox
    Friend WithEvents btnUpdateSystem As Button
    Friend WithEvents grpConfigRegion As GroupBox
    Friend WithEvents lblConfigAMStep As Label
    Friend WithEvents dlgOpenFileConfig As OpenFileDialog
    Friend WithEvents nudConfigAMMin As NumericUpDown
    Friend WithEvents nudConfigAMMax As NumericUpDown
    Friend WithEvents nudConfigAMStep As NumericUpDown
    Friend WithEvents nudConfigFMStep As NumericUpDown
    Friend WithEvents nudConfigFMMax As NumericUpDown
    Friend WithEvents nudConfigFMMin As NumericUpDown
    Friend WithEvents btnFMInfoClear As Button
    Friend WithEvents lblConfigFMStep As Label
    Friend WithEvents mnuViewStart As MenuItem
    Friend WithEvents btnCategoryOnOff As Button
    Friend WithEvents grpAMInfo As GroupBox
    Friend WithEvents btnAMInfoClear As Button
    Friend WithEvents cbxAMInfoCat4 As ComboBox
    Friend WithEvents lblConfigFMMax As Label
    Friend WithEvents lblStartOr As Label
    Friend WithEvents lblConfigFMMin As Label
    Friend WithEvents btnStartLoad As Button
    Friend WithEvents cbxConfigPreEmphasis As ComboBox
    Friend WithEvents tabStart As TabPage
    Friend WithEvents lblConfigPreEmphasis As Label
    Private components As System.ComponentModel.IContainer
#End Region

#Region "   Routine Variables   "
    'print variables
    Private m_intPrintPage As Integer   'print page number: 1 = config settings, 2 to 11 = presets, 12 = done
    Private m_intPrintBank As Integer

    'FM tuning range variables
    Private decFMMin As Decimal     'FM list grid (min, max, step) set by FMFill; FMUpdate uses it to find a row
    ''' <summary>
    ''' Decimal keeps steps such as 0.1 exact. Ten additions of 0.1 give exactly 1.0, where Double
    ''' gives 0.9999999999999999, so values reached by stepping from decFMMin stay exactly on the
    ''' grid.
    ''' </summary>
    Private decFMMax As Decimal
    Private decFMInc As Decimal
    ''' <summary>
    ''' The AM grid is held apart from the FM one, so filling either list leaves the other's row
    ''' lookup unchanged.
    ''' </summary>
    Private decAMMin As Decimal     'AM list grid (min, max, step) set by AMFill; AMUpdate uses it to find a row
    Private decAMMax As Decimal
    Private decAMInc As Decimal

#End Region

End Class
