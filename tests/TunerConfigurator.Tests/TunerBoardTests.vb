Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports TunerBoard

''' <summary>
''' Runs the program's own clsTunerBoard against the tuner board stand-in (stubs/TunerBoard),
''' started in-process on a free loopback port that NORLANOR_COM1 points at. Needs DISPLAY (the
''' waits pump messages).
''' </summary>
<Collection("Serial line")>
Public Class TunerBoardTests
    Implements IDisposable

    ''' <summary>
    ''' Unique per-test scratch folder under the system temp path, so runs never share files;
    ''' Dispose deletes it.
    ''' </summary>
    Private ReadOnly m_strTemp As String = Path.Combine(Path.GetTempPath(), "tbt-" & Guid.NewGuid().ToString("N"))
    Private m_objBoard As BoardServer
    ''' <summary>
    ''' The original globals are captured at construction so Dispose can put them back after the
    ''' high-speed test replaces them.
    ''' </summary>
    Private ReadOnly m_strOldDirectory As String = Globals.g_strDirectory
    Private ReadOnly m_objOldConfigData As clsConfigData = Globals.g_objConfigData

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(m_strTemp, "Config"))
        ' Clears NORLANOR_COM1 to NORLANOR_COM8 so a tuner finds no port unless StartBoard sets
        ' one; the no-port-setting test depends on this.
        For n As Integer = 1 To 8
            Environment.SetEnvironmentVariable("NORLANOR_COM" & n, Nothing)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The server is stopped before the port variable and globals are reset, so nothing still
        ' connected sees a half-restored state.
        If m_objBoard IsNot Nothing Then m_objBoard.Stop()
        Environment.SetEnvironmentVariable("NORLANOR_COM1", Nothing)
        Globals.g_strDirectory = m_strOldDirectory
        Globals.g_objConfigData = m_objOldConfigData
        ' A leftover file lock makes Directory.Delete throw IOException, which is swallowed so
        ' cleanup cannot fail a test that passed.
        Try
            Directory.Delete(m_strTemp, True)
        Catch ex As IOException
        End Try
    End Sub

    ' Starts the stand-in with these options (plus a free port and a fresh state folder).
    Private Sub StartBoard(ParamArray args() As String)
        Dim lstArgs As New List(Of String)(args)
        ' The caller's options come first, then port 0 and a state folder inside the scratch
        ' folder, so each test starts with no stored configuration.
        lstArgs.AddRange({"--port", "0", "--state", Path.Combine(m_strTemp, "state")})
        m_objBoard = New BoardServer(BoardOptions.Parse(lstArgs.ToArray()))
        m_objBoard.Start()
        ' Set only after Start, because Port holds the port actually bound rather than the 0 that
        ' was requested.
        Environment.SetEnvironmentVariable("NORLANOR_COM1", "127.0.0.1:" & m_objBoard.Port)
    End Sub

    Private Function OpenTuner(ByVal eTuner As clsTunerBoard.Tuners) As clsTunerBoard
        Dim objTuner As New clsTunerBoard(eTuner)
        ' Asserting here makes a failed open stop the test at once, before any transfer is tried.
        Assert.True(objTuner.Open(), "Open failed")
        Return objTuner
    End Function

    <Theory>
    <InlineData("FMG", "A", Globals.Boards.FMG)>
    <InlineData("XMG", "A", Globals.Boards.XMG)>
    <InlineData("SIR", "A", Globals.Boards.SIR)>
    <InlineData("FAM", "A", Globals.Boards.FAM)>
    <InlineData("DAB", "A", Globals.Boards.DAB)>
    <InlineData("FMG_T2", "A", Globals.Boards.FMG_Retro)>
    <InlineData("XMG_T2", "B", Globals.Boards.XMG_Retro)>
    <InlineData("XMG", "B", Globals.Boards.XMG)>
    Public Sub Open_DetectsTheBoardKind(ByVal strKind As String, ByVal strTuner As String, ByVal eExpected As Globals.Boards)
        ' For tuner B, tuner A is fixed as FMG so only B's kind varies; firmware version 3.05 is
        ' expected back as "v3.05 HW02".
        If strTuner = "A" Then StartBoard("--a", strKind, "--version", "3.05") Else StartBoard("--a", "FMG", "--b", strKind, "--version", "3.05")
        Dim objTuner As clsTunerBoard = OpenTuner(If(strTuner = "A", clsTunerBoard.Tuners.A, clsTunerBoard.Tuners.B))
        Try
            Assert.True(objTuner.Opened)
            Assert.Equal(eExpected, objTuner.BoardType)
            Assert.Equal("v3.05 HW02", objTuner.Version)
        Finally
            objTuner.Close()
        End Try
        ' Checked outside the Finally block, so Close is confirmed to clear Opened.
        Assert.False(objTuner.Opened)
    End Sub

    <Fact>
    Public Sub Open_WithNoPortSetting_ReturnsFalse()
        Dim objTuner As New clsTunerBoard(clsTunerBoard.Tuners.A)
        Assert.False(objTuner.Open())
        Assert.False(objTuner.Opened)
        objTuner.Close()
        ' Sending on a tuner that never opened returns a negative value instead of throwing.
        Assert.True(objTuner.Send("*T'A'ON" & vbCr) < 0)
    End Sub

    <Fact>
    Public Sub Open_WithNoTunerB_ReturnsFalse()
        StartBoard("--a", "FMG", "--b", "none")
        Dim objTuner As New clsTunerBoard(clsTunerBoard.Tuners.B)
        ' The board started with "--b none" has no second tuner, so opening B fails.
        Assert.False(objTuner.Open())
        Assert.False(objTuner.Opened)
    End Sub

    ' Sends a low-speed configuration (with firmware pages and header), block 1 NAK'd once by the
    ' board, then reads it back (block 1 arriving once with a bad CRC).
    <Fact>
    Public Sub SendConfig_ThenReceiveConfig_LowSpeed_GivesTheSameBlocks()
        StartBoard("--a", "FMG", "--nak-block", "1")
        Const intUsed As Integer = 700  ' three 264-byte blocks
        ' The buffer must reach the end of the firmware pages, the firmware info block and the
        ' three used blocks, whichever lies furthest.
        Dim intSize As Integer = Math.Max(Math.Max(clsConfigData.c_intFirmwareStart + clsConfigData.c_intFirmwarePages * 264,
                                                   clsConfigData.c_intFirmwareInfoStart + 264), 3 * 264)
        Dim abytSent(intSize - 1) As Byte
        For i As Integer = 0 To intSize - 1
            ' Because 7 is odd, the pattern repeats only every 256 bytes; one block later (264
            ' bytes) values shift by 264*7 mod 256 = 56, so misplaced blocks are caught.
            abytSent(i) = CByte((i * 7 + 3) Mod 256)
        Next

        Dim objTuner As clsTunerBoard = OpenTuner(clsTunerBoard.Tuners.A)
        Assert.True(objTuner.SendConfig(abytSent, intUsed))
        objTuner.Close()

        Dim abytRead(intSize - 1) As Byte
        ' The tuner is reopened so the read goes over a fresh connection instead of reusing the
        ' send's.
        objTuner = OpenTuner(clsTunerBoard.Tuners.A)
        Assert.True(objTuner.ReceiveConfig(abytRead))
        objTuner.Reboot()
        objTuner.Close()
        ' Only the 3 × 264 bytes covering the 700 used bytes are compared.
        For i As Integer = 0 To 3 * 264 - 1
            Assert.Equal(abytSent(i), abytRead(i))
        Next
    End Sub

    <Fact>
    Public Sub SendConfig_ThenReceiveConfig_HighSpeed_GivesTheSameBlocks()
        Globals.g_strDirectory = m_strTemp
        ' The high-speed path reads the model from the global configuration data, so a T2SIR
        ' instance rooted in the scratch folder is installed here.
        Globals.g_objConfigData = New clsConfigData(Globals.Models.T2SIR, "")
        StartBoard("--a", "SIR", "--version", "1.00", "--nak-block", "0")
        ' 528 < 1000 ≤ 1056, so exactly two 528-byte blocks carry the data.
        Const intUsed As Integer = 1000  ' two 528-byte blocks
        Dim intSize As Integer = Math.Max(clsConfigData.c_intFirmwareStartX + clsConfigData.intFirmwarePagesX * 528, 2 * 528)
        Dim abytSent(intSize - 1) As Byte
        For i As Integer = 0 To intSize - 1
            abytSent(i) = CByte((i * 13 + 5) Mod 256)
        Next

        Dim objTuner As clsTunerBoard = OpenTuner(clsTunerBoard.Tuners.A)
        Assert.True(objTuner.SendConfig(abytSent, intUsed))
        objTuner.Close()

        Dim abytRead(intSize - 1) As Byte
        objTuner = OpenTuner(clsTunerBoard.Tuners.A)
        Assert.True(objTuner.ReceiveConfig(abytRead))
        objTuner.Close()
        For i As Integer = 0 To 2 * 528 - 1
            Assert.Equal(abytSent(i), abytRead(i))
        Next
    End Sub

    <Fact>
    Public Sub ReceiveConfig_FromATunerWithoutConfiguration_Fails()
        StartBoard("--a", "FMG")
        ' Four blocks of room; the fresh state folder holds no stored configuration, so the read
        ' must fail.
        Dim abytRead(264 * 4 - 1) As Byte
        Dim objTuner As clsTunerBoard = OpenTuner(clsTunerBoard.Tuners.A)
        Assert.False(objTuner.ReceiveConfig(abytRead))
        objTuner.Close()
    End Sub

    <Fact>
    Public Sub Crcs_GiveTheirCheckValues()
        ' "123456789" is the usual CRC check string; 0x31C3 and 0x29B1 are the check values of
        ' CRC-16/XMODEM and CRC-16/CCITT-FALSE.
        Dim abytCheck() As Byte = Encoding.ASCII.GetBytes("123456789")
        Assert.Equal(&H31C3, clsExternalComm.CalcCRC(abytCheck))
        Assert.Equal(&H29B1, clsExternalComm.newCalcCRC(abytCheck))
    End Sub

End Class
