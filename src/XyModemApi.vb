Imports System.Runtime.InteropServices

''' <summary>
''' Every enum here is declared As Integer so its value passes as the 32-bit Integer argument the
''' declarations expect. Declare statements with no Ansi, Unicode or Auto keyword marshal String
''' arguments as ANSI.
''' </summary>
Public Module XyModemApi

    '' <summary>Declaration for xyError</summary>
    '' <remarks></remarks>
    Public Declare Sub xyError Lib "XYM32.DLL" Alias "xyError" ( _
        ByVal Port As SerialPortApi.SioPort, _
        ByVal cText As String _
    )

    '' <summary>Declaration for xyAbort</summary>
    '' <remarks></remarks>
    Public Declare Function xyAbort Lib "XYM32.DLL" Alias "xyAbort" ( _
        ByVal Port As SerialPortApi.SioPort _
    ) As xyErrorCode

    '' <summary>Declaration for xyAcquire</summary>
    '' <remarks></remarks>
    Public Declare Function xyAcquire Lib "XYM32.DLL" Alias "xyAcquire" ( _
        ByVal First As SerialPortApi.SioPort, _
        ByVal Last As SerialPortApi.SioPort _
    ) As xyErrorCode

    '' <summary>Declaration for xyDebug</summary>
    '' <remarks></remarks>
    Public Declare Function xyDebug Lib "XYM32.DLL" Alias "xyDebug" ( _
        ByVal Level As xyDebugLevel _
    ) As xyErrorCode

    '' <summary>Declaration for xyDriver</summary>
    '' <remarks></remarks>
    Public Declare Function xyDriver Lib "XYM32.DLL" Alias "xyDriver" ( _
        ByVal Port As SerialPortApi.SioPort _
    ) As xyState

    '' <summary>Declaration for xyGetFileName</summary>
    '' <remarks>DLL returns length of string requested</remarks>
    Public Declare Function xyGetFileName Lib "XYM32.DLL" Alias "xyGetFileName" ( _
        ByVal Port As SerialPortApi.SioPort, _
        ByVal Text As String, _
        ByVal Size As Integer _
    ) As Integer

    '' <summary>Declaration for xyGetMessage</summary>
    '' <remarks>DLL returns length of string requested</remarks>
    Public Declare Function xyGetMessage Lib "XYM32.DLL" Alias "xyGetMessage" ( _
        ByVal Port As SerialPortApi.SioPort, _
        ByVal Text As String, _
        ByVal Size As Integer _
    ) As Integer

    '' <summary>Declaration for xyGetParameter</summary>
    '' <remarks></remarks>
    Public Declare Function xyGetParameter Lib "XYM32.DLL" Alias "xyGetParameter" ( _
        ByVal Port As SerialPortApi.SioPort, _
        ByVal ParmName As xyGetParameterCommand _
    ) As xyErrorCode

    '' <summary>Declaration for xyRelease</summary>
    '' <remarks></remarks>
    Public Declare Function xyRelease Lib "XYM32.DLL" Alias "xyRelease" ( _
    ) As xyErrorCode

    '' <summary>
    '' <example for="ParmValue"> in the case of FilesDir ParmName the ParmValue will contain
    '' a pointer to a 259 character string.  This string is the path and optional file name where files
    '' will be saved or loaded from.
    '' </example>
    '' </summary>
    Public Declare Function xySetParameter Lib "XYM32.DLL" Alias "xySetParameter" ( _
        ByVal Port As SerialPortApi.SioPort, _
        ByVal ParmName As xySetParameterCommand, _
        ByVal ParmValue As Integer _
    ) As xyErrorCode

    '' <summary>Declaration for xyStartRx</summary>
    '' <remarks></remarks>
    Public Declare Function xyStartRx Lib "XYM32.DLL" Alias "xyStartRx" ( _
        ByVal Port As SerialPortApi.SioPort, _
        ByVal FileName As String, _
        ByVal NCGchar As xyNCGChar, _
        ByVal Batch As xyBatch _
    ) As xyErrorCode

    '' <summary>Declaration for xyStartTx</summary>
    '' <remarks></remarks>
    Public Declare Function xyStartTx Lib "XYM32.DLL" Alias "xyStartTx" ( _
        ByVal Port As SerialPortApi.SioPort, _
        ByVal FileName As String, _
        ByVal OneKflag As xyOneK, _
        ByVal Batch As xyBatch _
    ) As xyErrorCode

    '' <summary>Declaration for xySetString</summary>
    '' <remarks></remarks>
    Public Declare Function xySetString Lib "XYM32.DLL" Alias "xySetString" ( _
        ByVal Port As SerialPortApi.SioPort, _
        ByVal ParmName As Integer, _
        ByVal Text As String _
    ) As xyErrorCode

#Region " Constant Declarations "
#Region " xyBatch "

    ''' <summary>
    ''' The values come from position, so No must stay first to remain 0 and Yes must follow it as
    ''' 1.
    ''' </summary>
    Public Enum xyBatch As Integer
        No      '' No = 0
        Yes     '' Yes = 1
    End Enum

#End Region
#Region " xyDebugLevel "

    ''' <summary>
    ''' Off, Minimal and Maximum take 0, 1 and 2 from their order.
    ''' </summary>
    Public Enum xyDebugLevel As Integer
        Off     '' Off = 0
        Minimal '' Minimal = 1
        Maximum '' Maximum = 2
    End Enum

