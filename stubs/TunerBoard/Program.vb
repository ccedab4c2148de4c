Option Strict On
Option Explicit On

Imports System.Threading

''' <summary>
''' STAND-IN of the NorlaNor tuner board, a device this project does not have: a plain console
''' program that plays tuner A and tuner B on a loopback TCP port, the other end of the COM port
''' stand-in (stubs/SerialPortApi.vb, setting NORLANOR_COM1=127.0.0.1:port). For example:
'''   mono TunerBoard.exe --port 47001 --a FMG --b XMG --version 1.14 --state state \
'''        --xm ChannelList.xm --sirius ChannelList.sir --dab ChannelList.dab
''' It runs until it is stopped.
''' </summary>
Module Program
    Function Main(ByVal args As String()) As Integer
        Dim objOptions As BoardOptions
        Try
            objOptions = BoardOptions.Parse(args)
        Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is FormatException
            Console.Error.WriteLine(ex.Message)
            Console.Error.WriteLine(BoardOptions.Usage)
            Return 2
        End Try
        Dim objBoard As New BoardServer(objOptions)
        objBoard.Start()
        Console.WriteLine("Tuner board stand-in: tuner A " & objOptions.KindA.ToString() & ", tuner B " &
                          objOptions.KindB.ToString() & ", listening on 127.0.0.1:" & objBoard.Port)
        Thread.Sleep(Timeout.Infinite)
        Return 0
    End Function
End Module
