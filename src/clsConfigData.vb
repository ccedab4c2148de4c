Option Strict On
Option Explicit On

Imports System.Globalization
Imports System.IO
Imports System.Text

''' <summary>
''' The current configuration: settings, presets, categories and frequency tables, the three raw
''' tuner images (RawFM for FMG boards, RawXM for XMG boards, RawX for SIR/FAM/DAB boards) and
''' the .t2gc file they are kept in.
''' </summary>
''' <remarks>
''' No tuner memory map exists, so the raw images use this program's own fixed layout.
''' Strings are Latin-1, zero padded; Integers are little-endian; signed levels are one byte.
'''
''' RawFM (264-byte pages)             RawXM (264-byte pages)           RawX (528-byte pages)
'''     0  SignatureFM   (64)              0  SignatureXM   (64)            0  SignatureX     (64)
'''    64  ConfigFM      (64)             64  ConfigXM      (64)           64  ConfigX        (64)
'''   128  strPresetBankFM 10 x 16       128  strPresetBankXM 10 x 16     128  strPresetBankX 5 x 16
'''   288  PresetFM  100 x 24            288  PresetXM  100 x 19          208  PresetX  100 x 27
'''  2688  strCategory 256 x 16         2188  end of config              2908  end of config
'''  6784  bytCategoryStatus 256
'''  7040  FMFreqTable 411 x 20
''' 15260  AMFreqTable 1199 x 20
''' 39240  end of config
''' 42240  firmware, c_intFirmwarePages x 264 (RawFM and RawXM)
''' 50688  firmware header block, 264      4224  firmware, intFirmwarePagesX x 528 (RawX)
''' </remarks>
Public Class clsConfigData

#Region " Constants "

    ' Firmware area of RawFM and RawXM (264-byte pages), then one 264-byte header block.
    Public Const c_intFirmwareStart As Integer = 160 * 264
    ''' <summary>
    ''' FMG and XMG firmware always gets 32 pages of 264 bytes, which is 8448 bytes. The header
    ''' block therefore starts at 42240 + 8448 = 50688.
    ''' </summary>
    Public Const c_intFirmwarePages As Integer = 32
    Public Const c_intFirmwareInfoStart As Integer = c_intFirmwareStart + c_intFirmwarePages * 264

    ' Firmware area of RawX (528-byte pages).
    Public Const c_intFirmwareStartX As Integer = 8 * 528
    ''' <summary>
    ''' Upper bound on X firmware pages. It sizes RawX at 4224 + 32 x 528 = 21120 bytes and caps
    ''' intFirmwarePagesX, so a longer image is cut to 16896 bytes.
    ''' </summary>
    Private Const c_intFirmwarePagesMaxX As Integer = 32

    ' Used bytes of each config area.
    Private Const c_intUsedBytesFM As Integer = 39240
    ''' <summary>
    ''' Each used-bytes figure is where the last section of its layout ends, e.g. XM: 288 + 100 x 19
    ''' = 2188. Open accepts only blocks of exactly these lengths and Save writes exactly these many
    ''' bytes, so a layout change must change these too.
    ''' </summary>
    Private Const c_intUsedBytesXM As Integer = 2188
    Private Const c_intUsedBytesX As Integer = 2908

    ''' <summary>
    ''' RawFM and RawXM share this size: the firmware area plus its 264-byte header, 50688 + 264 =
    ''' 50952 bytes.
    ''' </summary>
    Private Const c_intRawSizeFM As Integer = c_intFirmwareInfoStart + 264
    Private Const c_intRawSizeX As Integer = c_intFirmwareStartX + c_intFirmwarePagesMaxX * 528

    ''' <summary>
    ''' Width of every bank, preset, category and frequency-table name. Longer text is cut by
    ''' PutString, and a name of full length is stored with no terminating zero.
    ''' </summary>
    Private Const c_intNameLength As Integer = 16
    ''' <summary>
    ''' Width of strConfigName in each signature. With the 16-byte model, 4-byte version and 1-byte
    ''' flag, the signature fills 53 of its 64 bytes.
    ''' </summary>
    Private Const c_intConfigNameLength As Integer = 32

    ' Sections of the raw images.
    Private Const c_intOffsetSignature As Integer = 0
    Private Const c_intOffsetConfig As Integer = 64
    Private Const c_intOffsetBanks As Integer = 128
    ''' <summary>
    ''' Preset record sizes follow from the Put calls in the encoders: FM 16+1+4+1+1+1 = 24, XM
    ''' 16+1+1+1 = 19, X 16+1+4+1+4+1 = 27 bytes.
    ''' </summary>
    Private Const c_intOffsetPresetsFM As Integer = 288
    Private Const c_intOffsetPresetsXM As Integer = 288
    ''' <summary>
    ''' RawX has fewer bank names, so its presets start at 128 + 5 x 16 = 208 rather than 128 + 10 x
    ''' 16 = 288.
    ''' </summary>
    Private Const c_intOffsetPresetsX As Integer = 208
    ''' <summary>
    ''' These sections exist only in RawFM. Each offset is the previous one plus its size, e.g. 2688
    ''' + 256 x 16 = 6784 and 7040 + 411 x 20 = 15260.
    ''' </summary>
    Private Const c_intOffsetCategories As Integer = 2688
    Private Const c_intOffsetCategoryStatus As Integer = 6784
    Private Const c_intOffsetFMFreqTable As Integer = 7040
    Private Const c_intOffsetAMFreqTable As Integer = 15260

    ''' <summary>
    ''' Leading string of a .t2gc file. BinaryWriter writes it with a length prefix, and Open
    ''' rejects any file whose first string differs.
    ''' </summary>
    Private Const c_strFileTag As String = "T2GC1"

    ''' <summary>Number of 528-byte firmware pages of the X image loaded last.</summary>
    Public Shared intFirmwarePagesX As Integer = 0

    ''' <summary>
    ''' Latin-1, shared by PutString, GetString and the file reader and writer, so one character is
    ''' one byte and field widths in bytes equal widths in characters.
    ''' </summary>
    Private Shared ReadOnly sm_objLatin1 As Encoding = Encoding.GetEncoding(28591)

#End Region

