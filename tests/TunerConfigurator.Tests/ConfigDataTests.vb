Option Strict On

Imports System.IO

''' <summary>
''' The configuration model: file, raw images, presets, categories and firmware. The tests share
''' the globals, so they live in one class and run one after the other.
''' </summary>
Public Class ConfigDataTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh temporary root is made for each instance of the class, and xUnit builds a new
    ''' instance for every test, so no test sees files left by another.
    ''' </summary>
    Private ReadOnly m_strDir As String

    Public Sub New()
        m_strDir = Path.Combine(Path.GetTempPath(), "t2cfg_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(m_strDir, "Config"))
        Directory.CreateDirectory(Path.Combine(m_strDir, "Firmware"))
        ' Every path the configuration code builds from the globals now lands under this root:
        ' ConfigPath below and the Firmware folder read by FirmwareComesFromTheNewestFile.
        Globals.g_strDirectory = m_strDir
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Attributes are reset first because ReadOnlyFileIsNotWritten leaves a read-only file, and
        ' the recursive delete can refuse to remove it.
        For Each strFile As String In Directory.GetFiles(m_strDir, "*", SearchOption.AllDirectories)
            File.SetAttributes(strFile, FileAttributes.Normal)
        Next
        Directory.Delete(m_strDir, True)
    End Sub

    Private Function ConfigPath(ByVal strName As String) As String
        ' For example, "Locked" becomes <root>\Config\Locked.t2gc.
        Return Path.Combine(m_strDir, "Config", strName & ".t2gc")
    End Function

    <Fact>
    Public Sub SaveThenOpenKeepsEveryModel()
        ' Each supported model is saved under its own name and opened into a T2DFG instance, so
        ' the model check proves Open takes the model from the file.
        For Each objModel As Models In Globals.ModelSupportedList
            Dim a As New clsConfigData(objModel, "")
            a.ConfigFM.intAuxGain = 7
            a.ConfigX.bytAntennaCheck = clsConfigData.clsConfigX.AntennaSettings.ForceOff
            a.PresetX(3, 17).strName = "Station"
            a.strCategory(9) = "Talk"
            a.Save(ConfigPath(objModel.ToString()))

            Dim b As New clsConfigData(Models.T2DFG, "")
            Assert.True(b.Open(ConfigPath(objModel.ToString())))
            Assert.Equal(objModel, b.Model)
            ' The description equals the file's base name, which here is the model name.
            Assert.Equal(objModel.ToString(), b.Description)
            Assert.Equal(7, b.ConfigFM.intAuxGain)
            ' ForceOff is checked as the byte 2 that it round-trips to.
            Assert.Equal(CByte(2), b.ConfigX.bytAntennaCheck)
            Assert.Equal("Station", b.PresetX(3, 17).strName)
            Assert.Equal("Talk", b.strCategory(9))
        Next
    End Sub

    <Fact>
    Public Sub RawImagesDecodeWhatWasEncoded()
        Dim a As New clsConfigData(Models.T2FXG, "")
        a.SignatureFM.strConfigName = "Dayton"
        a.ConfigFM.intFMMin = 8810
        a.ConfigXM.intBalance = -5
        a.ConfigX.intFMMin = 88100
        a.strPresetBankFM(2) = "Rock"
        a.PresetFM(2, 3).strName = "WEBN"
        a.PresetFM(2, 3).intFreq = 10270
        a.PresetFM(2, 3).intVolume = -4
        a.PresetXM(1, 1).bytSID = 42
        a.PresetX(4, 19).intEnsembleId = 12345
        a.strCategory(7) = "News"
        a.bytCategoryStatus(7) = clsConfigData.CategoryStatus.maskDisplay
        a.FreqTables.AMFreqTable(8).strDesc = "WLW"
        a.FreqTables.AMFreqTable(8).CategoryAdd(CType(7, clsConfigData.clsFreqTables.clsFreqTableEntry.Categories))
        ' EncodeRaw fills RawFM, RawXM and RawX from the fields; assigning those arrays to b
        ' decodes them back into fields.
        a.EncodeRaw()

        Dim b As New clsConfigData(Models.T2DFG, "")
        b.RawFM = a.RawFM
        b.RawXM = a.RawXM
        b.RawX = a.RawX
        ' Setting the raw images leaves b's model unchanged.
        Assert.Equal(Models.T2DFG, b.Model)
        Assert.Equal("Dayton", b.SignatureFM.strConfigName)
        Assert.Equal(8810, b.ConfigFM.intFMMin)
        Assert.Equal(-5, b.ConfigXM.intBalance)
        Assert.Equal(88100, b.ConfigX.intFMMin)
        Assert.Equal("Rock", b.strPresetBankFM(2))
        Assert.Equal("WEBN", b.PresetFM(2, 3).strName)
        Assert.Equal(10270, b.PresetFM(2, 3).intFreq)
        Assert.Equal(-4, b.PresetFM(2, 3).intVolume)
        Assert.Equal(CByte(42), b.PresetXM(1, 1).bytSID)
        Assert.Equal(12345, b.PresetX(4, 19).intEnsembleId)
        Assert.Equal("News", b.strCategory(7))
        Assert.Equal(CByte(clsConfigData.CategoryStatus.maskDisplay), b.bytCategoryStatus(7))
        Assert.Equal("WLW", b.FreqTables.AMFreqTable(8).strDesc)
        Assert.Equal(CByte(7), b.FreqTables.AMFreqTable(8).bytCategory(0))

        ' A blank image decodes into values the controls accept.
        b.RawFM = New Byte(99) {}
        ' A 100-byte all-zero FM image still yields these defaults.
        Assert.Equal(8750, b.ConfigFM.intFMMin)
        Assert.Equal(CByte(5), b.ConfigFM.bytFMStep)
        Assert.Equal(CByte(1), b.ConfigFM.bytAMStep)
        ' The image also reads back at the full encoded length, not at 100.
        Assert.Equal(a.RawFM.Length, b.RawFM.Length)
    End Sub

    <Fact>
    Public Sub OpenOfMissingFileThenSaveCreatesIt()
        Dim strPath As String = ConfigPath("New Place")
        Dim a As New clsConfigData(Models.T2DAB, "")
        ' Open of a missing file returns True and does not create it; it only makes the path the
        ' current file.
        Assert.True(a.Open(strPath))
        Assert.False(File.Exists(strPath))
        Assert.False(a.IsReadOnly)
        ' Nothing saves to the current file, and afterwards the description is the file's base
        ' name.
        a.Save(Nothing)
        Assert.True(File.Exists(strPath))
        Assert.Equal("New Place", a.Description)

        ' A bare name goes into Config and becomes the current file; a blank name is ignored.
        a.Save("Other")
        ' The blank name changes nothing, so the description stays "Other".
        a.Save("")
        Assert.True(File.Exists(ConfigPath("Other")))
        Assert.Equal("Other", a.Description)
    End Sub

    <Fact>
    Public Sub ReadOnlyFileIsNotWritten()
        Dim strPath As String = ConfigPath("Locked")
        Dim a As New clsConfigData(Models.T2DFG, "")
        a.Save(strPath)
        ' The attribute is set after the first save, so b opens a file that already exists and is
        ' read-only.
        File.SetAttributes(strPath, FileAttributes.ReadOnly)
        Dim abytBefore As Byte() = File.ReadAllBytes(strPath)

        Dim b As New clsConfigData(Models.T2DFG, "")
        Assert.True(b.Open(strPath))
        Assert.True(b.IsReadOnly)
        b.ConfigFM.intAuxGain = 5
        ' SetModified gives Save something to write; the unchanged bytes show that the read-only
        ' file blocks it.
        b.SetModified()
        b.Save(Nothing)
        Assert.Equal(abytBefore, File.ReadAllBytes(strPath))
    End Sub

    <Fact>
    Public Sub BanksCanBeAddedUpToTheLimit()
        Dim a As New clsConfigData(Models.T2FXG, "")
        Dim intAdded As Integer = 0
        ' Each pass names the first empty FM bank. The loop relies on boolCanAddBankFM turning
        ' False while an empty slot still remains.
        While a.boolCanAddBankFM
            a.strPresetBankFM(Array.IndexOf(a.strPresetBankFM, "")) = "B" & intAdded
            intAdded += 1
        End While
        ' Nine new names fit on top of the banks that a new T2FXG configuration already holds.
        Assert.Equal(9, intAdded)
        While a.boolCanAddBankX
            a.strPresetBankX(Array.IndexOf(a.strPresetBankX, "")) = "X"
        End While
        ' No counter is kept here, so the limit is checked as five non-empty X bank names in
        ' total.
        Assert.Equal(5, Array.FindAll(a.strPresetBankX, Function(s) s <> "").Length)
        ' Only FM and X banks were filled, so XM banks can still be added.
        Assert.True(a.boolCanAddBankXM)
        a.ResetPresetsFM()
        Assert.True(a.boolCanAddBankFM)
        ' After the reset, bank 0 is named again and there is room for new banks.
        Assert.NotEqual("", a.strPresetBankFM(0))
    End Sub

    <Fact>
    Public Sub CategoryUseIsRecomputed()
        Dim a As New clsConfigData(Models.T2DFG, "")
        a.strCategory(5) = "Jazz"
        a.bytCategoryStatus(5) = clsConfigData.CategoryStatus.maskDisplay
        Dim objCat As clsConfigData.clsFreqTables.clsFreqTableEntry.Categories = a.FindCategory("Jazz")
        ' A known name gives its index (5); an unknown name gives 0.
        Assert.Equal(5, CInt(objCat))
        Assert.Equal(0, CInt(a.FindCategory("Polka")))

        a.FreqTables.FMFreqTable(40).CategoryAdd(objCat)
        a.CategoryStatusUpdate()
        ' Once an FM entry uses category 5, CategoryStatusUpdate adds UsedButNoDisplay to the
        ' display bit already set.
        Assert.Equal(CByte(clsConfigData.CategoryStatus.maskDisplay Or clsConfigData.CategoryStatus.UsedButNoDisplay), a.bytCategoryStatus(5))

        a.FreqTables.FMFreqTable(40).CategoryRemove(objCat)
        a.CategoryStatusUpdate()
        ' Removing the last use clears that bit again, and the entry's first category slot returns
        ' to 0.
        Assert.Equal(CByte(clsConfigData.CategoryStatus.maskDisplay), a.bytCategoryStatus(5))
        Assert.Equal(CByte(0), a.FreqTables.FMFreqTable(40).bytCategory(0))
    End Sub

    <Fact>
    Public Sub BandIndexFollowsTheModel()
        ' One preset is reused across three models. IndexFromBand and SetBandFromIndex depend on
        ' Globals.g_objConfigData, so each block swaps it in first.
        Dim objPreset As New clsConfigData.clsPresetX

        Globals.g_objConfigData = New clsConfigData(Models.T2SIR, "")
        objPreset.bytBand = clsConfigData.clsPresetX.Bands.SIRIUS
        Assert.Equal(2, objPreset.IndexFromBand())
        objPreset.SetBandFromIndex(1)
        Assert.Equal(clsConfigData.clsPresetX.Bands.AM, objPreset.bytBand)

        Globals.g_objConfigData = New clsConfigData(Models.T2DAB, "")
        ' The band is AM at this point, set above, and under T2DAB it has no index.
        Assert.Equal(-1, objPreset.IndexFromBand())
        objPreset.SetBandFromIndex(1)
        Assert.Equal(clsConfigData.clsPresetX.Bands.DAB, objPreset.bytBand)

        Globals.g_objConfigData = New clsConfigData(Models.T2FAM, "")
        ' The band is now DAB, which T2FAM does not list.
        Assert.Equal(-1, objPreset.IndexFromBand())
        objPreset.SetBandFromIndex(1)
        Assert.Equal(clsConfigData.clsPresetX.Bands.AM, objPreset.bytBand)
        objPreset.SetBandFromIndex(2)
        ' Under T2FAM, index 2 leaves the band at AM as well.
        Assert.Equal(clsConfigData.clsPresetX.Bands.AM, objPreset.bytBand)
    End Sub

    <Fact>
    Public Sub FirmwareComesFromTheNewestFile()
        File.WriteAllBytes(Path.Combine(m_strDir, "Firmware", "NV-T2SIRv1_09.t2gf"), New Byte(527) {})
        ' There are two firmware files: v1_09 with one 528-byte page and v1_14 with three pages
        ' (1584 bytes).
        File.WriteAllBytes(Path.Combine(m_strDir, "Firmware", "NV-T2SIRv1_14.t2gf"), New Byte(3 * 528 - 1) {})
        Dim a As New clsConfigData(Models.T2SIR, "")
        Globals.g_objConfigData = a
        a.SetModified()
        ' SetModified comes first so that UpdateSysVer has a change to record.
        a.UpdateSysVer()
        ' The newer file wins: "v1_14" gives 114, and 1584 / 528 gives 3 pages.
        Assert.Equal(114, a.FirmwareX.intVersion)
        Assert.Equal(3, clsConfigData.intFirmwarePagesX)
        Assert.Equal(1, a.SignatureX.intSysVerNum)
        Assert.Equal(1, a.SignatureFM.intSysVerNum)
        ' FM and X system versions go to 1, while XM is left unmodified.
        Assert.False(a.SignatureXM.boolSysVerModified)
        Assert.True(a.SignatureX.intUsedBytes > 0)
    End Sub

End Class
