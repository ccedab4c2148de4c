Option Strict On
Option Explicit On

Imports Microsoft.Win32
Imports System.IO

''' <summary>
''' The program's start: sets the globals the forms rely on, shows the splash while starting and
''' runs the main form. "/norlanor" on the command line turns on in-house mode (View > Test).
''' </summary>
Public Module Startup

    Public Sub Main(ByVal args As String())
        Application.EnableVisualStyles()

        g_strDirectory = Path.GetDirectoryName(Application.ExecutablePath)
        g_keyUser = Registry.CurrentUser.CreateSubKey("Software\NorlaNor\Tuner Configurator")
        g_boolAdvancedView = CBool(g_keyUser.GetValue("AdvancedView", False))
        g_boolAtNorlaNor = Array.Exists(args, Function(a) a.ToLowerInvariant() = "/norlanor")
        g_objConfigData = New clsConfigData(CType(CInt(g_keyUser.GetValue("DefaultModel", CInt(Models.T2DFG))), Models), "")

        Dim frmSplash As New fclsSplash()
        frmSplash.Show()
        Application.DoEvents()

        g_objMain = New fclsMain()
        g_objMain.Show()
        frmSplash.Close()
        Application.Run(g_objMain)
    End Sub

End Module
