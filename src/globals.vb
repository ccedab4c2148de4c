Option Strict On
Option Explicit On

Imports Microsoft.Win32
Imports System.Globalization
Imports System.IO


Public Module Globals

    ''' <summary>
    ''' Member order matches strModels and BoardModel, which are indexed by CInt of a model. None
    ''' and Unknown have names but no BoardModel entry.
    ''' </summary>
    Public Enum Models
        T2DFG
        T2DXG
        T2FXG
        T2DFG_Retro
        T2DXG_Retro
        T2FXG_Retro
        T2DF
        T2DX
        T2FX
        T2SIR
        T2FAM
        T2DAB
        None
        Unknown
    End Enum

    ''' <summary>
    ''' One display name per Models member, in enum order (14 entries).
    ''' </summary>
    Public strModels As String() = {"NV-T2DFG", _
                                    "NV-T2DXG", _
                                    "NV-T2FXG", _
                                    "NV-T2DFG in T2 Mode", _
                                    "NV-T2DXG in T2 Mode", _
                                    "NV-T2FXG in T2 Mode", _
                                    "NV-T2DF", _
                                    "NV-T2DX", _
                                    "NV-T2FX", _
                                    "NV-T2SIR", _
                                    "NV-T2FAM", _
                                    "NV-T2DAB", _
                                    "(none)", _
                                    "NV-T2xxG MIXED!!!"}

    ' List of models that are presently supported (except version)
    ' v1.9 not all firmware is finished
    Public ModelSupportedList As Models() = {Models.T2DFG, _
                                             Models.T2DXG, _
                                             Models.T2FXG, _
                                             Models.T2SIR, _
                                             Models.T2FAM, _
                                             Models.T2DAB}

    ' Firmware Filenames. The indexes aline to the Boards below.
    ' Don't touch, unless changing EEPROM memory model.
    Public strBoardFWFilespec As String() = {"", _
                                             "", _
                                             "NV-T2FMGRv?_??", _
                                             "NV-T2XMGRv?_??", _
                                             "NV-T2FMGv?_??", _
                                             "NV-T2XMGv?_??", _
                                             "NV-T2SIRv?_??", _
                                             "NV-T2SIRv?_??", _
                                             "NV-T2DABv?_??"}
    ''' <summary>
    ''' Indexed by CInt(Models) for the first 12 members. Each value, as CInt(Boards), indexes
    ''' strBoardFWFilespec.
    ''' </summary>
    Public BoardModel As Boards() = {Boards.FMG, _
                                     Boards.XMG, _
                                     Boards.FMG, _
                                     Boards.FMG_Retro, _
                                     Boards.XMG_Retro, _
                                     Boards.FMG_Retro, _
                                     Boards.FM, _
                                     Boards.XM, _
                                     Boards.FM, _
                                     Boards.SIR, _
                                     Boards.FAM, _
                                     Boards.DAB}

    ' Major and minor version numbers for the configurator. The beta version is an
    '    informal string to laccommodate various extensions in common usage such as
    '    A, B, 1 or pre 1 for instance. Beta builds are those intended for external
    '    inclusion.

    Public Const cg_intVersionMajor As Integer = 1
    Public Const cg_intVersionMinor As Integer = 14
    Public Const cg_strVersionBeta As String = ""

    ' Boards we know about
    Public Enum Boards
        ''' <summary>
        ''' These numeric values index strBoardFWFilespec, so renumbering shifts every firmware
        ''' lookup.
        ''' </summary>
        FM = 0
        XM = 1
        FMG_Retro = 2
        XMG_Retro = 3
        FMG = 4
        XMG = 5
        ''' <summary>
        ''' Alias of XMG (5). SIR, FAM and DAB are numbered after it.
        ''' </summary>
        LAST_OLD = XMG
        SIR = 6
        FAM = 7
        DAB = 8
    End Enum

    ' Configurator's main form
    Public g_objMain As fclsMain

    ' Location of executable
    Public g_strDirectory As String

    ' User's section in the registry
    Public g_keyUser As RegistryKey

    ' Current configuration data
    Public g_objConfigData As clsConfigData

    ' Preset layout: banks and presets per bank
    Public Const cg_intPresetBanks As Integer = 10
    Public Const cg_intPresetsPerBank As Integer = 10
    ''' <summary>
    ''' Both layouts hold 100 presets: 10 x 10 and 5 x 20.
    ''' </summary>
    Public Const cg_intPresetBanksX As Integer = 5
    Public Const cg_intPresetsPerBankX As Integer = 20
    '   Note: cg_intPresetsPerBank * cg_intPresetBanks = cg_intPresetsPerBankX * cg_intPresetBanksX

    ' True if in Advanced Mode
    Public g_boolAdvancedView As Boolean = False

    ' True if testing in-house
    Public g_boolAtNorlaNor As Boolean = False
    Public g_boolSlowSend As Boolean = False

    ' Various file types
    Public Enum FileTypes
        ''' <summary>
        ''' Selects the subfolder and the extension used by QualifyFileName. Documentation gets a
        ''' folder but no extension.
        ''' </summary>
        Config
        Firmware
        Documentation
        XMChannelList
        SiriusChannelList
        DABChannelList
    End Enum

    ' XM Channel List file and data
    Public cg_strXMChannelList As String = "ChannelList.xm"
    ''' <summary>
    ''' Holds clsXMChannel objects only. FillXMChannelList clears and refills it.
    ''' </summary>
    Public g_listXMChannels As New ArrayList
    Public Class clsXMChannel
        Public bytChannelNumber As Byte
        Public bytSid As Byte
        Public strName As String
    End Class

    ' Sirius Channel List file and data
    Public cg_strSiriusChannelList As String = "ChannelList.sir"
    Public g_listSiriusChannels As New ArrayList
    Public Class clsSiriusChannel
        Public bytChannelNumber As Byte
        Public bytSID As Byte
        Public strName As String
    End Class
    ' DAB Channel List file and data
    Public cg_strDABChannelList As String = "ChannelList.dab"
    Public g_listDABChannels As New ArrayList
    Public Class clsDABChannel
        Public intEnsembleID As Integer
        Public boolIsSecondary As Boolean
        Public strName As String
    End Class

    ' Sources on the tuner
    Public Enum Sources As Byte
        ''' <summary>
        ''' Byte-sized for the tuner. StandAlone is 0 and NotAssigned is 255, outside Src1..Src6.
        ''' </summary>
        Src1 = 1
        Src2 = 2
        Src3 = 3
        Src4 = 4
        Src5 = 5
        Src6 = 6
        NotAssigned = 255
        StandAlone = 0
    End Enum

    ' Font brightness levels on the tuner
    Public Enum BrightLevels As Byte
        ''' <summary>
        ''' Aliases share values (Min = Level1 = 0, Def = Level5 = 4, Max = Level7 = 6), so a byte
        ''' maps back to either name.
        ''' </summary>
        Min = 0
        Level1 = 0
        Level2 = 1
        Level3 = 2
        Level4 = 3
        Level5 = 4
        Def = 4
        Level6 = 5
        Level7 = 6
        Max = 6
    End Enum

    ''' <summary>
    ''' Fixed columns: chars 0-2 channel, 4-6 SID, and the name with one character trimmed at each
    ''' end. For "012 034 "Hits"", channel is 12, SID is 34 and the name is Hits. A missing file
    ''' leaves the list empty.
    ''' </summary>
    Public Sub FillXMChannelList()
        ' Make sure list is empty
        g_listXMChannels.Clear()

        ' Locate the file
        Dim strFileName As String = cg_strXMChannelList
        QualifyFileName(strFileName, Globals.FileTypes.XMChannelList)
        If Not File.Exists(strFileName) Then Exit Sub

        ' Open the XM Channel List file
        Using sr As New StreamReader(New FileStream(strFileName, FileMode.Open, FileAccess.Read), False)

        ' Read in each file entry and add to the list
        Dim strLine As String
        While True
            ' Read in the next line
            strLine = sr.ReadLine()
            If IsNothing(strLine) Then Exit While

            Dim objChannel As New clsXMChannel
            ' Parse it
            objChannel.bytChannelNumber = CByte(strLine.Substring(0, 3))
            objChannel.bytSid = CByte(strLine.Substring(4, 3))
            ' Lines shorter than 10 characters make Substring throw.
            objChannel.strName = strLine.Substring(9, strLine.Length - 10)

            ' Add to the list
            If (objChannel.bytSid = 0) Then Exit While
            g_listXMChannels.Add(objChannel)
        End While
        End Using
    End Sub

    ''' <summary>
    ''' Format is channel,SID,"name". For 184,52,"Hits" the channel is 184, the SID is 52 and the
    ''' name is Hits. A line without two commas makes Substring throw.
    ''' </summary>
    Public Sub FillSiriusChannelList()
        ' Make sure list is empty
        g_listSiriusChannels.Clear()

        ' Locate the file
        Dim strFileName As String = cg_strSiriusChannelList
        QualifyFileName(strFileName, Globals.FileTypes.SiriusChannelList)
        If Not File.Exists(strFileName) Then Exit Sub

        ' Open the siriusl Channel List file
        Using sr As New StreamReader(New FileStream(strFileName, FileMode.Open, FileAccess.Read), False)

        ' Read in each file entry and add to the list
        Dim strLine As String
        Dim strTempString As String

        While True
            ' Read in the next line
            strLine = sr.ReadLine()
            If IsNothing(strLine) Then Exit While

            Dim objChannel As New clsSiriusChannel
            ' Parse it
            strTempString = strLine.Substring(0, strLine.IndexOf(","))
            objChannel.bytChannelNumber = CByte(strTempString)
            strLine = strLine.Substring(strLine.IndexOf(",") + 1)
            strTempString = strLine.Substring(0, strLine.IndexOf(","))
            objChannel.bytSID = CByte(strTempString)
            ' Only the first two commas split fields, so a name may itself contain commas.
            strTempString = strLine.Substring(strLine.IndexOf(",") + 1)
            objChannel.strName = strTempString.Substring(1, strTempString.Length - 2)

            ' Add to the list
            If objChannel.bytChannelNumber = 0 And objChannel.bytSID = 0 And objChannel.strName = "" Then Exit While
            If objChannel.bytChannelNumber <> 0 Then g_listSiriusChannels.Add(objChannel)
        End While
        End Using
    End Sub

    ''' <summary>
    ''' Format is ensembleID,flag,"name". For 4097,1,"Radio" the comma is at 4, so the entry is
    ''' secondary and the name is taken from offset 8 with length 14 - 9 = 5, giving Radio.
    ''' </summary>
    Public Sub FillDABChannelList()
        ' Make sure list is empty
        g_listDABChannels.Clear()

        ' Locate the file
        Dim strFileName As String = cg_strDABChannelList
        QualifyFileName(strFileName, Globals.FileTypes.DABChannelList)
        If Not File.Exists(strFileName) Then Exit Sub

        ' Open the DAB Channel List file
        Using sr As New StreamReader(New FileStream(strFileName, FileMode.Open, FileAccess.Read), False)

        ' Read in each file entry and add to the list
        Dim strLine As String
        While True
            ' Read in the next line
            strLine = sr.ReadLine()
            If IsNothing(strLine) Then Exit While

            ' Parse it
            Dim intCommaPos As Integer

            Dim objChannel As New clsDABChannel
            intCommaPos = strLine.IndexOf(",")
            ' Integer.Parse throws on non-numeric text. An ID of 0 ends the list.
            objChannel.intEnsembleID = Integer.Parse(strLine.Substring(0, intCommaPos))
            objChannel.boolIsSecondary = (strLine.Substring(intCommaPos + 1, 1) = "1")
            objChannel.strName = strLine.Substring(intCommaPos + 4, strLine.Length - (intCommaPos + 5))

            ' Add to the list
            If (objChannel.intEnsembleID = 0) Then Exit While
            g_listDABChannels.Add(objChannel)
        End While
        End Using
    End Sub


    ' Qualify the filename given
    Public Sub QualifyFileName(ByRef strFileName As String, ByVal intFileType As FileTypes)
        ' A name that already has a directory part is returned unchanged, and no extension is
        ' added to it.
        Dim strDirName As String = g_strDirectory
        Dim strTempExt As String

        ' Leave now if a fully qualified file already
        If Path.GetDirectoryName(strFileName) <> "" Then Exit Sub

        ' Otherwise qualify the path
        Select Case intFileType
            Case FileTypes.Config
                strFileName = strDirName & "\Config\" & strFileName
            Case FileTypes.XMChannelList
                strFileName = strDirName & "\Config\" & strFileName
            Case FileTypes.SiriusChannelList
                strFileName = strDirName & "\Config\" & strFileName
            Case FileTypes.DABChannelList
                strFileName = strDirName & "\Config\" & strFileName
            Case FileTypes.Firmware
                strFileName = strDirName & "\Firmware\" & strFileName
            Case FileTypes.Documentation
                strFileName = strDirName & "\Documentation\" & strFileName
        End Select

        ' Dropping a trailing dot turns "name." into "name.t2gf" rather than "name..t2gf".
        If strFileName.EndsWith(".") Then
            strFileName = strFileName.Substring(0, strFileName.Length - 1)
        End If

        ' Append the file type's extension unless it is already there
        Select Case intFileType
            Case FileTypes.Config
                strTempExt = Path.GetExtension(strFileName)
                ' A fixed culture keeps the lowercase comparison independent of the user's locale.
                ' A different extension is appended, not replaced, so "a.txt" becomes
                ' "a.txt.t2gc".
                If strTempExt.ToLower(New CultureInfo("en-US", False)) <> ".t2gc" Then strFileName &= ".t2gc"
            Case FileTypes.XMChannelList
                strTempExt = Path.GetExtension(strFileName)
                If strTempExt.ToLower(New CultureInfo("en-US", False)) <> ".xm" Then strFileName &= ".xm"
            Case FileTypes.SiriusChannelList
                strTempExt = Path.GetExtension(strFileName)
                If strTempExt.ToLower(New CultureInfo("en-US", False)) <> ".sir" Then strFileName &= ".sir"
            Case FileTypes.DABChannelList
                strTempExt = Path.GetExtension(strFileName)
                If strTempExt.ToLower(New CultureInfo("en-US", False)) <> ".dab" Then strFileName &= ".dab"
            Case FileTypes.Firmware
                strTempExt = Path.GetExtension(strFileName)
                ' Wildcard specs such as NV-T2SIRv?_?? have no extension, so ".t2gf" is appended
                ' before the directory search.
                If strTempExt.ToLower(New CultureInfo("en-US", False)) <> ".t2gf" Then strFileName &= ".t2gf"
        End Select
    End Sub

    ' Simple delay.
    Public Sub Delay(ByVal mSec As Integer)
        ' Busy-waits while pumping messages, so other UI events can run during the delay. A zero
        ' or negative delay still pumps once.
        Dim QuittingTime As Date = Now.AddMilliseconds(mSec)

        Do
            Application.DoEvents()
        Loop While DateTime.Compare(Now, QuittingTime) < 0
    End Sub

    Public Function IsSomething(ByVal obj As Object) As Boolean
        Return Not (obj Is Nothing)
    End Function

    ' Find the revisions for all the firmware files.
    Public Function FirmwareList() As String
        Dim FWListString As String = ""
        Dim BoardKind As Boards
        Dim strTempFilespec As String
        Dim strFWList() As String
        Dim FirmwareString As String
        Dim MajorRevNumber As String
        Dim MinorRevNumber As String

        ' Find the files for each tuner
        For Each tuner As Models In ModelSupportedList
            ' Only ModelSupportedList members reach here, and all of them are within BoardModel.
            BoardKind = BoardModel(CInt(tuner))
            strTempFilespec = strBoardFWFilespec(CInt(BoardKind))

            ' Locate the file
            QualifyFileName(strTempFilespec, Globals.FileTypes.Firmware)
            ' Throws if the Firmware folder does not exist.
            strFWList = Directory.GetFiles(Path.GetDirectoryName(strTempFilespec), Path.GetFileName(strTempFilespec))

            ' Pick the file
            If IsSomething(strFWList) And strFWList.GetLength(0) <> 0 Then
                ' Put all file names to lower case.
                For i As Integer = 0 To strFWList.GetUpperBound(0)
                    strFWList(i) = Path.GetFileNameWithoutExtension(strFWList(i)).ToLower(New CultureInfo("en-US", False))
                Next
                ' Sort the file list and pick the last one.
                Array.Sort(strFWList)
                ' With a one-digit major and a two-digit minor, sorted order is version order
                ' (v1_09 before v1_14), so the last entry is the newest.
                FirmwareString = strFWList(strFWList.GetUpperBound(0))

                ' Parse the file name, looking for revision numbers
                ' Locate the revision numbers
                If BoardKind = Boards.FMG Or BoardKind = Boards.XMG Or _
                   BoardKind = Boards.SIR Or BoardKind = Boards.FAM Or _
                   BoardKind = Boards.DAB Then
                    ' FMG, XMG, Sirius, FAM, DAB
                    MajorRevNumber = FirmwareString.Substring(9, 1)
                    ' For "nv-t2sirv1_14" the major is at offset 9 and the minor at offsets 11-12.
                    ' Retro names carry an extra "r", which shifts both by one.
                    MinorRevNumber = FirmwareString.Substring(11, 2)
                Else
                    ' FMG_Retro, XMG_Retro
                    MajorRevNumber = FirmwareString.Substring(10, 1)
                    MinorRevNumber = FirmwareString.Substring(12, 2)
                End If

                FWListString &= "    " & strModels(CInt(tuner)) & ":  v" & MajorRevNumber & "." & MinorRevNumber & vbNewLine
            End If
        Next

        Return FWListString
    End Function

End Module
