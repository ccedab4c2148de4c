Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Text

''' <summary>
''' Base of clsTunerBoard: finds the port a tuner answers on, sends and receives bytes over it
''' (Latin-1, one byte per character), shows one status row and a progress bar, logs the traffic
''' to a shared RichTextBox and computes the block CRCs. Every I/O call returns a negative value,
''' and never throws, when the port is not open.
''' </summary>
Public MustInherit Class clsExternalComm

    Public Enum OpenStatus
        Successful
        PortUnavailable
        DeviceNotFound
    End Enum

    Public Enum StatusFlag
        Normal
        Good
        Warning
        Bad
    End Enum

    ' Returned by the I/O calls when the port is not open.
    Private Const c_intNotOpen As Integer = -1

    Private Shared ReadOnly sm_objLatin1 As Encoding = Encoding.GetEncoding(28591)

    ' The port that last reset; the next Open of any instance tries it first.
    Protected Shared sm_intLastPort As SerialPortApi.SioPort = SerialPortApi.SioPort.COM1
    ' The log box shared by every instance (SetLog).
    Private Shared sm_rtbLog As RichTextBox

    Protected m_intPort As SerialPortApi.SioPort
    Protected m_intError As Integer
    Protected m_boolOpen As Boolean
    Protected m_boolOk As Boolean
    Protected m_intFirmwareVersion As Integer
    Protected m_intHardwareVersion As Integer
    Protected m_boolDisableLog As Boolean
    Protected m_boolAbort As Boolean
    Protected m_objProgressBar As ProgressBar
    Private m_lvwStatus As ListView

    Protected Sub New()
    End Sub

    ''' <summary>Prefix of the DoError messages.</summary>
    Protected MustOverride ReadOnly Property className() As String

    ''' <summary>Opens one port and identifies the tuner on it.</summary>
    Protected MustOverride Function Open(ByVal intPort As SerialPortApi.SioPort) As OpenStatus

    ''' <summary>
    ''' Tries the port that last reset first, then every other port in order. Before each try
    ''' m_boolOk is cleared; a port left open by a failed try is released. True when a tuner
    ''' answered: the port then stays open.
    ''' </summary>
    Public Function Open() As Boolean
        Dim lstPorts As New List(Of SerialPortApi.SioPort)
        lstPorts.Add(sm_intLastPort)
        For Each intPort As SerialPortApi.SioPort In [Enum].GetValues(GetType(SerialPortApi.SioPort))
            If intPort <> lstPorts(0) Then lstPorts.Add(intPort)
        Next

        For Each intPort As SerialPortApi.SioPort In lstPorts
            m_boolOk = False
            If Open(intPort) = OpenStatus.Successful Then Return True
            If m_boolOpen Then
                SerialPortApi.SioDone(intPort)
                m_boolOpen = False
            End If
        Next
        Return False
    End Function

    ''' <summary>True while the port is open.</summary>
    Public ReadOnly Property Opened() As Boolean
        Get
            Return m_boolOpen
        End Get
    End Property

    ''' <summary>The tuner's firmware and hardware numbers, e.g. "v3.05 HW04".</summary>
    Public ReadOnly Property Version() As String
        Get
            Return String.Format("v{0}.{1:00} HW{2:00}", m_intFirmwareVersion \ 100, m_intFirmwareVersion Mod 100, m_intHardwareVersion)
        End Get
    End Property

    Public Overridable Sub Close()
        If m_boolOpen Then
            SerialPortApi.SioDone(m_intPort)
            m_boolOpen = False
        End If
    End Sub

    ''' <summary>Sends the text, one byte per character; returns the bytes written.</summary>
    Public Function Send(ByVal strData As String) As Integer
        Return Send(sm_objLatin1.GetBytes(strData))
    End Function

    Public Function Send(ByVal bytData As Byte) As Integer
        Return Send(New Byte() {bytData})
    End Function

    Public Function Send(ByVal abytData As Byte()) As Integer
        If Not m_boolOpen Then Return c_intNotOpen
        Dim intResult As Integer = SerialPortApi.SioPuts(m_intPort, abytData, abytData.Length)
        Log("TX ", abytData, Math.Max(intResult, 0))
        Return intResult
    End Function

    ''' <summary>
    ''' Reads intCount bytes into a buffer of exactly intCount elements, from index 0. Returns as
    ''' soon as they have all arrived, otherwise when intTimeoutMs has passed, with the number
    ''' received so far. Negative only for a port error.
    ''' </summary>
    Public Function Receive(ByRef abytBuffer As Byte(), ByVal intCount As Integer, ByVal intTimeoutMs As Integer) As Integer
        abytBuffer = New Byte(Math.Max(intCount, 0) - 1) {}
        If Not m_boolOpen Then Return c_intNotOpen

        Dim swWatch As Stopwatch = Stopwatch.StartNew()
        Dim intReceived As Integer = 0
        Do
            Dim intRead As Integer = SerialPortApi.SioGets(m_intPort, abytBuffer, intReceived, intCount - intReceived)
            If intRead < 0 Then
                Log("RX ", abytBuffer, intReceived)
                Return intRead
            End If
            intReceived += intRead
            If intReceived >= intCount OrElse swWatch.ElapsedMilliseconds >= intTimeoutMs Then Exit Do
            Wait()
        Loop
        Log("RX ", abytBuffer, intReceived)
        Return intReceived
    End Function

    ''' <summary>
    ''' Reads up to and including chrTerminator; returns the character count. Negative when the
    ''' terminator did not arrive in time (strData then holds what did) or on a port error.
    ''' </summary>
    Public Function Receive(ByRef strData As String, ByVal chrTerminator As Char, ByVal intTimeoutMs As Integer) As Integer
        strData = ""
        If Not m_boolOpen Then Return c_intNotOpen

        Dim swWatch As Stopwatch = Stopwatch.StartNew()
        Dim lstBytes As New List(Of Byte)
        Dim abytOne(0) As Byte
        Dim intResult As Integer = -1
        Do
            Dim intRead As Integer = SerialPortApi.SioGets(m_intPort, abytOne, 0, 1)
            If intRead < 0 Then
                intResult = intRead
                Exit Do
            ElseIf intRead = 1 Then
                lstBytes.Add(abytOne(0))
                If abytOne(0) = AscW(chrTerminator) Then
                    intResult = lstBytes.Count
                    Exit Do
                End If
            Else
                If swWatch.ElapsedMilliseconds >= intTimeoutMs Then Exit Do
                Wait()
            End If
        Loop
        Dim abytData() As Byte = lstBytes.ToArray()
        strData = sm_objLatin1.GetString(abytData)
        Log("RX ", abytData, abytData.Length)
        Return intResult
    End Function

    ''' <summary>Collects everything that arrives during intTimeoutMs; returns the count.</summary>
    Public Function Receive(ByRef strData As String, ByVal intTimeoutMs As Integer) As Integer
        strData = ""
        If Not m_boolOpen Then Return c_intNotOpen

        Dim swWatch As Stopwatch = Stopwatch.StartNew()
        Dim lstBytes As New List(Of Byte)
        Dim abytChunk(1023) As Byte
        Dim intResult As Integer = 0
        Do
            Dim intRead As Integer = SerialPortApi.SioGets(m_intPort, abytChunk, 0, abytChunk.Length)
            If intRead < 0 Then
                intResult = intRead
                Exit Do
            End If
            For i As Integer = 0 To intRead - 1
                lstBytes.Add(abytChunk(i))
            Next
            If swWatch.ElapsedMilliseconds >= intTimeoutMs Then Exit Do
            Wait()
        Loop
        Dim abytData() As Byte = lstBytes.ToArray()
        strData = sm_objLatin1.GetString(abytData)
        Log("RX ", abytData, abytData.Length)
        If intResult < 0 Then Return intResult
        Return abytData.Length
    End Function

    ''' <summary>Discards the received bytes not yet read (never bytes still to come).</summary>
    Public Function ClearIO() As Integer
        If Not m_boolOpen Then Return c_intNotOpen
        Return SerialPortApi.SioRxClear(m_intPort)
    End Function

    Public Sub SetStatusControl(ByVal lvwStatus As ListView)
        m_lvwStatus = lvwStatus
    End Sub

    Public Sub SetProgressBar(ByVal progBar As ProgressBar)
        m_objProgressBar = progBar
    End Sub

    ''' <summary>Logs every Send and Receive of every instance to rtbLog; Nothing detaches.</summary>
    Public Shared Sub SetLog(ByVal rtbLog As RichTextBox)
        sm_rtbLog = rtbLog
    End Sub

    ''' <summary>Shows the message as the one row of the status ListView, coloured by flag.</summary>
    Protected Sub Status(ByVal strMessage As String, ByVal intFlag As StatusFlag)
        Dim lvw As ListView = m_lvwStatus
        If lvw Is Nothing OrElse lvw.IsDisposed Then Return
        Dim objItem As New ListViewItem("")
        objItem.UseItemStyleForSubItems = True
        Select Case intFlag
            Case StatusFlag.Good
                objItem.ForeColor = Color.Green
            Case StatusFlag.Warning
                objItem.ForeColor = Color.DarkOrange
            Case StatusFlag.Bad
                objItem.ForeColor = Color.Red
            Case Else
                objItem.ForeColor = SystemColors.WindowText
        End Select
        objItem.SubItems.Add(strMessage)
        lvw.Items.Clear()
        lvw.Items.Add(objItem)
        lvw.Refresh()
    End Sub

    ''' <summary>Reports an error through Status, e.g. "clsTunerBoard.Open Receive error 0".</summary>
    Protected Sub DoError(ByVal strWhere As String, ByVal intError As Integer, ByVal intFlag As StatusFlag)
        Status(className & strWhere & " error " & intError, intFlag)
    End Sub

    ''' <summary>CRC-16/XMODEM (poly &amp;H1021, init 0) of the whole array; 0..65535.</summary>
    Public Shared Function CalcCRC(ByVal abytData As Byte()) As Integer
        Return Crc16(abytData, 0)
    End Function

    ''' <summary>CRC-16/CCITT-FALSE (poly &amp;H1021, init &amp;HFFFF) of the whole array; 0..65535.</summary>
    Public Shared Function newCalcCRC(ByVal abytData As Byte()) As Integer
        Return Crc16(abytData, &HFFFF)
    End Function

    Private Shared Function Crc16(ByVal abytData As Byte(), ByVal intInit As Integer) As Integer
        Dim intCrc As Integer = intInit
        For Each bytData As Byte In abytData
            intCrc = intCrc Xor (CInt(bytData) << 8)
            For intBit As Integer = 1 To 8
                If (intCrc And &H8000) <> 0 Then
                    intCrc = ((intCrc << 1) Xor &H1021) And &HFFFF
                Else
                    intCrc = (intCrc << 1) And &HFFFF
                End If
            Next
        Next
        Return intCrc
    End Function

    ' One wait step of the receive loops: keeps the forms painting during long transfers.
    Private Shared Sub Wait()
        Threading.Thread.Sleep(1)
        Application.DoEvents()
    End Sub

    ' Appends one line such as "TX *T'A'ON<CR>" to the log box unless logging is off.
    Private Sub Log(ByVal strPrefix As String, ByVal abytData As Byte(), ByVal intCount As Integer)
        Dim rtb As RichTextBox = sm_rtbLog
        If m_boolDisableLog OrElse rtb Is Nothing OrElse rtb.IsDisposed Then Return
        Dim sbLine As New StringBuilder(strPrefix)
        For i As Integer = 0 To intCount - 1
            Select Case abytData(i)
                Case 13
                    sbLine.Append("<CR>")
                Case 10
                    sbLine.Append("<LF>")
                Case 32 To 126
                    sbLine.Append(ChrW(abytData(i)))
                Case Else
                    sbLine.Append("<" & abytData(i).ToString("X2") & ">")
            End Select
        Next
        Try
            rtb.AppendText(sbLine.ToString() & vbLf)
        Catch ex As ObjectDisposedException
        End Try
    End Sub

End Class
