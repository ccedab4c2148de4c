Imports System.IO

''' <summary>
''' The jobs that talk to the tuners, each from the program's own
''' start with the stand-in tuner board on COM1.
''' </summary>
Public Class JobTunerTests

    ' Answers the tuner choice with the given button and every message box with OK.
    Private Shared Function Choose(ByVal strTuner As String) As Func(Of Form, DialogResult)
        ' Any string other than "A", "B" or "both" leaves all three choices unchecked.
        Return Function(f)
                   Dim dlgChoose = TryCast(f, fclsChooseTuner)
                   If dlgChoose IsNot Nothing Then
                       dlgChoose.rdoTunerA.Checked = (strTuner = "A")
                       dlgChoose.rdoTunerB.Checked = (strTuner = "B")
                       dlgChoose.rdoBoth.Checked = (strTuner = "both")
                   End If
                   ' OK is returned for every form, so message boxes that follow the choice close
                   ' too.
                   Return DialogResult.OK
               End Function
    End Function

    <Fact>
    Public Sub SendToBothTunersThenRetrieveTheSameConfiguration()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DFG)
                    ' Job.Board must follow Job.Start, because it places the board's state under
                    ' the job's folder.
                    Job.Board("--a", "FMG", "--b", "XMG")
                    frmMain.LoadFile("Sent")
                    frmMain.mnuViewConfig.PerformClick()
                    ' Model entry 2 is T2FXG, the two-tuner model, so both tuners are offered.
                    frmMain.cbxConfigModel.SelectedIndex = 2
                    frmMain.chkConfigAutoOn.Checked = True
                    frmMain.mnuViewUpdateSystem.PerformClick()
                    Using objDialogs As New Dialogs(Choose("both"))
                        frmMain.btnUpdateSystem.PerformClick()
                        ' Both tuners take a single choice dialog and one download message, in
                        ' that order.
                        Assert.Equal({"Select Tuner to Update", "Download Update to Tuner"}, objDialogs.Captions)
                    End Using
                    ' The board keeps what it received as files in its state folder; tuner B's
                    ' file proves the send reached the second tuner.
                    Assert.True(File.Exists(Path.Combine(g_strDirectory, "Board", "TunerB.cfg")))

                    ' A new configuration, then the tuners' one read back over it.
                    frmMain.mnuViewStart.PerformClick()
                    frmMain.LoadFile("Other")
                    ' The local file is deleted, so only the tuners hold the Sent configuration.
                    File.Delete(Path.Combine(g_strDirectory, "Config", "Sent.t2gc"))
                    frmMain.mnuViewStart.PerformClick()
                    Using objDialogs As New Dialogs(Choose("both"))
                        frmMain.btnStartRetrieve.PerformClick()
                        Assert.Equal({"Select Tuner to Load Configuration from"}, objDialogs.Captions)
                    End Using
                    ' The configuration read back carries its model, settings and name. It
                    ' recreates Sent.t2gc and opens on the Config page.
                    Assert.Equal(Models.T2FXG, g_objConfigData.Model)
                    Assert.True(g_objConfigData.ConfigFM.boolAutoOn)
                    Assert.Equal("NorlaNor Tuner Configurator -- Sent", frmMain.Text)
                    Assert.True(File.Exists(Path.Combine(g_strDirectory, "Config", "Sent.t2gc")))
                    Assert.Same(frmMain.tabConfig, frmMain.tclMain.SelectedTab)
                End Sub)
    End Sub

    ' Single-tuner models: the send and the read each take the branch of their board kind.
    <Theory>
    <InlineData(Models.T2DFG, 0, "FMG")>
    <InlineData(Models.T2DXG, 1, "XMG")>
    <InlineData(Models.T2SIR, 3, "SIR")>
    <InlineData(Models.T2FAM, 4, "FAM")>
    <InlineData(Models.T2DAB, 5, "DAB")>
    Public Sub SendToTunerAThenRetrieveIt(ByVal eModel As Models, ByVal intModelIndex As Integer, ByVal strKind As String)
        Job.Run(Sub()
                    Dim frmMain = Job.Start(eModel)
                    Job.Board("--a", strKind)
                    frmMain.LoadFile("Sent")
                    ' The index selects the same model in the box as eModel, so the send carries
                    ' the board's own kind.
                    frmMain.cbxConfigModel.SelectedIndex = intModelIndex
                    frmMain.chkConfigAutoOn.Checked = True
                    frmMain.mnuViewUpdateSystem.PerformClick()
                    Using objDialogs As New Dialogs(Choose("A"))
                        frmMain.btnUpdateSystem.PerformClick()
                        ' Only the last caption is checked, because the dialogs before it can
                        ' differ by model.
                        Assert.Equal("Download Update to Tuner", objDialogs.Captions.Last())
                    End Using

                    frmMain.mnuViewStart.PerformClick()
                    frmMain.LoadFile("Other")
                    frmMain.mnuViewStart.PerformClick()
                    Using objDialogs As New Dialogs(Choose("A"))
                        frmMain.btnStartRetrieve.PerformClick()
                    End Using
                    ' Retrieving restores the model, the description, and the AutoOn box from the
                    ' tuner.
                    Assert.Equal(eModel, g_objConfigData.Model)
                    Assert.Equal("Sent", g_objConfigData.Description)
                    Assert.True(frmMain.chkConfigAutoOn.Checked)
                End Sub)
    End Sub

    <Theory>
    <InlineData("FMG_T2", "Tuner Version Error")>
    <InlineData("none", "Error communicating with Tuner")>
    Public Sub RetrieveRefusesAT2ModeBoardAndReportsNoTuner(ByVal strKind As String, ByVal strCaption As String)
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DFG)
                    ' Without a board, NORLANOR_COM1 stays unset, because each Job.Run clears it
                    ' when it ends.
                    If strKind <> "none" Then Job.Board("--a", strKind)
                    frmMain.LoadFile("Kept")
                    frmMain.mnuViewStart.PerformClick()
                    Using objDialogs As New Dialogs(Choose("A"))
                        frmMain.btnStartRetrieve.PerformClick()
                        Assert.Equal(strCaption, objDialogs.Captions.Last())
                    End Using
                    ' Either failure leaves the loaded configuration unchanged.
                    Assert.Equal("Kept", g_objConfigData.Description)
                End Sub)
    End Sub

    <Fact>
    Public Sub UpdateSystemRefusesABoardOfAnotherModel()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DFG)
                    ' A Sirius board against an FM configuration is refused before anything is
                    ' written.
                    Job.Board("--a", "SIR")
                    frmMain.LoadFile("Fm")
                    frmMain.mnuViewUpdateSystem.PerformClick()
                    Using objDialogs As New Dialogs(Choose("A"))
                        frmMain.btnUpdateSystem.PerformClick()
                        Assert.Equal("Error communicating with Tuner", objDialogs.Captions.Last())
                    End Using
                    ' No tuner A file proves that nothing was sent.
                    Assert.False(File.Exists(Path.Combine(g_strDirectory, "Board", "TunerA.cfg")))
                End Sub)
    End Sub

    ' A Sirius list (five stations) and a DAB list (four), each with its end line.
    <Theory>
    <InlineData(Models.T2SIR, 3, "SIR", "sir", 6)>
    <InlineData(Models.T2DAB, 5, "DAB", "dab", 5)>
    Public Sub RetrieveSiriusAndDabChannelLists(ByVal eModel As Models, ByVal intModelIndex As Integer, ByVal strKind As String, ByVal strExtension As String, ByVal intLines As Integer)
        Job.Run(Sub()
                    Dim frmMain = Job.Start(eModel)
                    Job.Board("--a", strKind)
                    frmMain.LoadFile("Stations")
                    frmMain.cbxConfigModel.SelectedIndex = intModelIndex
                    frmMain.mnuViewPresetsFM.PerformClick()
                    Using objDialogs As New Dialogs()
                        ' Retrieve from the preset page reads the list from the board and writes
                        ' it into Config/.
                        frmMain.btnPresetInfoRetrieve.PerformClick()
                    End Using
                    Assert.Equal(intLines, File.ReadAllLines(Path.Combine(g_strDirectory, "Config", "ChannelList." & strExtension)).Length)
                    Dim cbxStations As ComboBox = If(strKind = "SIR", frmMain.cbxPresetInfoStationSirius, frmMain.cbxPresetInfoStationDAB)
                    ' The station box holds as many entries as the written file has lines.
                    Assert.Equal(intLines, cbxStations.Items.Count)
                End Sub)
    End Sub

    <Fact>
    Public Sub RetrieveTheXMChannelList()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DXG)
                    Job.Board("--a", "FMG", "--b", "XMG")
                    frmMain.LoadFile("Xm")
                    ' Entry 2 is T2FXG, whose tuner B is the XM board.
                    frmMain.cbxConfigModel.SelectedIndex = 2
                    frmMain.mnuViewPresetsXM.PerformClick()
                    Using objDialogs As New Dialogs()
                        frmMain.btnXMPresetRetrieve.PerformClick()
                    End Using
                    ' Five channels plus one more line.
                    Assert.Equal(6, File.ReadAllLines(Path.Combine(g_strDirectory, "Config", "ChannelList.xm")).Length)
                    ' The fourth entry of the name box must mention The Pulse, so the retrieved
                    ' list is loaded into the box.
                    Assert.Contains("The Pulse", frmMain.cboXMPresetInfoName.Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray()(3))
                End Sub)
    End Sub

    <Fact>
    Public Sub AboutListsTheTunersAndFirmware()
        Job.Run(Sub()
                    Dim frmMain = Job.Start(Models.T2DFG)
                    Job.Board("--a", "FMG", "--b", "XMG", "--version", "3.05")
                    Dim strHardware As String = "", strFirmware As String = ""
                    Using objDialogs As New Dialogs(Function(f)
                                                        strHardware = DirectCast(f, fclsSplash).lblHardware.Text
                                                        strFirmware = DirectCast(f, fclsSplash).lblTransparentFirmware.Text
                                                        ' None leaves the About window open, and Poll checks
                                                        ' it again on the next tick. It closes only once
                                                        ' tuner B's line has appeared, after both tuners
                                                        ' have been read.
                                                        Return If(strHardware.Contains("Tuner-B"), DialogResult.OK, DialogResult.None)
                                                    End Function)
                        frmMain.mnuHelpAbout.PerformClick()
                    End Using
                    ' The version passed with --version appears in each tuner's line.
                    Assert.Contains("Tuner-A T2G-FM v3.05 HW02", strHardware)
                    Assert.Contains("Tuner-B T2G-XM v3.05 HW02", strHardware)
                    Assert.Contains("NV-T2DAB:  v1.14", strFirmware)
                End Sub)
    End Sub

    <Fact>
    Public Sub TestWindowLogsRepliesAndUpdatesTheTuner()
        Job.Run(Sub()
                    ' The /inhouse argument shows the Test menu item.
                    Dim frmMain = Job.Start(Models.T2DFG, args:={"/inhouse"})
                    Assert.True(frmMain.mnuViewTest.Visible)
                    Job.Board("--a", "FMG", "--b", "XMG")
                    frmMain.mnuViewTest.PerformClick()
                    ' The test window is modeless: PerformClick has returned and it is found among
                    ' the open forms.
                    Dim frmTest = Application.OpenForms.OfType(Of fclsTest)().Single()
                    frmTest.chkTunerAOnly.Checked = True
                    ' With Tuner A Only checked, the status request goes to tuner A alone.
                    frmTest.btnGetTestStatus.PerformClick()
                    Assert.Contains("PASSED", frmTest.rtbLog.Text)
                    ' With no configuration of the user's loaded, the update loads Cincinnati, OH
                    ' and sends it to tuner A.
                    frmTest.btnUpdateTuner.PerformClick()
                    Assert.Equal("NorlaNor Tuner Configurator -- Cincinnati, OH", frmMain.Text)
                    Assert.True(File.Exists(Path.Combine(g_strDirectory, "Board", "TunerA.cfg")))
                    ' With a configuration of the user's loaded, that one is loaded again afterwards.
                    frmMain.LoadFile("Mine")
                    ' Here Mine was loaded before the update, and it is loaded again once the
                    ' update ends.
                    frmTest.btnUpdateTuner.PerformClick()
                    Assert.Equal("NorlaNor Tuner Configurator -- Mine", frmMain.Text)
                End Sub)
    End Sub

End Class
