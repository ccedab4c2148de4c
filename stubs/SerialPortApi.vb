Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Net.Sockets

''' <summary>
''' STAND-IN REPLACEMENT of the outside serial-port library (its declarations are not served by
''' any registry). It keeps only the members the program uses. Mono cannot open a pseudo-terminal
''' as a serial port here, so each COM port is carried over a loopback TCP connection: the
''' environment variable NORLANOR_COM&lt;n&gt; (n = 1 for COM1) holds "host:port". SioReset connects
''' to it; a port with no setting, or a refused connection, gives a negative result. Baud, DTR,
''' flow control and line parameters are accepted and return 0. Results below 0 are errors.
''' </summary>
Public Module SerialPortApi

    Public Enum SioPort As Integer
        COM1 = 0
        COM2 = 1
        COM3 = 2
        COM4 = 3
        COM5 = 4
        COM6 = 5
        COM7 = 6
        COM8 = 7
    End Enum

    Public Enum SioFlowControl As Integer
        None = 0
    End Enum

    Public Enum SioParity As Integer
        NoParity = 0
    End Enum

    Public Enum SioStopBits As Integer
        One = 0
    End Enum

    Public Enum SioWordLength As Integer
        Eight = 8
    End Enum

    Public Enum SioBaudRate As Integer
        Baud9600 = 9600
        Baud57600 = 57600
        Baud115200 = 115200
    End Enum

    Public Enum SioLineCommandCode As Integer
        SetLine = 0
        ClearLine = 1
    End Enum

    ' Error codes (all below 0): no such port or no setting, cannot connect, not open, I/O failure.
    Private Const IE_BADID As Integer = -1
    Private Const IE_OPEN As Integer = -2
    Private Const IE_NOPEN As Integer = -3
    Private Const IE_IO As Integer = -4

    Private ReadOnly s_objLock As New Object
    Private ReadOnly s_clients As New Dictionary(Of SioPort, TcpClient)

    Private Function GetStream(ByVal Port As SioPort) As NetworkStream
        SyncLock s_objLock
            Dim client As TcpClient = Nothing
            If s_clients.TryGetValue(Port, client) AndAlso client.Connected Then Return client.GetStream()
            Return Nothing
        End SyncLock
    End Function

    ''' <summary>Opens (or reopens) the port; the queue sizes are ignored.</summary>
    Public Function SioReset(ByVal Port As SioPort, ByVal RxQueueSize As Integer, ByVal TxQueueSize As Integer) As Integer
        If Port < SioPort.COM1 OrElse Port > SioPort.COM8 Then Return IE_BADID
        SioDone(Port)
        Dim strAddress As String = Environment.GetEnvironmentVariable("NORLANOR_COM" & (CInt(Port) + 1))
        If String.IsNullOrEmpty(strAddress) Then Return IE_BADID
        Dim intColon As Integer = strAddress.LastIndexOf(":"c)
        Dim intTcpPort As Integer
        If intColon <= 0 OrElse Not Integer.TryParse(strAddress.Substring(intColon + 1), intTcpPort) Then Return IE_BADID
        Try
            Dim client As New TcpClient()
            client.NoDelay = True
            client.Connect(strAddress.Substring(0, intColon), intTcpPort)
            SyncLock s_objLock
                s_clients(Port) = client
            End SyncLock
            Return 0
        Catch ex As Exception
            Return IE_OPEN
        End Try
    End Function

    ''' <summary>Closes and releases the port.</summary>
    Public Function SioDone(ByVal Port As SioPort) As Integer
        Dim client As TcpClient = Nothing
        SyncLock s_objLock
            If s_clients.TryGetValue(Port, client) Then s_clients.Remove(Port)
        End SyncLock
        If client Is Nothing Then Return IE_NOPEN
        Try
            client.Close()
        Catch
        End Try
        Return 0
    End Function

    Private Function Accept(ByVal Port As SioPort) As Integer
        Return If(GetStream(Port) Is Nothing, IE_NOPEN, 0)
    End Function

    Public Function SioFlow(ByVal Port As SioPort, ByVal Flow As SioFlowControl) As Integer
        Return Accept(Port)
    End Function

    Public Function SioParms(ByVal Port As SioPort, ByVal Parity As SioParity, ByVal StopBits As SioStopBits, ByVal WordLength As SioWordLength) As Integer
        Return Accept(Port)
    End Function

    Public Function SioBaud(ByVal Port As SioPort, ByVal Baud As SioBaudRate) As Integer
        Return Accept(Port)
    End Function

    Public Function SioDTR(ByVal Port As SioPort, ByVal Cmd As SioLineCommandCode) As Integer
        Return Accept(Port)
    End Function

    ''' <summary>Writes Count bytes of Buffer; returns the count written.</summary>
    Public Function SioPuts(ByVal Port As SioPort, ByVal Buffer As Byte(), ByVal Count As Integer) As Integer
        Dim ns As NetworkStream = GetStream(Port)
        If ns Is Nothing Then Return IE_NOPEN
        Try
            ns.Write(Buffer, 0, Count)
            Return Count
        Catch ex As Exception
            Return IE_IO
        End Try
    End Function

    ' Bytes that have arrived and are not yet read.
    Private Function RxQue(ByVal Port As SioPort) As Integer
        Dim client As TcpClient = Nothing
        SyncLock s_objLock
            If Not s_clients.TryGetValue(Port, client) Then Return IE_NOPEN
        End SyncLock
        Try
            Return client.Client.Available
        Catch ex As Exception
            Return IE_IO
        End Try
    End Function

    ''' <summary>Reads, without waiting, at most Count bytes that have already arrived into
    ''' Buffer from Offset; returns how many.</summary>
    Public Function SioGets(ByVal Port As SioPort, ByVal Buffer As Byte(), ByVal Offset As Integer, ByVal Count As Integer) As Integer
        Dim intAvail As Integer = RxQue(Port)
        If intAvail <= 0 Then Return intAvail
        Try
            Return GetStream(Port).Read(Buffer, Offset, Math.Min(intAvail, Count))
        Catch ex As Exception
            Return IE_IO
        End Try
    End Function

    ''' <summary>Discards the bytes that have arrived and are not yet read.</summary>
    Public Function SioRxClear(ByVal Port As SioPort) As Integer
        Dim abytJunk(4095) As Byte
        Dim intRead As Integer
        Do
            intRead = SioGets(Port, abytJunk, 0, abytJunk.Length)
        Loop While intRead > 0
        Return If(intRead < 0, intRead, 0)
    End Function

End Module
