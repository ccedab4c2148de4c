Option Strict On
Option Explicit On

''' <summary>
''' Kinds of tuner the STAND-IN board can play. FM, XM, FMG_T2 (an FMG in T2 mode, the program's
''' FMG_Retro) and XMG_T2 answer as the program expects and are refused by it. SIR, FAM and DAB are
''' high-speed kinds and only sit on tuner A.
''' </summary>
Public Enum TunerKind
    None
    FM
    XM
    FMG_T2
    XMG_T2
    FMG
    XMG
    SIR
    FAM
    DAB
End Enum

''' <summary>The command line of the stand-in tuner board (see Program.Usage).</summary>
Public Class BoardOptions
    Public Port As Integer = 47001
    Public KindA As TunerKind = TunerKind.FMG
    Public KindB As TunerKind = TunerKind.None
    ''' <summary>Firmware version "X.YZ" both tuners report.</summary>
    Public Version As String = "1.14"
    Public StateFolder As String = "TunerBoardState"
    Public XMFile As String
    Public SiriusFile As String
    Public DABFile As String
    ''' <summary>Block index that is spoiled once per direction (-1: none): on a read the board
    ''' sends it once with a wrong CRC, on a write it NAKs it once.</summary>
    Public NakBlock As Integer = -1

    ''' <summary>Reads the options; throws ArgumentException on a bad one.</summary>
    Public Shared Function Parse(ByVal args As String()) As BoardOptions
        Dim o As New BoardOptions
        Dim i As Integer = 0
        While i < args.Length
            Dim strName As String = args(i).ToLowerInvariant()
            If i + 1 >= args.Length Then Throw New ArgumentException("missing value for " & args(i))
            Dim strValue As String = args(i + 1)
            Select Case strName
                Case "--port" : o.Port = Integer.Parse(strValue)
                Case "--a" : o.KindA = ParseKind(strValue)
                Case "--b" : o.KindB = ParseKind(strValue)
                Case "--version" : o.Version = strValue
                Case "--state" : o.StateFolder = strValue
                Case "--xm" : o.XMFile = strValue
                Case "--sirius" : o.SiriusFile = strValue
                Case "--dab" : o.DABFile = strValue
                Case "--nak-block" : o.NakBlock = Integer.Parse(strValue)
                Case Else : Throw New ArgumentException("unknown option " & args(i))
            End Select
            i += 2
        End While
        If Not System.Text.RegularExpressions.Regex.IsMatch(o.Version, "^\d\.\d\d$") Then
            Throw New ArgumentException("--version must look like 1.14")
        End If
        If IsHighSpeed(o.KindB) Then Throw New ArgumentException("SIR, FAM and DAB sit on tuner A only")
        Return o
    End Function

    Private Shared Function ParseKind(ByVal strValue As String) As TunerKind
        Dim k As TunerKind
        If Not [Enum].TryParse(strValue, True, k) Then Throw New ArgumentException("unknown tuner kind " & strValue)
        Return k
    End Function

    Public Shared Function IsHighSpeed(ByVal k As TunerKind) As Boolean
        Return k = TunerKind.SIR OrElse k = TunerKind.FAM OrElse k = TunerKind.DAB
    End Function

    Public Shared ReadOnly Property Usage() As String
        Get
            Return "TunerBoard.exe [--port 47001] [--a FMG] [--b none] [--version 1.14] [--state folder]" & vbLf &
                   "              [--xm file] [--sirius file] [--dab file] [--nak-block n]" & vbLf &
                   "  kinds: FMG XMG SIR FAM DAB (SIR/FAM/DAB on --a only), refused FM XM FMG_T2 XMG_T2, none"
        End Get
    End Property
End Class
