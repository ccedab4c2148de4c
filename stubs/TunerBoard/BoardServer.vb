' An accept thread hands each connection to its own serving thread, where a buffered Line reads
' commands up to CR and Handle routes "*T'X'" commands by tuner kind and bare "*" commands to
' tuner A. Reads send a two-byte count, low byte first, then blocks with CRCs, and resend a block
' until it is ACKed. Writes take a count and blocks and store them as the tuner's .cfg and .fw
' files. All file access goes through one lock. The two NakBlock flags are shared by every
' connection, so each direction is spoiled only once for as long as the server runs.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports TunerConfigurator

''' <summary>
''' A plain STAND-IN of the tuner board (a device): listens on a loopback TCP port (the other end
''' of SerialPortApi's COM ports) and plays tuner A and tuner B as clsTunerBoard talks to them.
''' It does not model bit rates; it only keeps their two rules:
''' addressed VER is answered by low-speed kinds only, unaddressed commands by a high-speed tuner
''' A only. Each tuner's configuration image (exactly the blocks received) and received firmware
''' are files in the state folder, so what Update System sends, Retrieve reads back.
''' </summary>
Public Class BoardServer
    Private Const ACK As Byte = 6
    Private Const NAK As Byte = 21
    ' How long the board waits for the host inside a transfer before it gives up.
    Private Const c_intTransferWaitMs As Integer = 5000

    Private ReadOnly m_objOptions As BoardOptions
    Private ReadOnly m_objFileLock As New Object
    Private m_objListener As TcpListener
    Private m_boolNakReadDone As Boolean
    Private m_boolNakWriteDone As Boolean

    Public Sub New(ByVal objOptions As BoardOptions)
        m_objOptions = objOptions
    End Sub

    ''' <summary>The TCP port listened on (the free one chosen when --port is 0).</summary>
    Public ReadOnly Property Port() As Integer
        Get
            Return CType(m_objListener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub Start()
        Directory.CreateDirectory(m_objOptions.StateFolder)
        m_objListener = New TcpListener(IPAddress.Loopback, m_objOptions.Port)
        m_objListener.Start()
        Dim thrAccept As New Thread(AddressOf AcceptLoop)
        thrAccept.IsBackground = True
        thrAccept.Start()
    End Sub

    Public Sub [Stop]()
        Try
            m_objListener.Stop()
        Catch
        End Try
    End Sub

    Private Sub AcceptLoop()
        Do
            Dim client As TcpClient
            Try
                client = m_objListener.AcceptTcpClient()
            Catch
                Return
            End Try
            client.NoDelay = True
            Dim thrServe As New Thread(Sub() Serve(client))
            thrServe.IsBackground = True
            thrServe.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Dim objLine As New Line(client.Client)
        Try
            Do
                Dim strCmd As String = objLine.ReadCommand()
                If strCmd Is Nothing Then Exit Do
                Handle(objLine, strCmd)
            Loop
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
        Finally
            client.Close()
        End Try
    End Sub

    ' ---- commands -------------------------------------------------------------------------

    Private Sub Handle(ByVal objLine As Line, ByVal strCmd As String)
        If strCmd.StartsWith("*T'") AndAlso strCmd.Length >= 5 AndAlso strCmd(4) = "'"c Then
            Dim chrId As Char = strCmd(3)
            Dim kind As TunerKind = If(chrId = "A"c, m_objOptions.KindA, If(chrId = "B"c, m_objOptions.KindB, TunerKind.None))
            If kind <> TunerKind.None Then HandleAddressed(objLine, chrId, kind, strCmd.Substring(5))
        ElseIf strCmd.StartsWith("*") AndAlso BoardOptions.IsHighSpeed(m_objOptions.KindA) Then
            Dim kind As TunerKind = m_objOptions.KindA
            Select Case strCmd.Substring(1)
                Case "VER"
                    objLine.Write("#VERSION: " & kind.ToString() & " T2 " & m_objOptions.Version & " HW 02" & vbCr)
                Case "_CFG1"
                    SendImage(objLine, "A"c, kind)
                Case "_CFG2", "_CFG3"
                    TakeImageHighSpeed(objLine, "A"c, strCmd = "*_CFG2")
            End Select
        End If
    End Sub

    Private Sub HandleAddressed(ByVal objLine As Line, ByVal chrId As Char, ByVal kind As TunerKind, ByVal strBody As String)
        Dim strHead As String = "#T'" & chrId & "'"
        Dim boolLow As Boolean = Not BoardOptions.IsHighSpeed(kind)
        Select Case strBody
            Case "VER"
                If boolLow Then objLine.Write(strHead & VersionText(kind) & vbCrLf)
            Case "SERVICE"
                If kind = TunerKind.SIR Then objLine.Write("#?" & vbCr)
            Case "_CONFIG1"
                If boolLow Then SendImage(objLine, chrId, kind)
            Case "_CONFIG2", "_CONFIG3"
                If boolLow Then TakeImageLowSpeed(objLine, chrId)
            Case "BANDS"
                objLine.Write(strHead & "BANDS" & Bands(kind) & vbCr)
            Case "_CHNSCN"
                If kind = TunerKind.XMG OrElse kind = TunerKind.XM OrElse kind = TunerKind.XMG_T2 Then
                    SendList(objLine, strHead & "_CHNSCN", m_objOptions.XMFile, "000 000 """"", vbCr)
                End If
            Case "_LISTSR"
                If kind = TunerKind.SIR Then SendList(objLine, strHead & "_LISTSR", m_objOptions.SiriusFile, "0,0,""""", vbCrLf)
            Case "_LISTDAB"
                If kind = TunerKind.DAB Then SendList(objLine, strHead & "_LISTDAB", m_objOptions.DABFile, "0,0,""""", vbCrLf)
            Case "_REBOOT"
                ' Reboots silently.
            Case "_GETTST"
                objLine.Write(strHead & "_GETTST PASSED" & vbCr)
            Case "_SIGLEV"
                objLine.Write(strHead & "_SIGLEV 045" & vbCr)
            Case "ON", "OFF", "_MEMRST", "AUX", "_FFWUP"
                objLine.Write(strHead & strBody & " OK" & vbCr)
            Case Else
                If strBody.StartsWith("FM") OrElse strBody.StartsWith("AM") OrElse strBody.StartsWith("WX") Then
                    objLine.Write(strHead & strBody & " OK" & vbCr)
                End If
        End Select
    End Sub

    ' The text after "#T'X'" in the 32/33-byte VER replies the program's parser accepts.
    Private Function VersionText(ByVal kind As TunerKind) As String
        Dim v As String = m_objOptions.Version
        Select Case kind
            Case TunerKind.FM : Return "VERSION: FM T2 " & v & " HW 02"
            Case TunerKind.XM : Return "VERSION: XM T2 " & v & " HW 02"
            Case TunerKind.FMG_T2 : Return "VERSION: FM T2 " & v & "G HW 02"
            Case TunerKind.XMG_T2 : Return "VERSION: XM T2 " & v & "G HW 02"
            Case TunerKind.XMG : Return "VERSION: XMG T2 " & v & " HW 02"
            Case Else : Return "VERSION: FMG T2 " & v & " HW 02"
        End Select
    End Function

    Private Shared Function Bands(ByVal kind As TunerKind) As String
        Select Case kind
            Case TunerKind.SIR : Return """FM"",""AM"",""SR"""
            Case TunerKind.DAB : Return """FM"",""DAB"""
            Case TunerKind.XM, TunerKind.XMG, TunerKind.XMG_T2 : Return """XM"""
            Case TunerKind.FAM : Return """FM"",""AM"""
            Case Else : Return """FM"",""AM"",""WX"""
        End Select
    End Function

    ' One line per entry of the list file, then the end line.
    Private Shared Sub SendList(ByVal objLine As Line, ByVal strHead As String, ByVal strFile As String, ByVal strEnd As String, ByVal strEol As String)
        Dim sb As New StringBuilder
        If Not String.IsNullOrEmpty(strFile) AndAlso File.Exists(strFile) Then
            For Each strEntry As String In File.ReadAllLines(strFile, Encoding.GetEncoding(28591))
                If strEntry.Trim() <> "" Then sb.Append(strHead & strEntry.Trim() & strEol)
            Next
        End If
        sb.Append(strHead & strEnd & strEol)
        objLine.Write(sb.ToString())
    End Sub

    ' ---- configuration read (_CONFIG1 / _CFG1): board to host ------------------------------

    Private Sub SendImage(ByVal objLine As Line, ByVal chrId As Char, ByVal kind As TunerKind)
        Dim abytImage() As Byte = LoadFile(chrId, ".cfg")
        ' A tuner that holds no configuration does not answer.
        If abytImage Is Nothing OrElse abytImage.Length = 0 Then Return
        Dim boolHigh As Boolean = BoardOptions.IsHighSpeed(kind)
        Dim intSize As Integer = If(boolHigh, 528, 264)
        Dim intBlocks As Integer = abytImage.Length \ intSize

        ' The count must come after the host has switched and cleared its input.
        Thread.Sleep(200)
        objLine.Write(New Byte() {CByte(intBlocks And &HFF), CByte(intBlocks >> 8)})
        Dim k As Integer = 0
        While k < intBlocks
            Dim abytBlock(intSize - 1) As Byte
            Array.Copy(abytImage, k * intSize, abytBlock, 0, intSize)
            Dim intCrc As Integer = If(boolHigh, clsExternalComm.newCalcCRC(abytBlock), clsExternalComm.CalcCRC(abytBlock))
            If k = m_objOptions.NakBlock AndAlso Not m_boolNakReadDone Then
                m_boolNakReadDone = True
                intCrc = intCrc Xor &HFFFF
            End If
            objLine.Write(abytBlock)
            objLine.Write(New Byte() {CByte(intCrc And &HFF), CByte(intCrc >> 8)})
            Dim intReply As Integer = objLine.ReadByte(c_intTransferWaitMs)
            If intReply = ACK Then
                k += 1
            ElseIf intReply <> NAK Then
                Return
            End If
        End While
    End Sub

    ' ---- configuration write: host to board -----------------------------------------------

    ' _CONFIG2/_CONFIG3: silent; count, 264-byte blocks, c_intFirmwarePages pages, one header.
    Private Sub TakeImageLowSpeed(ByVal objLine As Line, ByVal chrId As Char)
        Dim intBlocks As Integer = ReadCount(objLine)
        If intBlocks < 0 Then Return
        Dim abytConfig() As Byte = TakeBlocks(objLine, intBlocks, 264, False)
        If abytConfig Is Nothing Then Return
        SaveFile(chrId, ".cfg", abytConfig)
        Dim abytFirmware() As Byte = TakeBlocks(objLine, clsConfigData.c_intFirmwarePages + 1, 264, False)
        If abytFirmware IsNot Nothing Then SaveFile(chrId, ".fw", abytFirmware)
    End Sub

    ' _CFG2/_CFG3: ready ACK, count, 528-byte blocks; for _CFG2 an ACK, the page count (ACKed)
    ' and the pages.
    Private Sub TakeImageHighSpeed(ByVal objLine As Line, ByVal chrId As Char, ByVal boolFirmware As Boolean)
        objLine.Write(New Byte() {ACK})
        Dim intBlocks As Integer = ReadCount(objLine)
        If intBlocks < 0 Then Return
        Dim abytConfig() As Byte = TakeBlocks(objLine, intBlocks, 528, True)
        If abytConfig Is Nothing Then Return
        SaveFile(chrId, ".cfg", abytConfig)
        If Not boolFirmware Then Return
        objLine.Write(New Byte() {ACK})
        Dim intPages As Integer = ReadCount(objLine)
        If intPages < 0 Then Return
        objLine.Write(New Byte() {ACK})
        Dim abytFirmware() As Byte = TakeBlocks(objLine, intPages, 528, True)
        If abytFirmware IsNot Nothing Then SaveFile(chrId, ".fw", abytFirmware)
    End Sub

    Private Shared Function ReadCount(ByVal objLine As Line) As Integer
        Dim abytCount() As Byte = objLine.ReadExact(2, c_intTransferWaitMs)
        If abytCount Is Nothing Then Return -1
        Return abytCount(0) + 256 * abytCount(1)
    End Function

    ' Each block is followed by its CRC (low byte first); ACK when it matches, else NAK and the
    ' host sends the same block again. Nothing when the host goes quiet.
    Private Function TakeBlocks(ByVal objLine As Line, ByVal intBlocks As Integer, ByVal intSize As Integer, ByVal boolHigh As Boolean) As Byte()
        Dim abytAll(intBlocks * intSize - 1) As Byte
        Dim k As Integer = 0
        While k < intBlocks
            Dim abytIn() As Byte = objLine.ReadExact(intSize + 2, c_intTransferWaitMs)
            If abytIn Is Nothing Then Return Nothing
            Dim abytBlock(intSize - 1) As Byte
            Array.Copy(abytIn, abytBlock, intSize)
            Dim intCrc As Integer = If(boolHigh, clsExternalComm.newCalcCRC(abytBlock), clsExternalComm.CalcCRC(abytBlock))
            Dim boolGood As Boolean = (intCrc = abytIn(intSize) + 256 * abytIn(intSize + 1))
            If boolGood AndAlso k = m_objOptions.NakBlock AndAlso Not m_boolNakWriteDone Then
                m_boolNakWriteDone = True
                boolGood = False
            End If
            If boolGood Then
                Array.Copy(abytBlock, 0, abytAll, k * intSize, intSize)
                k += 1
                objLine.Write(New Byte() {ACK})
            Else
                objLine.Write(New Byte() {NAK})
            End If
        End While
        Return abytAll
    End Function

    ' ---- state files ------------------------------------------------------------------------

    Private Function StatePath(ByVal chrId As Char, ByVal strExt As String) As String
        Return Path.Combine(m_objOptions.StateFolder, "Tuner" & chrId & strExt)
    End Function

    Private Function LoadFile(ByVal chrId As Char, ByVal strExt As String) As Byte()
        SyncLock m_objFileLock
            Dim strPath As String = StatePath(chrId, strExt)
            If Not File.Exists(strPath) Then Return Nothing
            Return File.ReadAllBytes(strPath)
        End SyncLock
    End Function

    Private Sub SaveFile(ByVal chrId As Char, ByVal strExt As String, ByVal abytData As Byte())
        SyncLock m_objFileLock
            File.WriteAllBytes(StatePath(chrId, strExt), abytData)
        End SyncLock
    End Sub

    ''' <summary>One connection: buffered reads with time limits, Latin-1 writes.</summary>
    Private Class Line
        Private ReadOnly m_objSocket As Socket
        Private ReadOnly m_abytBuffer(4095) As Byte
        Private m_intStart As Integer
        Private m_intEnd As Integer

        Public Sub New(ByVal objSocket As Socket)
            m_objSocket = objSocket
        End Sub

        ' Fills the buffer; False on timeout; throws IOException when the host has gone.
        Private Function Fill(ByVal intTimeoutMs As Integer) As Boolean
            If m_intStart < m_intEnd Then Return True
            If Not m_objSocket.Poll(If(intTimeoutMs < 0, -1, intTimeoutMs * 1000), SelectMode.SelectRead) Then Return False
            Dim intRead As Integer = m_objSocket.Receive(m_abytBuffer)
            If intRead <= 0 Then Throw New IOException("closed")
            m_intStart = 0
            m_intEnd = intRead
            Return True
        End Function

        ''' <summary>The next byte, or -1 after intTimeoutMs (-1: wait for ever).</summary>
        Public Function ReadByte(ByVal intTimeoutMs As Integer) As Integer
            If Not Fill(intTimeoutMs) Then Return -1
            m_intStart += 1
            Return m_abytBuffer(m_intStart - 1)
        End Function

        ''' <summary>intCount bytes within intTimeoutMs, or Nothing.</summary>
        Public Function ReadExact(ByVal intCount As Integer, ByVal intTimeoutMs As Integer) As Byte()
            Dim abytData(intCount - 1) As Byte
            Dim dteEnd As DateTime = DateTime.UtcNow.AddMilliseconds(intTimeoutMs)
            Dim i As Integer = 0
            While i < intCount
                Dim intLeft As Integer = CInt(Math.Max(0, (dteEnd - DateTime.UtcNow).TotalMilliseconds))
                If Not Fill(intLeft) Then Return Nothing
                Dim intTake As Integer = Math.Min(intCount - i, m_intEnd - m_intStart)
                Array.Copy(m_abytBuffer, m_intStart, abytData, i, intTake)
                m_intStart += intTake
                i += intTake
            End While
            Return abytData
        End Function

        ''' <summary>The next command: the text from its last '*' up to CR; throws IOException when the host has gone.</summary>
        Public Function ReadCommand() As String
            Do
                Dim sb As New StringBuilder
                Do
                    Dim intByte As Integer = ReadByte(-1)
                    If intByte = 13 Then Exit Do
                    sb.Append(ChrW(intByte))
                Loop
                Dim strLine As String = sb.ToString()
                Dim intStar As Integer = strLine.LastIndexOf("*"c)
                If intStar >= 0 Then Return strLine.Substring(intStar)
            Loop
        End Function

        Public Sub Write(ByVal strText As String)
            Write(Encoding.GetEncoding(28591).GetBytes(strText))
        End Sub

        Public Sub Write(ByVal abytData As Byte())
            m_objSocket.Send(abytData)
        End Sub
    End Class
End Class