#Region " Types "

    ''' <summary>Category status bits.</summary>
    Public Enum CategoryStatus As Byte
        ''' <summary>
        ''' Only values 1 and 2 survive DecodeFM's mask. CategoryStatusUpdate recomputes value 1 and
        ''' leaves value 2 as it was.
        ''' </summary>
        Undefined = 0
        UsedButNoDisplay = 1
        maskDisplay = 2
    End Enum

    ''' <summary>
    ''' There is one signature per image, written in its first 64 bytes. New and UpdateSysVer give
    ''' all three the same model, name and version, though each is decoded from its own image.
    ''' </summary>
    Public Class clsSignature
        Public strModel As String = ""
        Public strConfigName As String = ""
        Public intSysVerNum As Integer = 0
        ''' <summary>
        ''' Set by SetModified. UpdateSysVer clears it after raising intSysVerNum, so the version
        ''' rises once per send however many edits came before.
        ''' </summary>
        Public boolSysVerModified As Boolean = False
        ''' <summary>
        ''' Set by each encoder to its config size. PutSignature does not write it and GetSignature
        ''' does not read it.
        ''' </summary>
        Public intUsedBytes As Integer = 0
    End Class

    Public Class clsFirmware
        ''' <summary>
        ''' Holds major * 100 + minor as ReadFirmware parses it, and 0 when no X firmware page was
        ''' loaded.
        ''' </summary>
        Public intVersion As Integer = 0
    End Class

    ''' <summary>Settings of FMG boards. FM in 1/100 MHz, AM in kHz.</summary>
    Public Class clsConfigFM
        ''' <summary>
        ''' Byte values double as the index into strRegions and match the 0..4 clamp in DecodeFM and
        ''' DecodeX.
        ''' </summary>
        Public Enum Regions As Byte
            USA = 0
            EuroStd = 1
            Australia = 2
            NewZealand = 3
            Custom = 4
        End Enum

        ''' <summary>
        ''' Stored values run 1..5, the range seek thresholds are clamped to on decode, so a zeroed
        ''' byte reads back as Level0.
        ''' </summary>
        Public Enum SignalQuality As Byte
            Level0 = 1
            Level1 = 2
            Level2 = 3
            Level3 = 4
            Level4 = 5
        End Enum

        Public Shared strRegions As String() = {"USA & Canada", "Western Europe", "Austrailia", "New Zealand", "Custom"}

        ''' <summary>
        ''' Two one-byte source slots, encoded and decoded in order 0 then 1 with no range check.
        ''' </summary>
        Public bytSource(1) As Byte
        Public boolAutoOn As Boolean
        Public boolAuxEnabled As Boolean
        ''' <summary>
        ''' Signed levels, one byte each via PutLevel. DecodeFM clamps aux gain and output to
        ''' -6..12, balance to -12..12, and bass and treble to -6..6.
        ''' </summary>
        Public intAuxGain As Integer
        Public intOutputLevel As Integer
        Public intBalance As Integer
        Public intBassEQ As Integer
        Public intTrebleEQ As Integer
        Public bytBrightLevel As Byte
        Public boolDisableAntennaCheck As Boolean
        Public boolDisableAM As Boolean
        Public boolDisableWX As Boolean
        Public boolFineTuningEnabled As Boolean
        Public boolDisableNoiseBlanking As Boolean
        Public bytSeekThresholdFM As Byte
        Public bytSeekThresholdAM As Byte
        Public bytSeekThresholdWX As Byte
        Public bytRegion As Byte
        Public bytPreEmphasis As Byte
        ''' <summary>
        ''' FM limits are in 1/100 MHz (8790 = 87.90 MHz), clamped on decode to 8750..10800. The
        ''' step uses the same unit, so 20 means 0.20 MHz; it decodes within 5..25.
        ''' </summary>
        Public intFMMin As Integer
        Public intFMMax As Integer
        Public bytFMStep As Byte
        ''' <summary>
        ''' AM limits and step are in kHz, clamped on decode to 522..1720 and 1..25, the same span
        ''' as AMFreqTable.
        ''' </summary>
        Public intAMMin As Integer
        Public intAMMax As Integer
        Public bytAMStep As Byte
        ''' <summary>First WX preset value: channel 1 + 11.</summary>
        Public ReadOnly intWXMin As Integer = 12

        ''' <summary>
        ''' Construction applies Reset's USA defaults, which New of clsConfigData then encodes into
        ''' the images.
        ''' </summary>
        Public Sub New()
            Reset()
        End Sub

        ''' <summary>Defaults of the USA region.</summary>
        Public Sub Reset()
            bytSource(0) = Sources.StandAlone
            bytSource(1) = Sources.StandAlone
            boolAutoOn = False
            boolAuxEnabled = False
            intAuxGain = 0
            intOutputLevel = 0
            intBalance = 0
            intBassEQ = 0
            intTrebleEQ = 0
            bytBrightLevel = BrightLevels.Def
            boolDisableAntennaCheck = False
            boolDisableAM = False
            boolDisableWX = False
            boolFineTuningEnabled = False
            boolDisableNoiseBlanking = False
            bytSeekThresholdFM = SignalQuality.Level2
            bytSeekThresholdAM = SignalQuality.Level2
            bytSeekThresholdWX = SignalQuality.Level2
            bytRegion = Regions.USA
            bytPreEmphasis = 1
            intFMMin = 8790
            intFMMax = 10790
            bytFMStep = 20
            intAMMin = 530
            intAMMax = 1710
            bytAMStep = 10
        End Sub
    End Class

    ''' <summary>Settings of XMG boards (shared audio, display and source settings).</summary>
    Public Class clsConfigXM
        ''' <summary>
        ''' Unlike the other two config classes, defaults come from field initialisers and there is
        ''' no Reset. The source slots start at 0.
        ''' </summary>
        Public bytSource(1) As Byte
        Public boolAutoOn As Boolean = False
        Public boolAuxEnabled As Boolean = False
        Public boolDisableAntennaCheck As Boolean = False
        Public bytBrightLevel As Byte = BrightLevels.Def
        Public intAuxGain As Integer = 0
        Public intBalance As Integer = 0
        Public intBassEQ As Integer = 0
        Public intOutputLevel As Integer = 0
        Public intTrebleEQ As Integer = 0
    End Class

    ''' <summary>Settings of SIR, FAM and DAB boards. FM in 1/1000 MHz, AM in kHz.</summary>
    Public Class clsConfigX
        ''' <summary>
        ''' Same names and values as clsConfigFM.Regions, clamped to 0..4 by DecodeX.
        ''' </summary>
        Public Enum Regions As Byte
            USA = 0
            EuroStd = 1
            Australia = 2
            NewZealand = 3
            Custom = 4
        End Enum

        ''' <summary>
        ''' Stored in bytAntennaCheck and clamped to 0..2 on decode. clsConfigFM has a plain on/off
        ''' flag instead.
        ''' </summary>
        Public Enum AntennaSettings As Byte
            Auto = 0
            ForceOn = 1
            ForceOff = 2
        End Enum

        Public Shared strRegions As String() = {"USA & Canada", "Western Europe", "Austrailia", "New Zealand", "Custom"}

        Public bytSource(1) As Byte
        Public boolAutoOn As Boolean
        Public bytBrightLevel As Byte
        Public bytAntennaCheck As Byte
        Public boolDisableAM As Boolean
        Public boolDisableFM As Boolean
        ''' <summary>
        ''' Two flags, written as consecutive bytes by EncodeX.
        ''' </summary>
        Public boolDisableSIR(1) As Boolean
        Public boolFineTuningEnabled As Boolean
        Public bytSeekThresholdFM As Byte
        Public bytSeekThresholdAM As Byte
        Public bytRegion As Byte
        Public bytPreEmphasis As Byte
        ''' <summary>
        ''' Here FM is in 1/1000 MHz, ten times the clsConfigFM values: 87900 = 87.900 MHz, and a
        ''' step of 200 means 0.200 MHz. The step is one byte, so DecodeX clamps it to 50..250.
        ''' </summary>
        Public intFMMin As Integer
        Public intFMMax As Integer
        Public bytFMStep As Byte
        Public intAMMin As Integer
        Public intAMMax As Integer
        Public bytAMStep As Byte

        Public Sub New()
            Reset()
        End Sub

        ''' <summary>Defaults of the USA region.</summary>
        Public Sub Reset()
            bytSource(0) = Sources.StandAlone
            bytSource(1) = Sources.StandAlone
            boolAutoOn = False
            bytBrightLevel = BrightLevels.Def
            bytAntennaCheck = AntennaSettings.Auto
            boolDisableAM = False
            boolDisableFM = False
            boolDisableSIR(0) = False
            boolDisableSIR(1) = False
            boolFineTuningEnabled = False
            bytSeekThresholdFM = clsConfigFM.SignalQuality.Level2
            bytSeekThresholdAM = clsConfigFM.SignalQuality.Level2
            bytRegion = Regions.USA
            bytPreEmphasis = 1
            intFMMin = 87900
            intFMMax = 107900
            bytFMStep = 200
            intAMMin = 530
            intAMMax = 1710
            bytAMStep = 10
        End Sub
    End Class

    ''' <summary>AM/FM/WX preset of DFG and FXG. An empty name is an unused preset.</summary>
    Public Class clsPresetFM
        ''' <summary>
        ''' Stored as one byte and clamped to 0..2 on decode, so any larger stored band reads back
        ''' as WX.
        ''' </summary>
        Public Enum Bands As Byte
            FM = 0
            AM = 1
            WX = 2
        End Enum

        ''' <summary>Values are the item order of the high cut combo.</summary>
        Public Enum HighCutFreqs As Byte
            ''' <summary>
            ''' Stored as is and decoded with a 0..7 clamp, matching this enum's range.
            ''' </summary>
            kHz1_5 = 0
            kHz2_2 = 1
            kHz3_3 = 2
            kHz4_7 = 3
            kHz6_8 = 4
            kHz10 = 5
            High = 6
            Unlimited = 7
        End Enum

        Public strName As String = ""
        Public bytBand As Bands = Bands.FM
        ''' <summary>
        ''' Stored as a full 32-bit value and decoded without clamping, unlike the band limits of
        ''' the config classes.
        ''' </summary>
        Public intFreq As Integer = 0
        Public boolMono As Boolean = False
        Public bytHighCut As HighCutFreqs = HighCutFreqs.Unlimited
        Public intVolume As Integer = 0
    End Class

    ''' <summary>XM preset of DXG and FXG. An empty name is an unused preset.</summary>
    Public Class clsPresetXM
        Public strName As String = ""
        ''' <summary>
        ''' One byte, decoded without range check.
        ''' </summary>
        Public bytSID As Byte = 0
        Public boolMono As Boolean = False
        Public intVolume As Integer = 0
    End Class

    ''' <summary>Preset of SIR, FAM and DAB. An empty name is an unused preset.</summary>
    Public Class clsPresetX
        Public Enum Bands As Byte
            FM = 0
            AM = 1
            SIRIUS = 2
            DAB = 3
        End Enum

        Public strName As String = ""
        Public bytBand As Bands = Bands.FM
        Public intFreq As Integer = 0
        Public boolIsFavorite As Boolean = False
        ''' <summary>
        ''' Like intFreq, stored in four bytes and decoded unclamped.
        ''' </summary>
        Public intEnsembleId As Integer = 0
        Public boolIsSecondary As Boolean = False

        ''' <summary>Position of bytBand in the band combo of the current model, -1 if absent.</summary>
        Public Function IndexFromBand() As Integer
            ' Example: on T2SIR a DAB preset gives -1, and on T2DAB an AM preset gives -1, so
            ' callers must handle a band the combo cannot show.
            Return Array.IndexOf(BandList(), bytBand)
        End Function

        ''' <summary>Sets bytBand from a position in the band combo; out of range leaves it.</summary>
        Public Sub SetBandFromIndex(ByVal intIndex As Integer)
            ' Example on T2DAB: index 1 sets DAB, while index 2 is out of range and leaves the
            ' band as it was.
            Dim abands As Bands() = BandList()
            If intIndex >= 0 And intIndex < abands.Length Then bytBand = abands(intIndex)
        End Sub

        ' The band combo of each model (see PresetFMFill).
        Private Shared Function BandList() As Bands()
            ' Reads the model of the global configuration, not of the instance holding this
            ' preset, so presets of any other clsConfigData instance get the global model's bands.
            Select Case Globals.g_objConfigData.Model
                Case Models.T2SIR
                    Return New Bands() {Bands.FM, Bands.AM, Bands.SIRIUS}
                Case Models.T2DAB
                    Return New Bands() {Bands.FM, Bands.DAB}
                Case Else
                    Return New Bands() {Bands.FM, Bands.AM}
            End Select
        End Function
    End Class

    ''' <summary>Names and categories of every FM (87.50-108.00 MHz by 0.05) and AM (522-1720 kHz) frequency.</summary>
    Public Class clsFreqTables
        ''' <summary>
        ''' One entry per frequency: a 16-byte description and four category slot numbers, 20 bytes
        ''' in RawFM.
        ''' </summary>
        Public Class clsFreqTableEntry
            ''' <summary>Category slot number; 0 means no category.</summary>
            Public Enum Categories As Byte
                None = 0
            End Enum

            Public strDesc As String = ""
            ''' <summary>
            ''' Four slots, with 0 meaning free. CategoryRemove can leave a gap that CategoryAdd
            ''' fills first, so slot order is not the order of insertion.
            ''' </summary>
            Public bytCategory(3) As Byte

            ''' <summary>Puts the category in the first free slot, unless it is 0, present or all slots are full.</summary>
            Public Sub CategoryAdd(ByVal bytCat As Categories)
                If bytCat = Categories.None Then Exit Sub
                If Array.IndexOf(bytCategory, CByte(bytCat)) >= 0 Then Exit Sub
                ' Example: slots {5, 0, 7, 0} plus category 9 give {5, 9, 7, 0}. Adding 5 again,
                ' or anything to {5, 6, 7, 8}, changes nothing.
                Dim intSlot As Integer = Array.IndexOf(bytCategory, CByte(0))
                If intSlot >= 0 Then bytCategory(intSlot) = bytCat
            End Sub

            ''' <summary>Clears the category from every slot.</summary>
            Public Sub CategoryRemove(ByVal bytCat As Categories)
                If bytCat = Categories.None Then Exit Sub
                For i As Integer = 0 To 3
                    ' Every match is cleared, so a category written twice directly into
                    ' bytCategory is fully removed.
                    If bytCategory(i) = bytCat Then bytCategory(i) = 0
                Next
            End Sub
        End Class

        ''' <summary>
        ''' One entry per 0.05 MHz: (108.00 - 87.50) / 0.05 + 1 = 411. The AM table below has 1720 -
        ''' 522 + 1 = 1199 entries, one per kHz.
        ''' </summary>
        Public FMFreqTable(410) As clsFreqTableEntry
        Public AMFreqTable(1198) As clsFreqTableEntry

        ''' <summary>
        ''' Fills both tables with empty entries so EncodeFM can write them before any decode.
        ''' DecodeFM later replaces each entry with a new object.
        ''' </summary>
        Public Sub New()
            For i As Integer = 0 To FMFreqTable.GetUpperBound(0)
                FMFreqTable(i) = New clsFreqTableEntry()
            Next
            For i As Integer = 0 To AMFreqTable.GetUpperBound(0)
                AMFreqTable(i) = New clsFreqTableEntry()
            Next
        End Sub
    End Class

#End Region

#Region " Data "

    ''' <summary>
    ''' Picks the X firmware board in LoadFirmware and the band list of clsPresetX. It is set by New
    ''' and by a successful Open; DecodeRaw leaves it.
    ''' </summary>
    Public Model As Models

    ''' <summary>
    ''' New and UpdateSysVer give these three the same values.
    ''' </summary>
    Public SignatureFM As New clsSignature
    Public SignatureXM As New clsSignature
    Public SignatureX As New clsSignature

    Public ConfigFM As New clsConfigFM
    Public ConfigXM As New clsConfigXM
    Public ConfigX As New clsConfigX

    Public FirmwareX As New clsFirmware

    ''' <summary>
    ''' A bank is in use when its name is non-empty; the boolCanAddBank properties look for an empty
    ''' one.
    ''' </summary>
    Public strPresetBankFM(cg_intPresetBanks - 1) As String
    Public strPresetBankXM(cg_intPresetBanks - 1) As String
    Public strPresetBankX(cg_intPresetBanksX - 1) As String
    ''' <summary>
    ''' Indexed [bank, preset]. For Each in the encoders walks the last index fastest, the same
    ''' order as the decoders' nested b, p loops, which keeps the byte layout symmetric.
    ''' </summary>
    Public PresetFM(cg_intPresetBanks - 1, cg_intPresetsPerBank - 1) As clsPresetFM
    Public PresetXM(cg_intPresetBanks - 1, cg_intPresetsPerBank - 1) As clsPresetXM
    Public PresetX(cg_intPresetBanksX - 1, cg_intPresetsPerBankX - 1) As clsPresetX

    ''' <summary>
    ''' Category names by slot number. CategoryAdd and CategoryStatusUpdate ignore slot 0, since 0
    ''' is the None value of Categories.
    ''' </summary>
    Public strCategory(255) As String
    ''' <summary>
    ''' Status per slot as CategoryStatus values. EncodeFM copies these bytes into RawFM unmasked.
    ''' </summary>
    Public bytCategoryStatus(255) As Byte
    Public FreqTables As New clsFreqTables

    ''' <summary>
    ''' Allocated once and never replaced. The Raw setters copy into them, and the getters hand out
    ''' these arrays themselves, so writing through a getter's result changes the image without
    ''' updating the objects.
    ''' </summary>
    Private m_abytRawFM(c_intRawSizeFM - 1) As Byte
    ''' <summary>
    ''' Same size as RawFM because the XM firmware area and header block sit at the same offsets.
    ''' </summary>
    Private m_abytRawXM(c_intRawSizeFM - 1) As Byte
    Private m_abytRawX(c_intRawSizeX - 1) As Byte

    Private m_strFileName As String = ""
    ''' <summary>
    ''' Taken from the file's read-only attribute by Open, and by Save when the name changes. While
    ''' it is True, Save writes nothing.
    ''' </summary>
    Private m_boolReadOnly As Boolean = False

#End Region

#Region " Construction and properties "

    ''' <summary>
    ''' Builds a default configuration: objects at their defaults, empty category names, one named
    ''' bank per image, then EncodeRaw so the buffers match the objects.
    ''' </summary>
    Public Sub New(ByVal objModel As Models, ByVal strName As String)
        Model = objModel
        For Each objSignature As clsSignature In New clsSignature() {SignatureFM, SignatureXM, SignatureX}
            ' strModels is indexed by the Models value, so that array and the enum must stay in
            ' the same order.
            objSignature.strModel = strModels(CInt(objModel))
            ' Nothing becomes an empty name. Open later replaces an empty name with Description
            ' when the file does not yet exist.
            objSignature.strConfigName = If(strName, "")
        Next
        For i As Integer = 0 To 255
            strCategory(i) = ""
        Next
        ResetPresetsFM()
        ResetPresetsXM()
        ResetPresetsX()
        ' Defaults in the buffers, so a partly received image keeps defaults in the rest.
        EncodeRaw()
    End Sub

    ''' <summary>Raw image of FMG boards. Assigning it decodes it into the FM objects.</summary>
    Public Property RawFM() As Byte()
        Get
            Return m_abytRawFM
        End Get
        Set(ByVal value As Byte())
            ' Copy, then decode. A shorter array leaves zeros in the rest, which decode as zero or
            ' as clamped minimums (e.g. intFMMin becomes 8750); a longer one is cut to the buffer
            ' size.
            CopyInto(value, m_abytRawFM)
            DecodeFM()
        End Set
    End Property

    ''' <summary>Raw image of XMG boards. Assigning it decodes it into the XM objects.</summary>
    Public Property RawXM() As Byte()
        Get
            Return m_abytRawXM
        End Get
        Set(ByVal value As Byte())
            CopyInto(value, m_abytRawXM)
            DecodeXM()
        End Set
    End Property

    ''' <summary>Raw image of SIR, FAM and DAB boards. Assigning it decodes it into the X objects.</summary>
    Public Property RawX() As Byte()
        Get
            Return m_abytRawX
        End Get
        Set(ByVal value As Byte())
            ' Copies the firmware area too. Decoding reads only the config part, so firmware bytes
            ' passed in stay until LoadFirmware clears them.
            CopyInto(value, m_abytRawX)
            DecodeX()
        End Set
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean
        Get
            Return m_boolReadOnly
        End Get
    End Property

    ''' <summary>The current file, as opened or saved; "" before either.</summary>
    Public ReadOnly Property FileName() As String
        Get
            Return m_strFileName
        End Get
    End Property

    ''' <summary>The current file name without folder and extension.</summary>
    Public ReadOnly Property Description() As String
        Get
            ' Works with either separator. With no separator the index is -1 + 1 = 0, giving the
            ' whole name, and an empty FileName gives an empty result.
            Dim strName As String = m_strFileName.Substring(m_strFileName.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
            ' The extension test ignores case; e.g. Cfg\Boat.T2GC gives Boat, while Boat.txt is
            ' kept whole.
            If strName.ToLower(CultureInfo.InvariantCulture).EndsWith(".t2gc") Then strName = strName.Substring(0, strName.Length - 5)
            Return strName
        End Get
    End Property

    Public ReadOnly Property boolCanAddBankFM() As Boolean
        Get
            ' True while some bank has an empty name, i.e. a free bank remains.
            Return HasEmptyName(strPresetBankFM)
        End Get
    End Property

    Public ReadOnly Property boolCanAddBankXM() As Boolean
        Get
            Return HasEmptyName(strPresetBankXM)
        End Get
    End Property

    Public ReadOnly Property boolCanAddBankX() As Boolean
        Get
            Return HasEmptyName(strPresetBankX)
        End Get
    End Property

#End Region

#Region " Presets and categories "

    Public Sub ResetPresetsFM()
        For b As Integer = 0 To cg_intPresetBanks - 1
            ' Only bank 0 gets a name, so after a reset just one bank is in use and every preset
            ' is empty.
            strPresetBankFM(b) = If(b = 0, "Bank 1", "")
            For p As Integer = 0 To cg_intPresetsPerBank - 1
                PresetFM(b, p) = New clsPresetFM
            Next
        Next
    End Sub

    Public Sub ResetPresetsXM()
        For b As Integer = 0 To cg_intPresetBanks - 1
            strPresetBankXM(b) = If(b = 0, "Bank 1", "")
            For p As Integer = 0 To cg_intPresetsPerBank - 1
                PresetXM(b, p) = New clsPresetXM
            Next
        Next
    End Sub

    Public Sub ResetPresetsX()
        For b As Integer = 0 To cg_intPresetBanksX - 1
            strPresetBankX(b) = If(b = 0, "Bank 1", "")
            For p As Integer = 0 To cg_intPresetsPerBankX - 1
                PresetX(b, p) = New clsPresetX
            Next
        Next
    End Sub

    ''' <summary>Slot number of the named category; None if no slot has that name.</summary>
    Public Function FindCategory(ByVal strName As String) As clsFreqTables.clsFreqTableEntry.Categories
        ' Exact, case-sensitive comparison, and the first matching slot wins. A name held in slot
        ' 0 gives 0, the same result as a name not found.
        If strName = "" Then Return clsFreqTables.clsFreqTableEntry.Categories.None
        For i As Integer = 0 To 255
            If strCategory(i) = strName Then Return CType(i, clsFreqTables.clsFreqTableEntry.Categories)
        Next
        Return clsFreqTables.clsFreqTableEntry.Categories.None
    End Function

    ''' <summary>Recomputes the used bit of every named category from both frequency tables.</summary>
    Public Sub CategoryStatusUpdate()
        For i As Integer = 0 To 255
            ' Clears only UsedButNoDisplay and keeps maskDisplay: a status of 3 becomes 2 here,
            ' then returns to 3 below if the category is still referenced.
            bytCategoryStatus(i) = bytCategoryStatus(i) And Not CategoryStatus.UsedButNoDisplay
        Next
        ' Scans all 411 FM and 1199 AM entries, four slots each.
        For Each objTable As clsFreqTables.clsFreqTableEntry() In New clsFreqTables.clsFreqTableEntry()() {FreqTables.FMFreqTable, FreqTables.AMFreqTable}
            For Each objEntry As clsFreqTables.clsFreqTableEntry In objTable
                For Each bytCat As Byte In objEntry.bytCategory
                    ' A slot whose category name is empty is not marked used, so clearing a name
                    ' drops its bit even while entries still point at it.
                    If bytCat <> 0 AndAlso strCategory(bytCat) <> "" Then
                        bytCategoryStatus(bytCat) = bytCategoryStatus(bytCat) Or CategoryStatus.UsedButNoDisplay
                    End If
                Next
            Next
        Next
    End Sub

#End Region

#Region " System version and firmware "

    ''' <summary>Marks the configuration changed in all three signatures.</summary>
    Public Sub SetModified()
        SignatureFM.boolSysVerModified = True
        SignatureXM.boolSysVerModified = True
        SignatureX.boolSysVerModified = True
    End Sub

    ''' <summary>
    ''' Runs before every send: bumps the system version if modified, encodes the images, loads
    ''' the firmware for the final model and saves the file so the version persists.
    ''' </summary>
    Public Sub UpdateSysVer()
        If SignatureFM.boolSysVerModified Or SignatureXM.boolSysVerModified Or SignatureX.boolSysVerModified Then
            ' One number for all three images. With versions 4, 4 and 3, every signature gets 5,
            ' so the images sent together carry the same version.
            Dim intVersion As Integer = Math.Max(SignatureFM.intSysVerNum, Math.Max(SignatureXM.intSysVerNum, SignatureX.intSysVerNum)) + 1
            For Each objSignature As clsSignature In New clsSignature() {SignatureFM, SignatureXM, SignatureX}
                objSignature.intSysVerNum = intVersion
                objSignature.boolSysVerModified = False
            Next
        End If
        ' Encoding follows the bump so the new version is in the images. It clears only the config
        ' areas, leaving the firmware areas to LoadFirmware.
        EncodeRaw()
        LoadFirmware()
        ' Nothing means the current file. With no file or a read-only one, the new version lives
        ' only in memory.
        Save(Nothing)
    End Sub

    ' Firmware images go into the firmware areas: FMG into RawFM, XMG into RawXM (each followed
    ' by its header block), the model's board into RawX.
    Private Sub LoadFirmware()
        Dim intVersion As Integer
        Dim abytImage As Byte()

        ' FMG and XMG firmware are loaded whatever the model; only the X image depends on Model.
        For Each objBoard As Boards In New Boards() {Boards.FMG, Boards.XMG}
            Dim abytRaw As Byte() = If(objBoard = Boards.FMG, m_abytRawFM, m_abytRawXM)
            abytImage = ReadFirmware(strBoardFWFilespec(CInt(objBoard)), intVersion)
            ' Clears firmware and header so a shorter image leaves zeros rather than bytes of an
            ' earlier one. At most 32 x 264 = 8448 bytes are copied.
            Array.Clear(abytRaw, c_intFirmwareStart, abytRaw.Length - c_intFirmwareStart)
            Array.Copy(abytImage, 0, abytRaw, c_intFirmwareStart, Math.Min(abytImage.Length, c_intFirmwarePages * 264))
            ' Header block: version and page count, low byte first.
            PutInt16(abytRaw, c_intFirmwareInfoStart, intVersion)
            ' The page count is always c_intFirmwarePages, whatever the image size. For example,
            ' version 205 is written as CD 00, and the count as 20 00.
            PutInt16(abytRaw, c_intFirmwareInfoStart + 2, c_intFirmwarePages)
        Next

        abytImage = ReadFirmware(strBoardFWFilespec(CInt(BoardModel(CInt(Model)))), intVersion)
        ' Pages round up: a 10000-byte image needs (10000 + 527) \ 528 = 19 pages, capped at 32.
        ' An empty image gives 0.
        intFirmwarePagesX = Math.Min((abytImage.Length + 527) \ 528, c_intFirmwarePagesMaxX)
        ' An empty image gives version 0 even when its file name parsed to a version.
        FirmwareX.intVersion = If(intFirmwarePagesX > 0, intVersion, 0)
        Array.Clear(m_abytRawX, c_intFirmwareStartX, m_abytRawX.Length - c_intFirmwareStartX)
        ' Copies the whole image when it fits, e.g. 10000 of the 19 x 528 = 10032 bytes. The rest
        ' of the last page stays zero from the Clear above.
        Array.Copy(abytImage, 0, m_abytRawX, c_intFirmwareStartX, Math.Min(abytImage.Length, intFirmwarePagesX * 528))
    End Sub

    ' The newest file matching the spec, picked and parsed as FirmwareList does (version
    ' major * 100 + minor). No file gives an empty image and version 0.
    Private Shared Function ReadFirmware(ByVal strFilespec As String, ByRef intVersion As Integer) As Byte()
        ' Zero first, so every early return reports version 0.
        intVersion = 0
        If strFilespec = "" Then Return New Byte() {}
        QualifyFileName(strFilespec, FileTypes.Firmware)
        Dim strDirectory As String = Path.GetDirectoryName(strFilespec)
        If Not Directory.Exists(strDirectory) Then Return New Byte() {}
        ' The file-name part of the spec is used as a GetFiles search pattern, so it may contain
        ' wildcards.
        Dim astrFiles As String() = Directory.GetFiles(strDirectory, Path.GetFileName(strFilespec))
        If astrFiles.Length = 0 Then Return New Byte() {}

        Dim astrKeys(astrFiles.Length - 1) As String
        For i As Integer = 0 To astrFiles.Length - 1
            ' Keys are lower-cased with a fixed culture, so the case of names does not change
            ' which file sorts last.
            astrKeys(i) = Path.GetFileNameWithoutExtension(astrFiles(i)).ToLower(New CultureInfo("en-US", False))
        Next
        ' Sorts keys and paths together, so the last path belongs to the highest key, which is
        ' taken as newest.
        Array.Sort(astrKeys, astrFiles)
        Dim strNewest As String = astrKeys(astrKeys.Length - 1)

        Dim intMajor, intMinor As Integer
        ' Version digits come from fixed key positions: one character at 9 for major and two at 11
        ' for minor, so 2 and 05 give 205. Shorter or non-numeric keys keep version 0 but still
        ' return the file.
        If strNewest.Length >= 13 AndAlso Integer.TryParse(strNewest.Substring(9, 1), intMajor) AndAlso Integer.TryParse(strNewest.Substring(11, 2), intMinor) Then
            intVersion = intMajor * 100 + intMinor
        End If
        ' Reads the whole file. This method catches no exceptions, so a read error reaches the
        ' caller.
        Return File.ReadAllBytes(astrFiles(astrFiles.Length - 1))
    End Function

#End Region

#Region " File "

    ''' <summary>
    ''' Loads a .t2gc file. A missing file gives this (default) configuration bound to that path;
    ''' an unreadable or corrupt file gives False.
    ''' </summary>
    Public Function Open(ByVal strFileName As String) As Boolean
        Try
            ' Nothing or a blank name returns False before any state changes.
            If strFileName Is Nothing OrElse strFileName.Trim() = "" Then Return False
            ' A path with no file yet is bound as the current file while the objects in memory
            ' stay, so the first Save creates it with the current configuration.
            If Not File.Exists(strFileName) Then
                m_strFileName = strFileName
                m_boolReadOnly = False
                For Each objSignature As clsSignature In New clsSignature() {SignatureFM, SignatureXM, SignatureX}
                    If objSignature.strConfigName = "" Then objSignature.strConfigName = Description
                Next
                Return True
            End If

            Dim objModel As Models
            Dim abytFM, abytXM, abytX As Byte()
            ' The stream is read-only, and Using closes it on every exit, including the early
            ' Return.
            Using objReader As New BinaryReader(New FileStream(strFileName, FileMode.Open, FileAccess.Read), sm_objLatin1)
                ' ReadString reads the length-prefixed tag written by Save. Other content either
                ' fails this test or throws and is caught below.
                If objReader.ReadString() <> c_strFileTag Then Return False
                objModel = CType(objReader.ReadInt32(), Models)
                ' Each block is a length followed by bytes. ReadBytes returns fewer bytes at end
                ' of file, which the length checks then reject.
                abytFM = objReader.ReadBytes(objReader.ReadInt32())
                abytXM = objReader.ReadBytes(objReader.ReadInt32())
                abytX = objReader.ReadBytes(objReader.ReadInt32())
            End Using
            ' All checks run before any field changes, so a rejected file leaves the current
            ' configuration as it was. Block lengths must equal the used sizes exactly.
            If Array.IndexOf(ModelSupportedList, objModel) < 0 Or abytFM.Length <> c_intUsedBytesFM Or _
               abytXM.Length <> c_intUsedBytesXM Or abytX.Length <> c_intUsedBytesX Then Return False

            Model = objModel
            ' Copies only the config parts, so the firmware areas of the buffers are kept.
            Array.Copy(abytFM, m_abytRawFM, abytFM.Length)
            Array.Copy(abytXM, m_abytRawXM, abytXM.Length)
            Array.Copy(abytX, m_abytRawX, abytX.Length)
            ' Model is assigned before this because DecodeRaw does not set it.
            DecodeRaw()
            m_strFileName = strFileName
            ' This attribute decides whether later Saves write anything.
            m_boolReadOnly = (File.GetAttributes(strFileName) And FileAttributes.ReadOnly) <> 0
            Return True
        Catch ex As Exception
            ' Any exception, such as a truncated file or denied access, makes Open return False.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the configuration: Nothing to the current file, a bare name into Config\, a path
    ''' as given; that file becomes the current one. Never throws; a read-only file is not written.
    ''' </summary>
    Public Sub Save(ByVal strFileName As String)
        Try
            ' Nothing skips naming and writes to the current file.
            If strFileName IsNot Nothing Then
                If strFileName.Trim() = "" Then Exit Sub
                QualifyFileName(strFileName, FileTypes.Config)
                ' Read-only is rechecked only when the target changes, and a file that does not
                ' yet exist counts as writable.
                If strFileName <> m_strFileName Then
                    m_strFileName = strFileName
                    m_boolReadOnly = File.Exists(strFileName) AndAlso (File.GetAttributes(strFileName) And FileAttributes.ReadOnly) <> 0
                End If
            End If
            ' With no current file (e.g. New followed by Save(Nothing)) or a read-only one, Save
            ' ends here silently.
            If m_strFileName = "" Or m_boolReadOnly Then Exit Sub

            ' Encodes first so the file reflects the objects, not earlier buffer contents.
            EncodeRaw()
            Dim strDirectory As String = Path.GetDirectoryName(m_strFileName)
            ' Creates any missing folders of the target path.
            If strDirectory <> "" AndAlso Not Directory.Exists(strDirectory) Then Directory.CreateDirectory(strDirectory)
            ' FileMode.Create replaces any existing content of the file.
            Using objWriter As New BinaryWriter(New FileStream(m_strFileName, FileMode.Create, FileAccess.Write), sm_objLatin1)
                objWriter.Write(c_strFileTag)
                objWriter.Write(CInt(Model))
                ' Same order Open reads: tag, model as Int32, then for each image a length and
                ' that many bytes. Only the config areas are saved, never firmware.
                objWriter.Write(c_intUsedBytesFM)
                objWriter.Write(m_abytRawFM, 0, c_intUsedBytesFM)
                objWriter.Write(c_intUsedBytesXM)
                objWriter.Write(m_abytRawXM, 0, c_intUsedBytesXM)
                objWriter.Write(c_intUsedBytesX)
                objWriter.Write(m_abytRawX, 0, c_intUsedBytesX)
            End Using
        Catch ex As Exception
            ' Save never throws; a file that cannot be written is left as it is.
        End Try
    End Sub

#End Region

#Region " Raw images "

    ''' <summary>Writes the objects into the config areas of all three images.</summary>
    Public Sub EncodeRaw()
        ' Each encoder writes only its own image, so the order of these calls does not matter.
        EncodeFM()
        EncodeXM()
        EncodeX()
    End Sub

    ''' <summary>Rebuilds the objects from all three images. Model is not changed.</summary>
    Public Sub DecodeRaw()
        DecodeFM()
        DecodeXM()
        DecodeX()
    End Sub

    Private Sub EncodeFM()
        Dim abyt As Byte() = m_abytRawFM
        ' Zeroing first is what pads strings: PutString writes only the text bytes, so the tail of
        ' a longer earlier name would otherwise remain. Firmware beyond the config area is
        ' untouched.
        Array.Clear(abyt, 0, c_intUsedBytesFM)
        SignatureFM.intUsedBytes = c_intUsedBytesFM
        PutSignature(abyt, SignatureFM)

        Dim i As Integer = c_intOffsetConfig
        With ConfigFM
            ' Field order must mirror DecodeFM byte for byte; the record takes 38 of its 64 bytes.
            PutByte(abyt, i, .bytSource(0)) : PutByte(abyt, i, .bytSource(1))
            PutBool(abyt, i, .boolAutoOn) : PutBool(abyt, i, .boolAuxEnabled)
            PutLevel(abyt, i, .intAuxGain) : PutLevel(abyt, i, .intOutputLevel) : PutLevel(abyt, i, .intBalance)
            PutLevel(abyt, i, .intBassEQ) : PutLevel(abyt, i, .intTrebleEQ)
            PutByte(abyt, i, .bytBrightLevel)
            PutBool(abyt, i, .boolDisableAntennaCheck) : PutBool(abyt, i, .boolDisableAM) : PutBool(abyt, i, .boolDisableWX)
            PutBool(abyt, i, .boolFineTuningEnabled) : PutBool(abyt, i, .boolDisableNoiseBlanking)
            PutByte(abyt, i, .bytSeekThresholdFM) : PutByte(abyt, i, .bytSeekThresholdAM) : PutByte(abyt, i, .bytSeekThresholdWX)
            PutByte(abyt, i, .bytRegion) : PutByte(abyt, i, .bytPreEmphasis)
            PutInt32(abyt, i, .intFMMin) : PutInt32(abyt, i, .intFMMax) : PutByte(abyt, i, .bytFMStep)
            PutInt32(abyt, i, .intAMMin) : PutInt32(abyt, i, .intAMMax) : PutByte(abyt, i, .bytAMStep)
        End With

        i = c_intOffsetBanks
        For Each strBank As String In strPresetBankFM
            PutString(abyt, i, strBank, c_intNameLength)
        Next

        i = c_intOffsetPresetsFM
        ' Walks bank by bank, 24 bytes per preset. With 10 presets per bank, preset 3 of bank 1
        ' starts at 288 + 13 x 24 = 600.
        For Each objPreset As clsPresetFM In PresetFM
            PutString(abyt, i, objPreset.strName, c_intNameLength)
            PutByte(abyt, i, objPreset.bytBand)
            PutInt32(abyt, i, objPreset.intFreq)
            PutBool(abyt, i, objPreset.boolMono)
            PutByte(abyt, i, objPreset.bytHighCut)
            PutLevel(abyt, i, objPreset.intVolume)
        Next

        i = c_intOffsetCategories
        For Each strName As String In strCategory
            PutString(abyt, i, strName, c_intNameLength)
        Next
        ' Copied unmasked; DecodeFM keeps only the two CategoryStatus values.
        Array.Copy(bytCategoryStatus, 0, abyt, c_intOffsetCategoryStatus, 256)

        i = c_intOffsetFMFreqTable
        For Each objEntry As clsFreqTables.clsFreqTableEntry In FreqTables.FMFreqTable
            PutFreqEntry(abyt, i, objEntry)
        Next
        i = c_intOffsetAMFreqTable
        For Each objEntry As clsFreqTables.clsFreqTableEntry In FreqTables.AMFreqTable
            PutFreqEntry(abyt, i, objEntry)
        Next
    End Sub

    Private Sub DecodeFM()
        Dim abyt As Byte() = m_abytRawFM
        ' Decoders read the offsets the encoders write and clamp most values to valid ranges, so a
        ' zeroed or foreign buffer still gives usable settings.
        GetSignature(abyt, SignatureFM)

        Dim i As Integer = c_intOffsetConfig
        With ConfigFM
            .bytSource(0) = GetByte(abyt, i) : .bytSource(1) = GetByte(abyt, i)
            .boolAutoOn = GetBool(abyt, i) : .boolAuxEnabled = GetBool(abyt, i)
            ' GetLevel sign-extends, so a stored 250 reads as -6.
            .intAuxGain = GetLevel(abyt, i, -6, 12) : .intOutputLevel = GetLevel(abyt, i, -6, 12)
            .intBalance = GetLevel(abyt, i, -12, 12)
            .intBassEQ = GetLevel(abyt, i, -6, 6) : .intTrebleEQ = GetLevel(abyt, i, -6, 6)
            .bytBrightLevel = GetByte(abyt, i, BrightLevels.Min, BrightLevels.Max)
            .boolDisableAntennaCheck = GetBool(abyt, i) : .boolDisableAM = GetBool(abyt, i) : .boolDisableWX = GetBool(abyt, i)
            .boolFineTuningEnabled = GetBool(abyt, i) : .boolDisableNoiseBlanking = GetBool(abyt, i)
            .bytSeekThresholdFM = GetByte(abyt, i, 1, 5) : .bytSeekThresholdAM = GetByte(abyt, i, 1, 5)
            .bytSeekThresholdWX = GetByte(abyt, i, 1, 5)
            .bytRegion = GetByte(abyt, i, 0, 4) : .bytPreEmphasis = GetByte(abyt, i, 0, 1)
            ' Each limit is clamped on its own; a zeroed buffer reads as 8750 for both.
            .intFMMin = GetInt32(abyt, i, 8750, 10800) : .intFMMax = GetInt32(abyt, i, 8750, 10800)
            .bytFMStep = GetByte(abyt, i, 5, 25)
            .intAMMin = GetInt32(abyt, i, 522, 1720) : .intAMMax = GetInt32(abyt, i, 522, 1720)
            .bytAMStep = GetByte(abyt, i, 1, 25)
        End With

        i = c_intOffsetBanks
        For b As Integer = 0 To cg_intPresetBanks - 1
            strPresetBankFM(b) = GetString(abyt, i, c_intNameLength)
        Next

        i = c_intOffsetPresetsFM
        For b As Integer = 0 To cg_intPresetBanks - 1
            For p As Integer = 0 To cg_intPresetsPerBank - 1
                ' Each slot gets a new object, so preset references taken before a decode no
                ' longer belong to the configuration.
                Dim objPreset As New clsPresetFM
                objPreset.strName = GetString(abyt, i, c_intNameLength)
                objPreset.bytBand = CType(GetByte(abyt, i, 0, 2), clsPresetFM.Bands)
                ' The full Integer range means no clamping.
                objPreset.intFreq = GetInt32(abyt, i, Integer.MinValue, Integer.MaxValue)
                objPreset.boolMono = GetBool(abyt, i)
                objPreset.bytHighCut = CType(GetByte(abyt, i, 0, 7), clsPresetFM.HighCutFreqs)
                objPreset.intVolume = GetLevel(abyt, i, -6, 6)
                PresetFM(b, p) = objPreset
            Next
        Next

        i = c_intOffsetCategories
        For c As Integer = 0 To 255
            strCategory(c) = GetString(abyt, i, c_intNameLength)
            ' Keeps only values 1 and 2, so a stored status comes back as at most 3.
            bytCategoryStatus(c) = abyt(c_intOffsetCategoryStatus + c) And (CategoryStatus.UsedButNoDisplay Or CategoryStatus.maskDisplay)
        Next

        i = c_intOffsetFMFreqTable
        For f As Integer = 0 To FreqTables.FMFreqTable.GetUpperBound(0)
            ' Entries are replaced rather than updated, like the presets.
            FreqTables.FMFreqTable(f) = GetFreqEntry(abyt, i)
        Next
        i = c_intOffsetAMFreqTable
        For f As Integer = 0 To FreqTables.AMFreqTable.GetUpperBound(0)
            FreqTables.AMFreqTable(f) = GetFreqEntry(abyt, i)
        Next
    End Sub

    Private Sub EncodeXM()
        Dim abyt As Byte() = m_abytRawXM
        ' Clears only the 2188 used bytes, keeping the XM firmware area beyond.
        Array.Clear(abyt, 0, c_intUsedBytesXM)
        SignatureXM.intUsedBytes = c_intUsedBytesXM
        PutSignature(abyt, SignatureXM)

        Dim i As Integer = c_intOffsetConfig
        With ConfigXM
            ' Fields are in a different order from ConfigFM (brightness before levels, output
            ' level fourth); DecodeXM follows this order.
            PutByte(abyt, i, .bytSource(0)) : PutByte(abyt, i, .bytSource(1))
            PutBool(abyt, i, .boolAutoOn) : PutBool(abyt, i, .boolAuxEnabled) : PutBool(abyt, i, .boolDisableAntennaCheck)
            PutByte(abyt, i, .bytBrightLevel)
            PutLevel(abyt, i, .intAuxGain) : PutLevel(abyt, i, .intBalance) : PutLevel(abyt, i, .intBassEQ)
            PutLevel(abyt, i, .intOutputLevel) : PutLevel(abyt, i, .intTrebleEQ)
        End With

        i = c_intOffsetBanks
        For Each strBank As String In strPresetBankXM
            PutString(abyt, i, strBank, c_intNameLength)
        Next

        ' 19 bytes per preset: name, SID, mono flag and volume.
        i = c_intOffsetPresetsXM
        For Each objPreset As clsPresetXM In PresetXM
            PutString(abyt, i, objPreset.strName, c_intNameLength)
            PutByte(abyt, i, objPreset.bytSID)
            PutBool(abyt, i, objPreset.boolMono)
            PutLevel(abyt, i, objPreset.intVolume)
        Next
    End Sub

    Private Sub DecodeXM()
        Dim abyt As Byte() = m_abytRawXM
        GetSignature(abyt, SignatureXM)

        Dim i As Integer = c_intOffsetConfig
        With ConfigXM
            .bytSource(0) = GetByte(abyt, i) : .bytSource(1) = GetByte(abyt, i)
            .boolAutoOn = GetBool(abyt, i) : .boolAuxEnabled = GetBool(abyt, i) : .boolDisableAntennaCheck = GetBool(abyt, i)
            .bytBrightLevel = GetByte(abyt, i, BrightLevels.Min, BrightLevels.Max)
            .intAuxGain = GetLevel(abyt, i, -6, 12) : .intBalance = GetLevel(abyt, i, -12, 12)
            .intBassEQ = GetLevel(abyt, i, -6, 6)
            .intOutputLevel = GetLevel(abyt, i, -6, 12) : .intTrebleEQ = GetLevel(abyt, i, -6, 6)
        End With

        i = c_intOffsetBanks
        For b As Integer = 0 To cg_intPresetBanks - 1
            strPresetBankXM(b) = GetString(abyt, i, c_intNameLength)
        Next

        i = c_intOffsetPresetsXM
        For b As Integer = 0 To cg_intPresetBanks - 1
            For p As Integer = 0 To cg_intPresetsPerBank - 1
                Dim objPreset As New clsPresetXM
                objPreset.strName = GetString(abyt, i, c_intNameLength)
                ' SID is read unclamped.
                objPreset.bytSID = GetByte(abyt, i)
                objPreset.boolMono = GetBool(abyt, i)
                objPreset.intVolume = GetLevel(abyt, i, -6, 6)
                PresetXM(b, p) = objPreset
            Next
        Next
    End Sub

    Private Sub EncodeX()
        Dim abyt As Byte() = m_abytRawX
        ' Clears the 2908-byte config area; the firmware from 4224 on is untouched.
        Array.Clear(abyt, 0, c_intUsedBytesX)
        SignatureX.intUsedBytes = c_intUsedBytesX
        PutSignature(abyt, SignatureX)

        Dim i As Integer = c_intOffsetConfig
        With ConfigX
            PutByte(abyt, i, .bytSource(0)) : PutByte(abyt, i, .bytSource(1))
            ' This record is 32 bytes. Its order differs from ConfigFM and must match DecodeX.
            PutBool(abyt, i, .boolAutoOn) : PutByte(abyt, i, .bytBrightLevel) : PutByte(abyt, i, .bytAntennaCheck)
            PutBool(abyt, i, .boolDisableAM) : PutBool(abyt, i, .boolDisableFM)
            PutBool(abyt, i, .boolDisableSIR(0)) : PutBool(abyt, i, .boolDisableSIR(1))
            PutBool(abyt, i, .boolFineTuningEnabled)
            PutByte(abyt, i, .bytSeekThresholdFM) : PutByte(abyt, i, .bytSeekThresholdAM)
            PutByte(abyt, i, .bytRegion) : PutByte(abyt, i, .bytPreEmphasis)
            PutInt32(abyt, i, .intFMMin) : PutInt32(abyt, i, .intFMMax) : PutByte(abyt, i, .bytFMStep)
            PutInt32(abyt, i, .intAMMin) : PutInt32(abyt, i, .intAMMax) : PutByte(abyt, i, .bytAMStep)
        End With

        i = c_intOffsetBanks
        For Each strBank As String In strPresetBankX
            PutString(abyt, i, strBank, c_intNameLength)
        Next

        i = c_intOffsetPresetsX
        ' 27 bytes per preset, so 100 presets end at 208 + 2700 = 2908.
        For Each objPreset As clsPresetX In PresetX
            PutString(abyt, i, objPreset.strName, c_intNameLength)
            PutByte(abyt, i, objPreset.bytBand)
            PutInt32(abyt, i, objPreset.intFreq)
            PutBool(abyt, i, objPreset.boolIsFavorite)
            PutInt32(abyt, i, objPreset.intEnsembleId)
            PutBool(abyt, i, objPreset.boolIsSecondary)
        Next
    End Sub

    Private Sub DecodeX()
        Dim abyt As Byte() = m_abytRawX
        GetSignature(abyt, SignatureX)

        Dim i As Integer = c_intOffsetConfig
        With ConfigX
            .bytSource(0) = GetByte(abyt, i) : .bytSource(1) = GetByte(abyt, i)
            ' bytAntennaCheck is clamped to the AntennaSettings range 0..2.
            .boolAutoOn = GetBool(abyt, i) : .bytBrightLevel = GetByte(abyt, i, BrightLevels.Min, BrightLevels.Max) : .bytAntennaCheck = GetByte(abyt, i, 0, 2)
            .boolDisableAM = GetBool(abyt, i) : .boolDisableFM = GetBool(abyt, i)
            .boolDisableSIR(0) = GetBool(abyt, i) : .boolDisableSIR(1) = GetBool(abyt, i)
            .boolFineTuningEnabled = GetBool(abyt, i)
            .bytSeekThresholdFM = GetByte(abyt, i, 1, 5) : .bytSeekThresholdAM = GetByte(abyt, i, 1, 5)
            .bytRegion = GetByte(abyt, i, 0, 4) : .bytPreEmphasis = GetByte(abyt, i, 0, 1)
            .intFMMin = GetInt32(abyt, i, 87500, 108000) : .intFMMax = GetInt32(abyt, i, 87500, 108000)
            ' The step clamp is ten times DecodeFM's, in line with the 1/1000 MHz unit.
            .bytFMStep = GetByte(abyt, i, 50, 250)
            .intAMMin = GetInt32(abyt, i, 522, 1720) : .intAMMax = GetInt32(abyt, i, 522, 1720)
            .bytAMStep = GetByte(abyt, i, 1, 25)
        End With

        i = c_intOffsetBanks
        For b As Integer = 0 To cg_intPresetBanksX - 1
            strPresetBankX(b) = GetString(abyt, i, c_intNameLength)
        Next

        i = c_intOffsetPresetsX
        For b As Integer = 0 To cg_intPresetBanksX - 1
            For p As Integer = 0 To cg_intPresetsPerBankX - 1
                Dim objPreset As New clsPresetX
                objPreset.strName = GetString(abyt, i, c_intNameLength)
                ' The 0..3 clamp covers all four Bands, even those absent from the current model's
                ' combo.
                objPreset.bytBand = CType(GetByte(abyt, i, 0, 3), clsPresetX.Bands)
                objPreset.intFreq = GetInt32(abyt, i, Integer.MinValue, Integer.MaxValue)
                objPreset.boolIsFavorite = GetBool(abyt, i)
                objPreset.intEnsembleId = GetInt32(abyt, i, Integer.MinValue, Integer.MaxValue)
                objPreset.boolIsSecondary = GetBool(abyt, i)
                PresetX(b, p) = objPreset
            Next
        Next
    End Sub

#End Region

#Region " Helpers "

    Private Shared Function HasEmptyName(ByVal astrNames As String()) As Boolean
        For Each strName As String In astrNames
            ' VB string equality treats Nothing as equal to an empty string, so unset names count
            ' as free too.
            If strName = "" Then Return True
        Next
        Return False
    End Function

    ' Copies a buffer into a pre-allocated image, which is never replaced by a shorter array.
    Private Shared Sub CopyInto(ByVal abytSource As Byte(), ByVal abytTarget As Byte())
        ' The same array means a getter's result was assigned back, so only the following decode
        ' matters. Nothing leaves the buffer unchanged, and the setter still decodes it.
        If abytSource Is abytTarget Or abytSource Is Nothing Then Exit Sub
        Array.Clear(abytTarget, 0, abytTarget.Length)
        ' Example: a 3000-byte array into the 21120-byte RawX fills 3000 bytes and leaves the rest
        ' zero.
        Array.Copy(abytSource, abytTarget, Math.Min(abytSource.Length, abytTarget.Length))
    End Sub

    Private Shared Sub PutSignature(ByVal abyt As Byte(), ByVal objSignature As clsSignature)
        ' Fields land at offsets 0, 16, 48 and 52: model 16 bytes, name 32, version 4, flag 1.
        Dim i As Integer = c_intOffsetSignature
        PutString(abyt, i, objSignature.strModel, c_intNameLength)
        PutString(abyt, i, objSignature.strConfigName, c_intConfigNameLength)
        PutInt32(abyt, i, objSignature.intSysVerNum)
        PutBool(abyt, i, objSignature.boolSysVerModified)
    End Sub

    Private Shared Sub GetSignature(ByVal abyt As Byte(), ByVal objSignature As clsSignature)
        Dim i As Integer = c_intOffsetSignature
        objSignature.strModel = GetString(abyt, i, c_intNameLength)
        objSignature.strConfigName = GetString(abyt, i, c_intConfigNameLength)
        objSignature.intSysVerNum = GetInt32(abyt, i, Integer.MinValue, Integer.MaxValue)
        objSignature.boolSysVerModified = GetBool(abyt, i)
    End Sub

    Private Shared Sub PutFreqEntry(ByVal abyt As Byte(), ByRef i As Integer, ByVal objEntry As clsFreqTables.clsFreqTableEntry)
        ' 20 bytes per entry: 16 for the text, then the four category slots in order.
        PutString(abyt, i, objEntry.strDesc, c_intNameLength)
        For k As Integer = 0 To 3
            PutByte(abyt, i, objEntry.bytCategory(k))
        Next
    End Sub

    Private Shared Function GetFreqEntry(ByVal abyt As Byte(), ByRef i As Integer) As clsFreqTables.clsFreqTableEntry
        Dim objEntry As New clsFreqTables.clsFreqTableEntry
        objEntry.strDesc = GetString(abyt, i, c_intNameLength)
        For k As Integer = 0 To 3
            objEntry.bytCategory(k) = GetByte(abyt, i)
        Next
        Return objEntry
    End Function

    Private Shared Sub PutByte(ByVal abyt As Byte(), ByRef i As Integer, ByVal bytValue As Byte)
        abyt(i) = bytValue
        i += 1
    End Sub

    Private Shared Sub PutBool(ByVal abyt As Byte(), ByRef i As Integer, ByVal boolValue As Boolean)
        PutByte(abyt, i, If(boolValue, CByte(1), CByte(0)))
    End Sub

    ' A signed level (-128..127) in one byte.
    Private Shared Sub PutLevel(ByVal abyt As Byte(), ByRef i As Integer, ByVal intValue As Integer)
        ' Keeps the two's complement low byte: -6 And &HFF = 250, which GetLevel turns back into
        ' -6. Values outside -128..127 wrap.
        PutByte(abyt, i, CByte(intValue And &HFF))
    End Sub

    ''' <summary>
    ''' Writes at a fixed offset without advancing, low byte first; e.g. 300 is written as 2C 01.
    ''' </summary>
    Private Shared Sub PutInt16(ByVal abyt As Byte(), ByVal i As Integer, ByVal intValue As Integer)
        abyt(i) = CByte(intValue And &HFF)
        abyt(i + 1) = CByte((intValue >> 8) And &HFF)
    End Sub

    Private Shared Sub PutInt32(ByVal abyt As Byte(), ByRef i As Integer, ByVal intValue As Integer)
        ' BitConverter uses the machine's byte order, the same one GetInt32 reads with.
        BitConverter.GetBytes(intValue).CopyTo(abyt, i)
        i += 4
    End Sub

    Private Shared Sub PutString(ByVal abyt As Byte(), ByRef i As Integer, ByVal strValue As String, ByVal intLength As Integer)
        Dim abytText As Byte() = sm_objLatin1.GetBytes(If(strValue, ""))
        ' Copies at most intLength bytes and writes no padding or terminator, relying on the
        ' buffer being zeroed. The index moves the full width either way.
        Array.Copy(abytText, 0, abyt, i, Math.Min(abytText.Length, intLength))
        i += intLength
    End Sub

    Private Shared Function GetByte(ByVal abyt As Byte(), ByRef i As Integer) As Byte
        i += 1
        Return abyt(i - 1)
    End Function

    Private Shared Function GetByte(ByVal abyt As Byte(), ByRef i As Integer, ByVal intMin As Integer, ByVal intMax As Integer) As Byte
        ' Clamps after reading: with 1..5, a stored 0 reads as 1 and a 9 as 5. The index advances
        ' by one either way.
        Return CByte(Math.Min(Math.Max(CInt(GetByte(abyt, i)), intMin), intMax))
    End Function

    Private Shared Function GetBool(ByVal abyt As Byte(), ByRef i As Integer) As Boolean
        ' Any non-zero byte is True; PutBool writes 1.
        Return GetByte(abyt, i) <> 0
    End Function

    Private Shared Function GetLevel(ByVal abyt As Byte(), ByRef i As Integer, ByVal intMin As Integer, ByVal intMax As Integer) As Integer
        Dim intValue As Integer = GetByte(abyt, i)
        ' Sign extension maps 128..255 to -128..-1 before clamping.
        If intValue > 127 Then intValue -= 256
        Return Math.Min(Math.Max(intValue, intMin), intMax)
    End Function

    Private Shared Function GetInt32(ByVal abyt As Byte(), ByRef i As Integer, ByVal intMin As Integer, ByVal intMax As Integer) As Integer
        ' Reads four bytes at i, so the index must leave room for them or BitConverter throws.
        Dim intValue As Integer = BitConverter.ToInt32(abyt, i)
        i += 4
        Return Math.Min(Math.Max(intValue, intMin), intMax)
    End Function

    Private Shared Function GetString(ByVal abyt As Byte(), ByRef i As Integer, ByVal intLength As Integer) As String
        Dim strValue As String = sm_objLatin1.GetString(abyt, i, intLength)
        i += intLength
        ' Text stops at the first zero byte. A name that fills the full width has none and is
        ' returned whole.
        Dim intEnd As Integer = strValue.IndexOf(ChrW(0))
        Return If(intEnd >= 0, strValue.Substring(0, intEnd), strValue)
    End Function

#End Region

End Class
