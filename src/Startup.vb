Option Strict On
Option Explicit On

Imports Microsoft.Win32
Imports System.IO

''' <summary>
''' The program's start: sets the globals the forms rely on, shows the splash while starting and
''' runs the main form. "/inhouse" on the command line turns on in-house mode (View > Test).
''' </summary>
Public Module Startup

    Public Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Start(args)
        Application.Run(g_objMain)
    End Sub

    ''' <summary>
    ''' Everything before the message loop: the globals, the first configuration with the model
    ''' last chosen, the splash (hardware check off) and the main form, shown.
    ''' </summary>
    Public Sub Start(ByVal args As String())
        g_strDirectory = Path.GetDirectoryName(Application.ExecutablePath)
        g_keyUser = Registry.CurrentUser.CreateSubKey("Software\NorlaNor\Tuner Configurator")
        g_boolAdvancedView = CBool(g_keyUser.GetValue("AdvancedView", False))
        g_boolAtNorlaNor = Array.IndexOf(args, "/inhouse") >= 0
        g_objConfigData = New clsConfigData(CType(CInt(g_keyUser.GetValue("DefaultModel", Models.T2DFG)), Models), "")

        Dim frmSplash As New fclsSplash()
        frmSplash.Show()
        Application.DoEvents()

        g_objMain = New fclsMain()
        g_objMain.Show()
        frmSplash.Close()
    End Sub

End Module
