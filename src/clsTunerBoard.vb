' Drives one tuner board over a serial port. Open tries 9600 then 57600 baud, sends a version
' query and sorts the reply into a board type with firmware and hardware numbers. ReceiveConfig
' and SendConfig then move a configuration image in fixed-size blocks: first a 2-byte block count,
' then each block with a 2-byte CRC, answered by ACK (6) or NAK (21). The Retrieve methods read
' channel lists one line at a time, and Close drops DTR and releases the port. Boards at or below
' Boards.LAST_OLD use 264-byte blocks and a switch to 115200 baud, while newer boards use 528-byte
' blocks at the speed Open found, so Open must set m_BoardType before any transfer. chrTunerID is
' shared state: it addresses commands, and the Sirius and DAB list methods overwrite it with the
' tuner they find.
Option Strict On
Option Explicit On

''' <summary>
''' Send, Receive, ClearIO, Status, DoError and the m_ fields other than m_BoardType are not
''' declared in this class and come through clsExternalComm.
''' </summary>
Public Class clsTunerBoard
    Inherits TunerConfigurator.clsExternalComm

    ''' <summary>
    ''' Letter placed between quotes in addressed commands, as in *T'A'VER. The constructor sets it,
    ''' and the Sirius and DAB list probes overwrite it.
    ''' </summary>
    Private chrTunerID As Char = "A"c

    ''' <summary>
    ''' Members map to command letters by their offset from A.
    ''' </summary>
    Public Enum Tuners
        A
        B
        AB
    End Enum

    Protected Overrides ReadOnly Property className() As String
        Get
            Return "clsTunerBoard"
        End Get
    End Property

    ''' <summary>
    ''' Board type chosen by Open. Every transfer compares it with Boards.LAST_OLD to pick the old
    ''' protocol (264-byte blocks, baud switching, reset at 9600) or the new one (528-byte blocks),
    ''' so this relies on Boards being ordered with all old types up to LAST_OLD.
    ''' </summary>
    Private m_BoardType As Globals.Boards
    Public ReadOnly Property BoardType() As Globals.Boards
        Get
            Return m_BoardType
        End Get
    End Property

    ''' <summary>
    ''' Returns PortUnavailable when the port can't be reset or configured, and DeviceNotFound when
    ''' no recognisable version reply arrives within the retries. Otherwise it returns Successful,
    ''' with m_BoardType, m_intFirmwareVersion and m_intHardwareVersion filled in and m_boolOk True.
    ''' </summary>
    Protected Overrides Function Open(ByVal intPort As SerialPortApi.SioPort) As OpenStatus
        m_intPort = intPort
        Dim i As Integer
        Dim abytBuffer() As Byte

        ' Initialize Port.
        m_intError = SerialPortApi.SioReset(m_intPort, 4096, 4096)
        If m_intError < 0 Then
            Return OpenStatus.PortUnavailable
        Else
            ' The port index is stored as soon as the reset succeeds, before any device answers,
            ' and is stored again on success.
            sm_intLastPort = m_intPort
        End If

        ' The shown number is the index plus one, so index 0 appears as COM Port=1.
        Status("Opened COM Port=" & (m_intPort + 1), StatusFlag.Normal)
        ' Set here, so a later PortUnavailable or DeviceNotFound return still leaves m_boolOpen
        ' True.
        m_boolOpen = True

        ' Set Flow Control
        m_intError = SerialPortApi.SioFlow(m_intPort, SerialPortApi.SioFlowControl.None)
        If m_intError < 0 Then
            DoError(".Open SioFlow", m_intError, StatusFlag.Bad)
            Return OpenStatus.PortUnavailable
        End If

        ' Modify line parms.
        m_intError = SerialPortApi.SioParms(m_intPort, SerialPortApi.SioParity.NoParity, SerialPortApi.SioStopBits.One, SerialPortApi.SioWordLength.Eight)
        If m_intError < 0 Then
            DoError(".Open SioParms", m_intError, StatusFlag.Bad)
            Return OpenStatus.PortUnavailable
        End If

        ' Set the port Bit rate.
        ' Attempt to get connection to Tuner at 9600bps then at 57600bps
        ' First try low speed then high speed (when resetting Tuner).
        Dim intRetries As Integer = 0
        ' Each pass tries 9600 and then 57600 baud, and every failed attempt adds one to
        ' intRetries. With no answer at all the count reaches 2, 4, then 6, so the loop stops
        ' after three passes, which is six attempts.
        Do
        For i = 0 To 1
            If i = 0 Then   ' Set baud to 9600 for low speed tuners
                m_intError = SerialPortApi.SioBaud(m_intPort, SerialPortApi.SioBaudRate.Baud9600)
            Else                            ' Set baud to 57600 for high speed tuners
                m_intError = SerialPortApi.SioBaud(m_intPort, SerialPortApi.SioBaudRate.Baud57600)
            End If
            If m_intError < 0 Then
                DoError(".Open SioBaud", m_intError, StatusFlag.Bad)
                Return OpenStatus.PortUnavailable
            End If

            ' Enable DTR 
            m_intError = SerialPortApi.SioDTR(m_intPort, SerialPortApi.SioLineCommandCode.SetLine)
            ' A DTR failure is only reported; the attempt goes on.
            If m_intError < 0 Then
                DoError(".Open SioDTR", m_intError, StatusFlag.Bad)
            End If

            ' Delay 10ms
            Globals.Delay(10)

            ' Flushes stale input so the reply read below starts with the board's first byte.
            m_intError = ClearIO()
            If m_intError < 0 Then
                DoError(".Open ClearIO", m_intError, StatusFlag.Bad)
                intRetries += 1
                GoTo ERR_NEXT
            End If

            ' Need to Send Prompt First character is getting lost.
            If i = 0 Then
                ' Addressed query at low speed. The expected 9 is its character count: asterisk,
                ' T, quote, letter, quote, V, E, R and the carriage return.
                m_intError = Send("*T'" & chrTunerID & "'VER" & vbCr)
                If m_intError <> 9 Then
                    DoError(".Open Send", m_intError, StatusFlag.Bad)
                    intRetries += 1
                    GoTo ERR_NEXT
                End If

                ' See if there is anything there (need to receive back the Address Prompt).
                ' PROMPT = ["#T"'chrTunerID'", 33 bytes
                m_intError = Receive(abytBuffer, 33, 200)
                ' A 32-byte or 33-byte reply is accepted for parsing; any other count is a failed
                ' attempt.
                If m_intError <> 32 And m_intError <> 33 Then
                    DoError(".Open Receive", m_intError, StatusFlag.Bad)
                    intRetries += 1
                    GoTo ERR_NEXT
                End If
            Else
                ' Unaddressed query at high speed, 5 characters including the carriage return.
                m_intError = Send("*VER" & vbCr)
                If m_intError <> 5 Then
                    DoError(".Open Send", m_intError, StatusFlag.Bad)
                    intRetries += 1
                    GoTo ERR_NEXT
                End If

                ' See if there is anything there (the unaddressed version reply, with no tuner ID).
                m_intError = Receive(abytBuffer, 28, 500)
                ' Only exactly 28 bytes is accepted. The unaddressed branches below read no
                ' further than index 26.
                If m_intError <> 28 Then
                    DoError(".Open Receive", m_intError, StatusFlag.Bad)
                    intRetries += 1
                    GoTo ERR_NEXT
                End If
            End If

            ' Parse Version from abytBuffer
            ' Parse: FORMAT: #T'ChannelID'VERC FMR, Version H-2, Version, Version

            If (abytBuffer(0) = &H23 And abytBuffer(1) = &H54 And abytBuffer(2) = &H27 And
                Chr(abytBuffer(3)) = chrTunerID And abytBuffer(4) = &H27 And abytBuffer(5) = &H56 And
                abytBuffer(6) = &H45 And abytBuffer(7) = &H52 And abytBuffer(9) = &H46 And
                abytBuffer(10) = &H4D) Then
                ' Branches are tried in order and the first match wins. Each compares fixed byte
                ' positions with fixed values, and the first seven also require this tuner's
                ' letter at index 3, so they only match an addressed reply. Val reads the
                ' characters at 21, 23 and 24, skipping 22, so '1', '0', '5' there give 105.
                ' Hardware takes the two characters at 29 and 30.
                m_intFirmwareVersion = CInt(Val(Chr(abytBuffer(21)) & Chr(abytBuffer(23)) &
                                            Chr(abytBuffer(24))))
                m_intHardwareVersion = CInt(Val(Chr(abytBuffer(29)) & Chr(abytBuffer(30))))
                m_boolOk = True
                m_BoardType = Globals.Boards.FM
                Exit Do

            ElseIf (abytBuffer(0) = &H23 And abytBuffer(1) = &H54 And abytBuffer(2) = &H27 And
                    Chr(abytBuffer(3)) = chrTunerID And abytBuffer(4) = &H27 And abytBuffer(5) = &H56 And
                    abytBuffer(6) = &H45 And abytBuffer(7) = &H52 And
                    abytBuffer(14) = &H46 And abytBuffer(15) = &H4D And abytBuffer(16) = &H20 And
                    abytBuffer(24) = &H20) Then

                ' Same addressed prefix, but the type field starts at index 14. Firmware digits
                ' come from 20, 22 and 23, one place earlier than in the first branch, and
                ' hardware from 28 and 29.
                m_intFirmwareVersion = CInt(Val(Chr(abytBuffer(20)) & Chr(abytBuffer(22)) &
                                            Chr(abytBuffer(23))))
                m_intHardwareVersion = CInt(Val(Chr(abytBuffer(28)) & Chr(abytBuffer(29))))
                m_boolOk = True
                m_BoardType = Globals.Boards.FM
                Exit Do

            ElseIf (abytBuffer(0) = &H23 And abytBuffer(1) = &H54 And abytBuffer(2) = &H27 And
                     Chr(abytBuffer(3)) = chrTunerID And abytBuffer(4) = &H27 And abytBuffer(5) = &H56 And
                     abytBuffer(6) = &H45 And abytBuffer(7) = &H52 And
                     abytBuffer(14) = &H58 And abytBuffer(15) = &H4D And abytBuffer(16) = &H20 And
                     abytBuffer(24) = &H20) Then

                ' Differs from the branch above only in the byte at 14, which gives XM instead of
                ' FM.
                m_intFirmwareVersion = CInt(Val(Chr(abytBuffer(20)) & Chr(abytBuffer(22)) &
                                           Chr(abytBuffer(23))))
                m_intHardwareVersion = CInt(Val(Chr(abytBuffer(28)) & Chr(abytBuffer(29))))
                m_boolOk = True
                m_BoardType = Globals.Boards.XM
                Exit Do

            ElseIf (abytBuffer(0) = &H23 And abytBuffer(1) = &H54 And abytBuffer(2) = &H27 And
                    Chr(abytBuffer(3)) = chrTunerID And abytBuffer(4) = &H27 And abytBuffer(5) = &H56 And
                    abytBuffer(6) = &H45 And abytBuffer(7) = &H52 And
                    abytBuffer(14) = &H46 And abytBuffer(15) = &H4D And abytBuffer(16) = &H20 And
                    abytBuffer(24) = &H47) Then
                ' Differs from the second FM branch only in the byte at 24, which selects the
                ' Retro type. Its hardware digits sit at 29 and 30 rather than 28 and 29.
                m_intFirmwareVersion = CInt(Val(Chr(abytBuffer(20)) & Chr(abytBuffer(22)) & Chr(abytBuffer(23))))
                m_intHardwareVersion = CInt(Val(Chr(abytBuffer(29)) & Chr(abytBuffer(30))))
                m_boolOk = True
                m_BoardType = Globals.Boards.FMG_Retro
                Exit Do

            ElseIf (abytBuffer(0) = &H23 And abytBuffer(1) = &H54 And abytBuffer(2) = &H27 And
                     Chr(abytBuffer(3)) = chrTunerID And abytBuffer(4) = &H27 And abytBuffer(5) = &H56 And
                     abytBuffer(6) = &H45 And abytBuffer(7) = &H52 And
                     abytBuffer(14) = &H58 And abytBuffer(15) = &H4D And abytBuffer(16) = &H20 And
                     abytBuffer(24) = &H47) Then

                m_intFirmwareVersion = CInt(Val(Chr(abytBuffer(20)) & Chr(abytBuffer(22)) &
                                           Chr(abytBuffer(23))))
                m_intHardwareVersion = CInt(Val(Chr(abytBuffer(29)) & Chr(abytBuffer(30))))
                m_boolOk = True
                m_BoardType = Globals.Boards.XMG_Retro
                Exit Do

            ElseIf (abytBuffer(0) = &H23 And abytBuffer(1) = &H54 And abytBuffer(2) = &H27 And
                     Chr(abytBuffer(3)) = chrTunerID And abytBuffer(4) = &H27 And abytBuffer(5) = &H56 And
                     abytBuffer(6) = &H45 And abytBuffer(7) = &H52 And
                     abytBuffer(14) = &H46 And abytBuffer(15) = &H4D And abytBuffer(16) = &H47) Then

                ' Here the byte at 16 decides the type instead of the byte at 24, and the firmware
                ' positions match the first branch.
                m_intFirmwareVersion = CInt(Val(Chr(abytBuffer(21)) & Chr(abytBuffer(23)) &
                                           Chr(abytBuffer(24))))
                m_intHardwareVersion = CInt(Val(Chr(abytBuffer(29)) & Chr(abytBuffer(30))))
                m_boolOk = True
                m_BoardType = Globals.Boards.FMG
                Exit Do

            ElseIf (abytBuffer(0) = &H23 And abytBuffer(1) = &H54 And abytBuffer(2) = &H27 And
                     Chr(abytBuffer(3)) = chrTunerID And abytBuffer(4) = &H27 And abytBuffer(5) = &H56 And
                     abytBuffer(6) = &H45 And abytBuffer(7) = &H52 And
                     abytBuffer(14) = &H58 And abytBuffer(15) = &H4D And abytBuffer(16) = &H47) Then

                m_intFirmwareVersion = CInt(Val(Chr(abytBuffer(21)) & Chr(abytBuffer(23)) &
                                           Chr(abytBuffer(24))))
                m_intHardwareVersion = CInt(Val(Chr(abytBuffer(29)) & Chr(abytBuffer(30))))
                m_boolOk = True
                m_BoardType = Globals.Boards.XMG
                Exit Do

            ElseIf (abytBuffer(0) = &H23 And abytBuffer(1) = &H56 And abytBuffer(2) = &H45 And
                     abytBuffer(3) = &H52 And abytBuffer(10) = &H53 And abytBuffer(11) = &H49 And
                     abytBuffer(12) = &H52) Then

                ' From here on the reply carries no tuner letter. The type field sits at 10 to 12,
                ' firmware comes from 17, 19 and 20, and hardware from 25 and 26.
                m_intFirmwareVersion = CInt(Val(Chr(abytBuffer(17)) & Chr(abytBuffer(19)) &
                                           Chr(abytBuffer(20))))
                m_intHardwareVersion = CInt(Val(Chr(abytBuffer(25)) & Chr(abytBuffer(26))))
                m_boolOk = True
                m_BoardType = Globals.Boards.SIR
                Exit Do

            ElseIf (abytBuffer(0) = &H23 And abytBuffer(1) = &H56 And abytBuffer(2) = &H45 And
                     abytBuffer(3) = &H52 And abytBuffer(10) = &H46 And abytBuffer(11) = &H41 And
                     abytBuffer(12) = &H4D) Then

                m_intFirmwareVersion = CInt(Val(Chr(abytBuffer(17)) & Chr(abytBuffer(19)) &
                                           Chr(abytBuffer(20))))
                m_intHardwareVersion = CInt(Val(Chr(abytBuffer(25)) & Chr(abytBuffer(26))))
                m_boolOk = True
                m_BoardType = Globals.Boards.FAM
                Exit Do

            ElseIf (abytBuffer(0) = &H23 And abytBuffer(1) = &H56 And abytBuffer(2) = &H45 And
                     abytBuffer(3) = &H52 And abytBuffer(10) = &H44 And abytBuffer(11) = &H41 And
                     abytBuffer(12) = &H42) Then

                m_intFirmwareVersion = CInt(Val(Chr(abytBuffer(17)) & Chr(abytBuffer(19)) &
                                           Chr(abytBuffer(20))))
                m_intHardwareVersion = CInt(Val(Chr(abytBuffer(25)) & Chr(abytBuffer(26))))
                m_boolOk = True
                m_BoardType = Globals.Boards.DAB
                Exit Do

            ElseIf (abytBuffer(0) = &H23 And abytBuffer(1) = &H56 And abytBuffer(2) = &H45 And
                     abytBuffer(3) = &H52 And abytBuffer(10) = &H78 And abytBuffer(11) = &H78 And
                     abytBuffer(12) = &H78) Then

                ' A second type-field pattern that also maps to DAB.
                m_intFirmwareVersion = CInt(Val(Chr(abytBuffer(17)) & Chr(abytBuffer(19)) &
                                           Chr(abytBuffer(20))))
                m_intHardwareVersion = CInt(Val(Chr(abytBuffer(25)) & Chr(abytBuffer(26))))
                m_boolOk = True
                m_BoardType = Globals.Boards.DAB
                Exit Do

            End If

            ' Reached when a reply of an accepted length matches no branch. Failures that jump to
            ' ERR_NEXT have already counted themselves, so no attempt is counted twice.
            intRetries += 1
ERR_NEXT:
            Next i

        Loop While (m_boolOk = False And intRetries <= 5)

        ' m_boolOk is set True in this method only by a matched branch.
        If m_boolOk = False Then
            Return OpenStatus.DeviceNotFound
        End If

        ' Check for SR Tuner Board!
        If m_BoardType = Globals.Boards.SIR Then
            ' A board classed as SIR is sent SERVICE; if the reply lacks #? it is reclassified as
            ' DAB.
            Dim strBuf As String
            m_intError = ClearIO()
            m_intError = Send("*T'" & chrTunerID & "'SERVICE" & vbCr)
            m_intError = Receive(strBuf, 1000)
            If (strBuf.IndexOf("#?") = -1) Then
                m_BoardType = Globals.Boards.DAB
            End If
        End If

        sm_intLastPort = m_intPort

        Return OpenStatus.Successful
    End Function

    ''' <summary>
    ''' Acts only when Opened. For old boards the 9600 setting resets the board first; if that call
    ''' fails, the method returns before DTR is cleared and SioDone runs, so Opened stays True.
    ''' </summary>
    Public Overrides Sub Close()
        If Opened Then
            If m_BoardType <= Globals.Boards.LAST_OLD Then
                ' Setting Baud to 9600 causes reset
                m_intError = SerialPortApi.SioBaud(m_intPort, SerialPortApi.SioBaudRate.Baud9600)
                If m_intError < 0 Then
                    DoError(".Close SioBaud", m_intError, StatusFlag.Bad)
                    Exit Sub
                End If
            End If

            ' Disable DTR 
            m_intError = SerialPortApi.SioDTR(m_intPort, SerialPortApi.SioLineCommandCode.ClearLine)
            If m_intError < 0 Then
                DoError(".Close SioDTR", m_intError, StatusFlag.Bad)
            End If

            SerialPortApi.SioDone(m_intPort)

            m_boolOpen = False
        End If
    End Sub

    ' Receive the configuration from the Tuner Board.
    ' True is returned if the configuration was
    ' successfully received.  False is returned if the
    ' configuration file was not received.
    Public Function ReceiveConfig(ByRef config As Byte()) As Boolean
        ' Old boards are reset at 9600, sent an addressed _CONFIG1 and switched to 115200; new
        ' boards get *_CFG1 at the speed Open found. The board then sends the block count and the
        ' blocks. The caller must allocate config with room for the block count times the block
        ' size, because blocks are written into it by offset and it is never resized here.
        Status("Receiving Configuration", StatusFlag.Good)
        Dim i As Integer
        Dim intBlockCount As Integer
        Dim k As Integer
        Dim intCRCRx As Integer
        Dim intCRCCalc As Integer

        ' Clear Abort Flag
        m_boolAbort = False

        ' Initialize the Progress Bar to zero (0)
        If Globals.IsSomething(m_objProgressBar) Then m_objProgressBar.Value = 0

        ' Reset Port
        If m_BoardType <= Globals.Boards.LAST_OLD Then
            m_intError = SerialPortApi.SioBaud(m_intPort, SerialPortApi.SioBaudRate.Baud9600)
            If m_intError < 0 Then
                DoError(".ReceiveConfig SioBaud(9600)", m_intError, StatusFlag.Bad)
                Status("Error communicating with Tuner", StatusFlag.Bad)
                Return False
            End If
        End If

        ' Set STX Line
        m_intError = SerialPortApi.SioDTR(m_intPort, SerialPortApi.SioLineCommandCode.SetLine)
        If m_intError < 0 Then
            DoError(".ReceiveConfig SioDTR", m_intError, StatusFlag.Bad)
        End If

        ' Delay 10ms for Port Switch
        Globals.Delay(10)

        m_intError = ClearIO()
        If m_intError < 0 Then
            DoError(".ReceiveConfig ClearIO", m_intError, StatusFlag.Bad)
            Status("Error communicating with Tuner", StatusFlag.Bad)
            Return False
        End If

        ' Start Transmission (TO Tuner)
        If m_BoardType <= Globals.Boards.LAST_OLD Then
            ' 14 is the character count of the addressed _CONFIG1 command with its carriage
            ' return.
            m_intError = Send("*T'" & chrTunerID & "'_CONFIG1" & vbCr)
            If m_intError <> 14 Then
                DoError(".ReceiveConfig Send", m_intError, StatusFlag.Bad)
                Status("Error communicating with Tuner", StatusFlag.Bad)
                Return False
            End If

            ' Delay 50ms for For RS485 Driver to Switch from Rx to Tx
            Globals.Delay(50)

            ' Bump up the speed
            m_boolDisableLog = True
            ' The speed switch comes after the 50 ms pause, so the command above finishes going
            ' out at 9600.
            m_intError = SerialPortApi.SioBaud(m_intPort, SerialPortApi.SioBaudRate.Baud115200)
            If m_intError < 0 Then
                DoError(".ReceiveConfig SioBaud(115200)", m_intError, StatusFlag.Bad)
                Status("Error communicating with Tuner", StatusFlag.Bad)
                Return False
            End If
            m_intError = SerialPortApi.SioDTR(m_intPort, SerialPortApi.SioLineCommandCode.SetLine)
            If m_intError < 0 Then
                DoError(".ReceiveConfig SioDTR", m_intError, StatusFlag.Bad)
            End If
        Else
            ' 7 characters: *_CFG1 plus the carriage return.
            m_intError = Send("*_CFG1" & vbCr)
            If m_intError <> 7 Then
                DoError(".ReceiveConfig Send", m_intError, StatusFlag.Bad)
                Status("Error communicating with Tuner", StatusFlag.Bad)
                Return False
            End If
            m_boolDisableLog = True
        End If

        ' Delay 10ms for Port Switch
        Globals.Delay(10)

        ' Clear Receive Buffer
        m_intError = ClearIO()
        If m_intError < 0 Then
            DoError(".ReceiveConfig ClearIO", m_intError, StatusFlag.Bad)
            Status("Error communicating with Tuner", StatusFlag.Bad)
            Return False
        End If

        Status("Waiting for Configuration Data", StatusFlag.Warning)

        Dim abytLength(1) As Byte
        Dim abytCRCRx(1) As Byte
        ' Sized for 264-byte old blocks (indices 0 to 263) and enlarged below for newer boards.
        Dim abytBuffer(263) As Byte
        Dim dteAbort As DateTime
        Dim intBadBlocks As Integer

        ' Give up after 300 seconds
        dteAbort = Now.AddSeconds(300)

        intBadBlocks = 0
        ' This part of the file sends back the number of blocks
        ' that a Tuner board wants to send back to the this machine.

        If m_BoardType > Globals.Boards.LAST_OLD Then
            ' ReDim without Preserve; 0 to 527 holds one 528-byte block.
            ReDim abytBuffer(527)
        End If

        ' The block count arrives low byte first, so bytes 44 and 1 mean 44 + 1 × 256 = 300
        ' blocks. A short read returns False without a status message.
        m_intError = Receive(abytLength, 2, 1000)
        If m_intError <> 2 Then
            Exit Function
        End If
        intBlockCount = (abytLength(0) + (abytLength(1) * 256))

        ' Receive Each Data Payload
        k = 0
        Do

            Dim boolBail As Boolean = False

            If m_BoardType <= Globals.Boards.LAST_OLD Then
                ' 500 ms per block. A short read skips the CRC read and is handled as a bad block.
                m_intError = Receive(abytBuffer, 264, 500)
                If m_intError <> 264 Then
                    boolBail = True
                    GoTo BAIL
                End If
            Else
                m_intError = Receive(abytBuffer, 528, 500)
                If m_intError <> 528 Then
                    boolBail = True
                    GoTo BAIL
                End If
            End If

            ' Receive CRC from Tuner
            m_intError = Receive(abytCRCRx, 2, 100)

            ' Compute CRC for data received 
            If m_BoardType <= Globals.Boards.LAST_OLD Then
                intCRCCalc = CalcCRC(abytBuffer)
            Else
                intCRCCalc = newCalcCRC(abytBuffer)
            End If

            ' intCRCRx is refreshed only when both CRC bytes arrive. On a bail the old value never
            ' decides anything, because boolBail alone sends the block down the bad path.
            If m_intError <> 2 Then
                boolBail = True
                GoTo BAIL
            Else
                ' Compute CRC for data received from Tuner
                intCRCRx = (abytCRCRx(0) + 256 * abytCRCRx(1))
            End If
BAIL:
            ' Compare CRC computed on data received with CRC Received
            If boolBail Or intCRCCalc <> intCRCRx Then
                ' intBadBlocks is never reset on a good block, so ten bad blocks in total, not in
                ' a row, end the transfer. The tenth exits before a NAK is sent.
                intBadBlocks += 1
                ' After 10 errors, Abort operation
                If intBadBlocks >= 10 Then Exit Do

                ' If a down load error occurs, send NAK
                m_intError = Send(CByte(21))

            Else
                ' Send back a positive acknowlege to the Tuner
                m_intError = Send(CByte(6))

                If m_BoardType <= Globals.Boards.LAST_OLD Then
                    ' Stash the data away
                    For i = 0 To 263
                        ' Good block k lands at offset k × 264, so block 3 fills 792 to 1055.
                        config(k * 264 + i) = abytBuffer(i)
                    Next i
                Else
                    For i = 0 To 527
                        ' Offset k × 528, so block 3 fills 1584 to 2111.
                        config(k * 528 + i) = abytBuffer(i)
                    Next i
                End If
                If k = 0 Then Status("Receiving Configuration", StatusFlag.Good)

                ' k is still the index of the block just stored, so with 4 blocks the bar shows 0,
                ' 25, 50 and 75 and never reaches 100 here.
                If Globals.IsSomething(m_objProgressBar) Then m_objProgressBar.Value = (k * 100) \ intBlockCount

                ' Increment pointer to next data block
                k += 1
            End If
        Loop While (Now <= dteAbort And k <> intBlockCount)

        ' The data phase is over, whatever its outcome: logging is on again.
        m_boolDisableLog = False

        ' Read only after the loop. The flag was cleared at the start, so only a request made
        ' during this transfer lands here, and the port is closed as well.
        If m_boolAbort Then
            Status("Abort", StatusFlag.Warning)
            Close()
            Return False
        End If

        ' We had an timeout condition or did not receive all the data
        If Now > dteAbort Or k <> intBlockCount Then
            ' Also covers the ten-bad-block exit, which leaves k short of intBlockCount.
            Status("Error getting configuration from Tuner", StatusFlag.Bad)
            Return False
        End If

        ' Clear Receive Buffer
        m_intError = ClearIO()
        If m_intError < 0 Then
            DoError(".ReceiveConfig ClearIO", m_intError, StatusFlag.Bad)
            Status("Error communicating with Tuner", StatusFlag.Bad)
            Return False
        End If

        ' Old boards are set back to 9600, which resets them, and DTR is raised again, the state
        ' Open leaves them in.
        If m_BoardType <= Globals.Boards.LAST_OLD Then
            ' Setting Baud to 9600 causes reset
            m_intError = SerialPortApi.SioBaud(m_intPort, SerialPortApi.SioBaudRate.Baud9600)
            If m_intError < 0 Then
                DoError(".ReceiveConfig SioBaud(9600)", m_intError, StatusFlag.Bad)
                Status("Error communicating with Tuner", StatusFlag.Bad)
                Return False
            End If

            ' Set DTR
            m_intError = SerialPortApi.SioDTR(m_intPort, SerialPortApi.SioLineCommandCode.SetLine)
            If m_intError < 0 Then
                DoError(".ReceiveConfig SioDTR", m_intError, StatusFlag.Bad)
            End If
        End If

        Status("Configuration Receive Complete!", StatusFlag.Good)

        Return True
    End Function

    ' Send the configuration to the Tuner Board.
    ' True is returned if the configuration was
    ' successfully sent.  False is returned if the
    ' configuration file was not sent.
    Public Function SendConfig(ByVal config() As Byte, ByVal Length As Integer) As Boolean
        ' Sends the configuration blocks. When boolFW is set it then sends the firmware pages, and
        ' old boards also get one header block. boolSendComplete is set only when the last stage
        ' this board needs has finished.
        Dim boolSendComplete As Boolean = False
        Dim boolFW As Boolean = False
        ' Old boards always get firmware; new boards get it only when the firmware version read by
        ' Open is below FirmwareX.intVersion.
        If (m_BoardType <= Globals.Boards.LAST_OLD) OrElse (m_intFirmwareVersion < Globals.g_objConfigData.FirmwareX.intVersion) Then boolFW = True

        ' Clear Abort Flag
        m_boolAbort = False

        ' IntitializeProgressBar
        If Globals.IsSomething(m_objProgressBar) Then m_objProgressBar.Value = 0

        ' Reset Port
        If m_BoardType <= Globals.Boards.LAST_OLD Then
            m_intError = SerialPortApi.SioBaud(m_intPort, SerialPortApi.SioBaudRate.Baud9600)
            If m_intError < 0 Then
                DoError(".ReceiveConfig SioBaud(9600)", m_intError, StatusFlag.Bad)
                Status("Error communicating with Tuner", StatusFlag.Bad)
                Return False
            End If

            ' Set STX Line
            m_intError = SerialPortApi.SioDTR(m_intPort, SerialPortApi.SioLineCommandCode.SetLine)
            If m_intError < 0 Then
                DoError(".SendConfig SioDTR", m_intError, StatusFlag.Bad)
            End If
        End If

        ' Delay 10ms for Port Switch
        Globals.Delay(10)
        m_intError = ClearIO()
        If m_intError < 0 Then
            DoError(".SendConfig ClearIO", m_intError, StatusFlag.Bad)
            Status("Error communicating with Tuner", StatusFlag.Bad)
            Return False
        End If

        ' Start Transmission (TO Tuner)
        Dim abytRx() As Byte
        If m_BoardType <= Globals.Boards.LAST_OLD Then
            ' Among old boards, the two Retro types get _CONFIG2 and the rest _CONFIG3; both
            ' commands are 14 characters with the carriage return.
            If m_BoardType = Globals.Boards.FMG_Retro Or m_BoardType = Globals.Boards.XMG_Retro Then
                m_intError = Send("*T'" & chrTunerID & "'_CONFIG2" & vbCr)
            Else
                m_intError = Send("*T'" & chrTunerID & "'_CONFIG3" & vbCr)
            End If
            If m_intError <> 14 Then
                DoError(".SendConfig Send", m_intError, StatusFlag.Bad)
                Status("Error communicating with Tuner", StatusFlag.Bad)
                Return False
            End If

            Globals.Delay(100)
            m_boolDisableLog = True

            ' Reset Port
            m_intError = SerialPortApi.SioBaud(m_intPort, SerialPortApi.SioBaudRate.Baud115200)
            If m_intError < 0 Then
                DoError(".SendConfig SioBaud(115200)", m_intError, StatusFlag.Bad)
                Status("Error communicating with Tuner", StatusFlag.Bad)
                Return False
            End If
            m_intError = SerialPortApi.SioDTR(m_intPort, SerialPortApi.SioLineCommandCode.SetLine)
            If m_intError < 0 Then
                DoError(".SendConfig SioDTR", m_intError, StatusFlag.Bad)
            End If
            ' 100 ms before and 200 ms after the switch to 115200 give the board time to change
            ' speed.
            Globals.Delay(200)
        Else
            ' _CFG2 announces a transfer that includes firmware and _CFG3 one without it; both are
            ' 7 characters.
            If boolFW Then
                m_intError = Send("*_CFG2" & vbCr)
            Else
                m_intError = Send("*_CFG3" & vbCr)
            End If

            If m_intError <> 7 Then
                DoError(".ReceiveConfig Send", m_intError, StatusFlag.Bad)
                Status("Error communicating with Tuner", StatusFlag.Bad)
                Return False
            End If

            ' Bytes other than 6 are discarded until an ACK arrives. A receive that returns
            ' anything but one byte ends the wait, and the check below fails.
            Do
                m_intError = Receive(abytRx, 1, 5000)
            Loop Until m_intError <> 1 OrElse abytRx(0) = 6

            If m_intError <> 1 OrElse abytRx(0) <> 6 Then
                DoError(".SendConfig Send NoAck", m_intError, StatusFlag.Bad)
                Status("Error communicating with Tuner", StatusFlag.Bad)
                Return False
            End If

            m_boolDisableLog = True
        End If

        ' Clear Receive Buffer
        m_intError = ClearIO()
        If m_intError < 0 Then
            DoError(".SendConfig ClearIO", m_intError, StatusFlag.Bad)
            Status("Error communicating with Tuner", StatusFlag.Bad)
            Return False
        End If

        Status("Sending Configuration", StatusFlag.Warning)

        ' Dimension Variables for Send Config
        Dim abytTx(263) As Byte
        Dim abytCRCTx(1) As Byte
        Dim abytLength(1) As Byte
        Dim dteAbort As DateTime
        Dim j As Integer
        Dim intCRC As Integer
        Dim intNumberOfIterations As Integer
        Dim boolError As Boolean
        Dim intFailures As Integer

        Dim intNumberOfFirmwareIterations As Integer

        ' Give up after 300 seconds
        dteAbort = Now.AddSeconds(300)

        intFailures = 0

        boolError = False

        If m_BoardType <= Globals.Boards.LAST_OLD Then
            ' Ceiling division: Length 1000 gives (1000 + 263) \ 264 = 4 blocks, and the last
            ' block reads config up to index 1055, so config must be long enough for whole blocks.
            intNumberOfIterations = (Length + 263) \ (264)
            intNumberOfFirmwareIterations = clsConfigData.c_intFirmwarePages
        Else
            ReDim abytTx(527)
            ' Same rounding for 528-byte blocks: Length 1000 gives (1000 + 527) \ 528 = 2 blocks,
            ' which also read up to index 1055.
            intNumberOfIterations = (Length + 527) \ (528)
            intNumberOfFirmwareIterations = clsConfigData.intFirmwarePagesX
        End If

        ' The count is sent low byte first, the order ReceiveConfig reads it in, so 300 blocks
        ' goes out as 44, 1.
        abytLength(0) = CByte(intNumberOfIterations And &HFF)
        abytLength(1) = CByte((intNumberOfIterations \ 256) And &HFF)
        m_intError = Send(abytLength)
        If m_intError <> 2 Then
            ' A short send returns False without a status message.
            Exit Function
        End If

        Globals.Delay(20)

        ' Send Each Data Payload
        j = 0 ' counter for the number of config packets
        Do

            ' Pack abytTx with the proper data depending on if it is a
            ' Low Speed or High Speed Tuner.

            Dim i As Integer
            If m_BoardType <= Globals.Boards.LAST_OLD Then
                ' Pack Data to be Transmitted
                For i = 0 To 263
                    abytTx(i) = config((j * 264) + i)
                Next i
            Else
                ' Pack Data to be Transmitted
                For i = 0 To 527
                    abytTx(i) = config((j * 528) + i)
                Next i
            End If

            ' Compute CRC for data block
            If m_BoardType <= Globals.Boards.LAST_OLD Then
                intCRC = CalcCRC(abytTx)
            Else
                intCRC = newCalcCRC(abytTx)
            End If
            ' The CRC goes out low byte first.
            abytCRCTx(0) = CByte(intCRC And &HFF)
            abytCRCTx(1) = CByte((intCRC \ 256) And &HFF)

            ' Send Data Block, Control with ACK & NAKs
            m_intError = Send(abytTx)
            ' And binds tighter than Or, so this reads as (old board and not 264 bytes sent) or
            ' (new board and not 528 bytes sent).
            If m_BoardType <= Globals.Boards.LAST_OLD And m_intError <> 264 Or m_BoardType > Globals.Boards.LAST_OLD And m_intError <> 528 Then
                Exit Do
            End If

            ' Send CRC to the Tuner
            m_intError = Send(abytCRCTx)
            If m_intError <> 2 Then
                Exit Do
            End If

            ' Wait for return aknowledge
            m_intError = Receive(abytRx, 1, 500)

            If m_intError <> 1 Then
                ' A missing reply counts as a NAK (&H15, the value ReceiveConfig sends as NAK), so
                ' the same block j is sent again.
                abytRx(0) = &H15
            End If

            ' Increment data pointer if CRC check OK
            If abytRx(0) = 6 Then

                ' Advance Pointer
                j += 1 : intFailures = 0

                ' This is entirely cosmetics, in that it lets you see
                ' what is actually send.
                If j = 1 Then
                    Status("Sending Configuration Tuner-" & chrTunerID, StatusFlag.Good)
                End If
                If boolError Then
                    Status("Resuming Configuration Tuner-" & chrTunerID, StatusFlag.Good)
                    boolError = False
                End If


                ' When firmware follows, the denominator adds the firmware pages and one header
                ' block so the bar keeps rising across stages. With 4 config blocks and 10 pages
                ' it shows 4 × 100 \ 15 = 26 after the config stage.
                If Globals.IsSomething(m_objProgressBar) Then
                    If boolFW Then
                        m_objProgressBar.Value = (j * 100) \ (intNumberOfIterations + intNumberOfFirmwareIterations + 1)
                    Else
                        m_objProgressBar.Value = (j * 100) \ intNumberOfIterations
                    End If
                End If

            Else
                ' If a error condition occurs, clear the buffer
                m_intError = ClearIO()
                If m_intError < 0 Then
                    DoError(".SendConfig ClearIO", m_intError, StatusFlag.Bad)
                    Status("Error communicating with Tuner", StatusFlag.Bad)
                    Return False
                End If

                ' intFailures is zeroed on every ACK, so this counts failures of the same block in a
                ' row; the tenth consecutive failure ends the loop.
                intFailures += 1
                ' intFailures is zeroed on each ACK, so this counts failures of the same block in
                ' a row. boolError makes the next ACK post a Resuming message.
                boolError = True

                ' Shows the receive result, the reply byte and the index of the block being
                ' retried.
                Status("CRC Error=" & m_intError & ", rx=" & abytRx(0) & ", iB=" & j, StatusFlag.Bad)

                ' After 10 repeated errors, Abort
                If intFailures >= 10 Then Exit Do
            End If

            ' Repeat until every block is acknowledged or the time limit passes
        Loop While (Now <= dteAbort And j <> intNumberOfIterations)

        ' This sends the firmware image if we reached it
        ' So what this is doing is sending both the config segment
        ' and the firmware segment as two subscripts.
        If j = intNumberOfIterations And boolFW = False Then
            ' A new board with no firmware to receive is finished after the config stage.
            boolSendComplete = True
        ElseIf j = intNumberOfIterations And m_boolAbort = False And boolFW = True Then

            Status("Sending Firmware", StatusFlag.Warning)

            ' Old boards go straight on after 20 ms. New boards wait for ACK, receive the firmware
            ' page count low byte first, then wait for a second ACK before the first page.
            If m_BoardType <= Globals.Boards.LAST_OLD Then
                Globals.Delay(20)
            Else
                Do
                    m_intError = Receive(abytRx, 1, 5000)
                Loop Until m_intError <> 1 OrElse abytRx(0) = 6
                If m_intError <> 1 OrElse abytRx(0) <> 6 Then
                    DoError(".SendConfig Send NoAck", m_intError, StatusFlag.Bad)
                    Status("Error communicating with Tuner", StatusFlag.Bad)
                    Return False
                End If
                Globals.Delay(100)
                abytLength(0) = CByte(intNumberOfFirmwareIterations And &HFF)
                abytLength(1) = CByte((intNumberOfFirmwareIterations \ 256) And &HFF)
                m_intError = Send(abytLength)
                If m_intError <> 2 Then
                    Exit Function
                End If

                Do
                    m_intError = Receive(abytRx, 1, 5000)
                Loop Until m_intError <> 1 OrElse abytRx(0) = 6
                If m_intError <> 1 OrElse abytRx(0) <> 6 Then
                    DoError(".SendConfig Send NoAck", m_intError, StatusFlag.Bad)
                    Status("Error communicating with Tuner", StatusFlag.Bad)
                    Return False
                End If

            End If

            ' Send Each Data Payload
            j = 0 ' counter for the number of firmware packets

            Do

                Dim i As Integer

                ' Pack Data to be Transmitted
                If m_BoardType <= Globals.Boards.LAST_OLD Then
                    For i = 0 To 263
                        ' Page j comes from c_intFirmwareStart + j × 264, a separate region of the
                        ' same config array; new boards use c_intFirmwareStartX and 528-byte
                        ' pages.
                        abytTx(i) = config(clsConfigData.c_intFirmwareStart + ((j * 264) + i))
                    Next i
                Else
                    ' Pack Data to be Transmitted
                    For i = 0 To 527
                        abytTx(i) = config(clsConfigData.c_intFirmwareStartX + ((j * 528) + i))
                    Next i
                End If
                ' Compute CRC for data block

                If m_BoardType <= Globals.Boards.LAST_OLD Then
                    intCRC = CalcCRC(abytTx)
                Else
                    intCRC = newCalcCRC(abytTx)
                End If

                abytCRCTx(0) = CByte(intCRC And &HFF)
                abytCRCTx(1) = CByte((intCRC \ 256) And &HFF)

                ' Send Data Block, Control with ACK & NAKs
                m_intError = Send(abytTx)
                If m_BoardType <= Globals.Boards.LAST_OLD And m_intError <> 264 Or m_BoardType > Globals.Boards.LAST_OLD And m_intError <> 528 Then
                    Exit Do
                End If

                ' Send CRC to the Tuner
                m_intError = Send(abytCRCTx)
                If m_intError <> 2 Then
                    Exit Do
                End If

                ' Wait for return aknowledge
                m_intError = Receive(abytRx, 1, 500)

                If m_intError <> 1 Then
                    abytRx(0) = &H15
                End If

                ' Increment data pointer if CRC check OK

                If abytRx(0) = 6 Then

                    ' Advance Pointer
                    j += 1 : intFailures = 0

                    ' This is entirely cosmetics, in that it lets you see
                    ' what is actually send.
                    If j = 1 Then
                        Status("Sending Firmware Tuner-" & chrTunerID, StatusFlag.Good)
                    End If
                    If boolError Then
                        Status("Resuming Firmware Tuner-" & chrTunerID, StatusFlag.Good)
                        boolError = False
                    End If


                    ' Continues the combined scale: with 4 config blocks and 10 pages, page 10
                    ' shows 14 × 100 \ 15 = 93.
                    If Globals.IsSomething(m_objProgressBar) Then m_objProgressBar.Value = ((j + intNumberOfIterations) * 100) \ (intNumberOfIterations + intNumberOfFirmwareIterations + 1)

                Else
                    ' If a error condition occurs, clear the buffer
                    m_intError = ClearIO()
                    If m_intError < 0 Then
                        DoError(".SendConfig ClearIO", m_intError, StatusFlag.Bad)
                        Status("Error communicating with Tuner", StatusFlag.Bad)
                        Return False
                    End If

                    ' intFailures carries over from the config stage, but the last ACK there
                    ' zeroed it.
                    intFailures += 1
                    boolError = True


                    Status("CRC Error=" & m_intError & ", rx=" & abytRx(0) & ", iB=" & j, StatusFlag.Bad)


                    ' After 10 repeated errors, Abort
                    If intFailures >= 10 Then Exit Do

                End If

                ' Repeat until every block is acknowledged or the time limit passes
            Loop While ((Now <= dteAbort) And (j <> intNumberOfFirmwareIterations))

            ' When the firmware image is complete, high speed tuners are done;
            ' low speed tuners still need the firmware header.
            If j = intNumberOfFirmwareIterations And m_BoardType > Globals.Boards.LAST_OLD And m_boolAbort = False Then
                ' New boards finish after the firmware; only old boards reach the header stage.
                boolSendComplete = True
            ElseIf j = intNumberOfFirmwareIterations And m_boolAbort = False Then

                ' insert a cool down time
                Globals.Delay(20)


                ' A single 264-byte header block from c_intFirmwareInfoStart, always checked with
                ' CalcCRC because only old boards get here.
                j = 0 ' counter for the number of header packets
                Do

                    Dim i As Integer

                    For i = 0 To 263
                        abytTx(i) = config(clsConfigData.c_intFirmwareInfoStart + ((j * 264) + i))
                    Next i
                    ' Compute CRC for data block

                    intCRC = CalcCRC(abytTx)

                    abytCRCTx(0) = CByte(intCRC And &HFF)
                    abytCRCTx(1) = CByte((intCRC \ 256) And &HFF)

                    ' Send Data Block, Control with ACK & NAKs
                    m_intError = Send(abytTx)
                    If m_BoardType <= Globals.Boards.LAST_OLD And m_intError <> 264 Or m_BoardType > Globals.Boards.LAST_OLD And m_intError <> 528 Then
                        Exit Do
                    End If
                    ' Send CRC to the Tuner
                    m_intError = Send(abytCRCTx)
                    If m_intError <> 2 Then
                        Exit Do
                    End If

                    ' Wait for return aknowledge
                    m_intError = Receive(abytRx, 1, 500)

                    If m_intError <> 1 Then
                        abytRx(0) = &H15
                    End If

                    ' Increment data pointer if CRC check OK
                    If abytRx(0) = 6 Then

                        ' Advance Pointer
                        j += 1 : intFailures = 0

                        ' This is entirely cosmetics, in that it lets you see
                        ' what is actually send.
                        If j = 1 Then
                            Status("Sending FW Header Tuner-" & chrTunerID, StatusFlag.Good)
                        End If

                        If boolError Then
                            Status("Resuming FW Header Tuner-" & chrTunerID, StatusFlag.Good)
                            boolError = False
                        End If

                        ' c_intFirmwarePages equals intNumberOfFirmwareIterations for old boards,
                        ' so in the example the header ACK shows 15 × 100 \ 15 = 100.
                        If Globals.IsSomething(m_objProgressBar) Then m_objProgressBar.Value = ((j + intNumberOfFirmwareIterations + intNumberOfIterations) * 100) \ (intNumberOfIterations + clsConfigData.c_intFirmwarePages + 1)

                    Else
                        ' If a error condition occurs, clear the buffer
                        m_intError = ClearIO()
                        If m_intError < 0 Then
                            DoError(".SendConfig ClearIO", m_intError, StatusFlag.Bad)
                            Status("Error communicating with Tuner", StatusFlag.Bad)
                            Return False
                        End If

                        intFailures += 1
                        boolError = True

                        Status("CRC Error=" & m_intError & ", rx=" & abytRx(0) & ", iB=" & j, StatusFlag.Bad)

                        ' After 10 repeated errors, Abort
                        If intFailures >= 10 Then Exit Do

                    End If

                    ' Repeat until every block is acknowledged or the time limit passes
                Loop While (Now <= dteAbort) And (j <> 1)

                ' Only an acknowledged header completes an old-board transfer.
                If j = 1 Then boolSendComplete = True
            End If

        End If

        ' Abort requested
        If m_boolAbort Then
            ' An abort closes the port and overrides a finished send.
            Status("Abort", StatusFlag.Warning)
            Close()
            Return False
        End If
        ' boolSendComplete is set only when the last stage finished. A stop in any stage, or
        ' passing the 300-second limit, lands here.
        If Now > dteAbort Or Not boolSendComplete Then
            Status("Error Sending configuration to Tuner", StatusFlag.Bad)
            Return False
        End If


        ' Clear Receive Buffer
        m_intError = ClearIO()
        If m_intError < 0 Then
            DoError(".SendConfig ClearIO", m_intError, StatusFlag.Bad)
            Status("Error communicating with Tuner", StatusFlag.Bad)
            Return False
        End If

        ' Old boards are reset with 9600 and DTR is raised again, as at the end of ReceiveConfig.
        If m_BoardType <= Globals.Boards.LAST_OLD Then
            ' Setting Baud to 9600 causes reset
            m_intError = SerialPortApi.SioBaud(m_intPort, SerialPortApi.SioBaudRate.Baud9600)
            If m_intError < 0 Then
                DoError(".SendConfig SioBaud(9600)", m_intError, StatusFlag.Bad)
                Status("Error communicating with Tuner", StatusFlag.Bad)
                Return False
            End If

            ' Set DTR
            m_intError = SerialPortApi.SioDTR(m_intPort, SerialPortApi.SioLineCommandCode.SetLine)
            If m_intError < 0 Then
                DoError(".SendConfig SioDTR", m_intError, StatusFlag.Bad)
            End If
        End If

        m_boolDisableLog = False

        Status("Configuration Send Complete!", StatusFlag.Good)

        Return True
    End Function

    ''' <summary>
    ''' Asks the tuner named by chrTunerID for a channel scan and keeps up to 256 matching reply
    ''' lines. Returns False with a one-element array when none qualify.
    ''' </summary>
    Public Function RetrieveXMChannelList(ByRef list() As String) As Boolean
        Dim intIndex As Integer

        ' Force update of channel list
        ReDim list(255)
        intIndex = 0

        ' Clear Receive Buffer
        m_intError = ClearIO()

        ' Start Transmission (TO Tuner)
        m_intError = Send("*T'" & chrTunerID & "'_CHNSCN" & vbCr)

        Dim strLine As String
        Do While (intIndex < 256)
            ' Lines end at CR. A negative result ends reading and keeps what was already
            ' collected.
            m_intError = Receive(strLine, ControlChars.Cr, 1000)
            If m_intError < 0 Then
                Exit Do
            End If

            ' Only lines longer than 21 characters with _CHNSCN at positions 5 to 11 count. The
            ' entry starts at 12 and drops the last character, so a 25-character line gives 12
            ' characters.
            If strLine.Length > 21 Then
                If strLine.Substring(5, 7) = "_CHNSCN" Then
                    list(intIndex) = strLine.Substring(12, strLine.Length - 13)
                    Status(list(intIndex), StatusFlag.Normal)
                    intIndex += 1
                    ' An entry starting with 000 is kept as the last one and stops the scan.
                    If (list(intIndex - 1).StartsWith("000") = True) Then
                        Exit Do
                    End If
                End If
            End If
        Loop
        If intIndex > 0 Then
            ' Trims the 256 slots to the entries found, so 3 entries leave indices 0 to 2.
            ReDim Preserve list(intIndex - 1)
        Else
            ReDim list(0)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Probes tuner A, then B, with BANDS and uses the first whose reply contains SR in double
    ''' quotes. chrTunerID keeps the last probed letter afterwards, B when neither matches, so later
    ''' commands on this object address that tuner.
    ''' </summary>
    Public Function RetrieveSiriusChannelList(ByRef list() As String) As Boolean
        Dim intIndex As Integer
        Dim boolFound As Boolean

        ReDim list(255)
        intIndex = 0
        boolFound = False

        Dim strLine As String
        For Tuner As Tuners = Tuners.A To Tuners.B
            chrTunerID = Chr(Asc("A") + (Tuner - Tuners.A))
            ClearIO()

            m_intError = Send("*T'" & chrTunerID & "'BANDS" & vbCr)
            m_intError = Receive(strLine, ControlChars.Cr, 1000)
            If strLine.IndexOf("""SR""") <> -1 Then
                boolFound = True
                Exit For
            End If
        Next
        If boolFound = False Then
            ReDim list(0)
            Return False
        End If

        ' Clear Receive Buffer
        ClearIO()

        m_intError = Send("*T'" & chrTunerID & "'_LISTSR" & vbCr)
        While (intIndex < 256)
            ' Lines end at LF, and Trim removes the CR and spaces around them.
            m_intError = Receive(strLine, ControlChars.Lf, 1000)
            If m_intError < 0 Then
                Exit While
            End If
            strLine = strLine.Trim

            ' Needs at least 16 characters with _LISTSR at positions 5 to 11; the entry is
            ' everything from 12 on.
            If strLine.Length >= 16 AndAlso strLine.Substring(5, 7) = "_LISTSR" Then
                list(intIndex) = strLine.Substring(12, strLine.Length - 12)
                Status(list(intIndex), StatusFlag.Normal)
                intIndex += 1
                ' The entry 0,0,"" marks the end and is kept as the last element.
                If list(intIndex - 1) = "0,0,""""" Then
                    Exit While
                End If
            End If
        End While

        If intIndex > 0 Then
            ReDim Preserve list(intIndex - 1)
        Else
            ReDim list(0)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Same probe and read pattern as the Sirius list, but it matches DAB in the BANDS reply and
    ''' reads _LISTDAB lines. chrTunerID is again left at the probed tuner.
    ''' </summary>
    Public Function RetrieveDABChannelList(ByRef list() As String) As Boolean
        Dim intIndex As Integer
        Dim boolFound As Boolean

        ReDim list(255)
        intIndex = 0
        boolFound = False

        Dim strLine As String
        For Tuner As Tuners = Tuners.A To Tuners.B
            chrTunerID = Chr(Asc("A") + (Tuner - Tuners.A))
            ClearIO()

            m_intError = Send("*T'" & chrTunerID & "'BANDS" & vbCr)
            m_intError = Receive(strLine, ControlChars.Cr, 1000)
            If strLine.IndexOf("""DAB""") <> -1 Then
                boolFound = True
                Exit For
            End If
        Next
        If boolFound = False Then
            ReDim list(0)
            Return False
        End If

        ' Clear Receive Buffer
        ClearIO()

        m_intError = Send("*T'" & chrTunerID & "'_LISTDAB" & vbCr)
        While (intIndex < 256)
            m_intError = Receive(strLine, ControlChars.Lf, 1000)
            If m_intError < 0 Then
                Exit While
            End If
            strLine = strLine.Trim

            ' _LISTDAB takes positions 5 to 12, so the entry starts at 13, and the minimum of 17
            ' characters leaves at least four.
            If strLine.Length >= 17 AndAlso strLine.Substring(5, 8) = "_LISTDAB" Then
                list(intIndex) = strLine.Substring(13, strLine.Length - 13)
                Status(list(intIndex), StatusFlag.Normal)
                intIndex += 1
                ' Any entry starting with 0 ends the list and is kept.
                If list(intIndex - 1).StartsWith("0") Then
                    Exit While
                End If
            End If
        End While

        If intIndex > 0 Then
            ReDim Preserve list(intIndex - 1)
        Else
            ReDim list(0)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' True when the reboot command went out; the result of the send is kept in m_intError.
    ''' </summary>
    Public Function Reboot() As Boolean
        ' Reboot the Tuner
        m_intError = Send("*T'" & chrTunerID & "'_REBOOT" & vbCr)
        ' Only a negative send result counts as failure; the count isn't compared with the command
        ' length as the other methods do.
        Return m_intError >= 0
    End Function

    Public Sub New(Optional ByVal Tuner As Tuners = Tuners.A)
        MyBase.new()
        ' A gives 'A', B gives 'B', and AB, two past A, gives 'C'.
        chrTunerID = Chr(Asc("A") + (Tuner - Tuners.A))
    End Sub
End Class
