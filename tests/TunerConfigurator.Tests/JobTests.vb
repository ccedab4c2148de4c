Imports System.IO

''' <summary>
''' One test a job of the program (J1-J19), each from the program's own start, through its forms
''' and their handlers.
''' </summary>
Public Class JobTests

    <Fact>
    Public Sub J01_StartShowsTheMainWindowWithTheStoredModel()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DXG, False)
                    Assert.Same(frmMain.tabStart, frmMain.tclMain.SelectedTab)
                    Assert.Equal(Models.T2DXG, g_objConfigData.Model)
                    Assert.Equal("NV-T2DXG", frmMain.cbxConfigModel.Text)
                    Assert.False(frmMain.mnuViewAdvanced.Checked)
                End Sub)
    End Sub

    <Fact>
    Public Sub J14_AdvancedViewChangesTheTabsPerModelAndIsRemembered()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DFG, True)
                    Assert.Equal("Start,Config,AM/FM/WX Presets,FM Freqs,AM Freqs,Categories,Update System", Job.Tabs(frmMain))
                    frmMain.mnuViewAdvanced.PerformClick()
                    Assert.Equal("Start,Config,AM/FM/WX Presets,Update System", Job.Tabs(frmMain))
                    Assert.Equal("False", g_keyUser.GetValue("AdvancedView").ToString())

                    frmMain.btnNext.PerformClick()
                    Assert.Same(frmMain.tabConfig, frmMain.tclMain.SelectedTab)
                    frmMain.cbxConfigModel.SelectedIndex = 1
                    Assert.Equal("Start,Config,XM Presets,Update System", Job.Tabs(frmMain))
                    frmMain.cbxConfigModel.SelectedIndex = 3
                    Assert.Equal("Start,Config,Presets,Update System", Job.Tabs(frmMain))
                    frmMain.mnuViewUpdateSystem.PerformClick()
                    Assert.Same(frmMain.tabUpdateSystem, frmMain.tclMain.SelectedTab)
                    frmMain.btnBack.PerformClick()
                    Assert.Same(frmMain.tabPresetsFM, frmMain.tclMain.SelectedTab)
                End Sub)
        Job.Run(Sub()
                    Startup.Start(New String() {})
                    Assert.False(g_boolAdvancedView)
                    Assert.Equal(Models.T2SIR, g_objConfigData.Model)
                End Sub)
    End Sub

    <Fact>
    Public Sub J16_UpdateInformationOpens()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DFG)
                    Using objDialogs As New Dialogs()
                        frmMain.mnuHelpUpdateInformation.PerformClick()
                        Assert.Equal({"Update Information"}, objDialogs.Captions)
                    End Using
                End Sub)
    End Sub

    <Fact>
    Public Sub J19_ExitEndsTheProgram()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DFG)
                    frmMain.mnuFileExit.PerformClick()
                    Assert.True(frmMain.IsDisposed)
                End Sub)
    End Sub

End Class