#End Region
#Region " xyErrorCode "

    ''' <summary>
    ''' Each value is explicit, so members can be reordered safely; only NoError is 0 and every
    ''' failure is negative.
    ''' </summary>
    Public Enum xyErrorCode As Integer
        NoError = 0                '' NoError = 00
        NotRecognized = -1         '' NotRecognized = -1
        Unknown = -300             '' Unknown = -300
        AlreadyActive = -301       '' AlreadyActive = -301
        CannotOpen = -302          '' CannotOpen = -302
        EmptyFile = -303           '' EmptyFile = -303
        NoStartupChar = -304       '' NoStartupChar = -304
        NotNCG = -305              '' NotNCG = -305
        DiskRead = -306            '' DiskRead = -306
        NoEOTAck = -307            '' NoEOTAck = -307
        Internal = -308            '' Internal = -308
        Cancelled = -309           '' Cancelled = -309
        OutOfSync = -310           '' OutOfSync = -310
        Retries = -311             '' Retries = -311
        BadPacketNBR = -312        '' BadPacketNBR = -312
        TimedOut = -313            '' TimedOut = -313
        NoSuchFile = -314          '' NoSuchFile = -314
        NotActive = -315           '' NotActive = -315
        PortRange = -316           '' PortRange = -316
        DiskWrite = -317           '' DiskWrite = -317
        Aborted = -318             '' Aborted = -318
        Memory = -319              '' Memory = -319
        ShortPacket = -320         '' ShortPacket = -320
    End Enum

#End Region
#Region " xyGetParameterCommand "

    '' <summary>
    '' ErrorCode: returns the error code is one exists following a failed xyErrorCode function
    '' ErrorState: not applicable
    '' Packet: not applicable
    '' State: not applicable
    '' FileSize: Size in bytes of file being transfered
    '' NBRNaks: not implemented
    '' Debug: returns 0 is the port is active and 1 was received.  The port won't be active for a short time after receiving a successfull transfer.
    '' LastGet: Returns the last packet gotten
    '' LastPut: Returns the last packet put
    '' GetCount: Not applicable
    '' PutCount: Not applicable
    '' DriverCount: Returns the count of active drivers
    '' Version: Returns the major version number of the driver code
    '' Build: Returns the minor version number of the driver code
    '' </summary>
    Public Enum xyGetParameterCommand As Integer
        ''' <summary>
        ''' ErrorCode must stay first so that it keeps the value 0.
        ''' </summary>
        ErrorCode       '' ErrorCode = 0
        ErrorState      '' ErrorState = 1
        Packet          '' Packet = 2
        State           '' State = 3
        FileSize        '' FileSize = 4
        ''' <summary>
        ''' Members without a value are numbered by position from 0, so this is 5 and the ones below
        ''' are 6 to 13 (Build = 13); inserting or reordering a member shifts every value after it.
        ''' </summary>
        NBRNaks         '' Not returned: See Device Status message
        Debug           '' Debug = 6
        LastGet         '' LastGet = 7
        LastPut         '' LastPut = 8
        GetCount        '' Not returned
        PutCount        '' Not returned
        DriverCount      '' Returns number of active drivers
        Version         '' Getversion information
        Build           '' Returns minor revision information
    End Enum

#End Region
#Region " xyNCGChar "

    Public Enum xyNCGChar As Integer
        ''' <summary>
        ''' These are ASCII codes: 21 is the NAK control character, 67 is "C" and 71 is "G".
        ''' </summary>
        NAK = 21             '' NAK
        CrcStart = 67        '' "C"
        CrcGStart = 71       '' "G"
    End Enum

#End Region
#Region " xyOneK "

    ''' <summary>
    ''' Positional values again: No = 0 and Yes = 1 depend on this order.
    ''' </summary>
    Public Enum xyOneK As Integer
        No      '' No = 0
        Yes     '' Yes = 1
    End Enum

#End Region
#Region " xySetParameterCommand "

    '' <summary>
    '' NAKRate: sets number of NAKs to be sent before quitting. Default = 45
    '' EOFChar: sets OneEndoFilecharacter Default is decimal 26
    '' StartupWait: sets number of seconds delay in waiting for startup character Default = 60
    '' OneSecond: gets the number of ticks in a second. Default = 18
    '' </summary>
    Public Enum xySetParameterCommand As Integer
        NAKRate = 52          '' NAKRate = 52
        ''' <summary>
        ''' Takes 53 only because it follows NAKRate = 52; moving it changes the code the DLL
        ''' receives.
        ''' </summary>
        EOFChar               '' EOFChar = 53
        StartupWait           '' StartupWait = 54
        OneSecond             '' OneSecond = 55
        ''' <summary>
        ''' FilesDir is set to 58 explicitly, so 56 and 57 are left unused; the members above it
        ''' take 52 to 55 from their position after NAKRate.
        ''' </summary>
        FilesDir = 58         '' FilesDir = 58
    End Enum

#End Region
#Region " xyState "

    ''' <summary>
    ''' Idle and Running carry explicit values, so reordering them does not change what xyDriver
    ''' returns.
    ''' </summary>
    Public Enum xyState As Integer
        Idle = 0        '' Idle = 0
        Running = 1     '' Running = 1
    End Enum

#End Region
#End Region
End Module
