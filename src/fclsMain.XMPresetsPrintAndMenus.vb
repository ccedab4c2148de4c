' Edits the XM presets, prints the configuration and FM presets, and handles the File, View, Help
' and Test menus of the main form. Each XM handler that works on one preset decodes the selected
' list row's Tag into a bank and preset. It then changes g_objConfigData through that pair,
' redraws the page with XMPresetInfoUpdate, XMPresetItemUpdate or XMPresetFill, and flags unsaved
' changes with SetModified. Printing starts in mnuFilePrint_Click, which resets m_intPrintPage and
' m_intPrintBank before starting a PrintDocument; pd_PrintPage then reads and advances those two
' fields on each page. The retrieve button reads the XM channel list from a tuner board, writes it
' to a file and reloads the channel choices from that file.
Imports System.IO

Partial Public Class fclsMain
    Inherits System.Windows.Forms.Form

#Region " Event Handlers "

#Region " XM Presets Page "

    ''' <summary>
    ''' Renames the bank that holds the selected preset, using a prompt that is prefilled with the
    ''' bank's current name. When no row is selected, nothing happens.
    ''' </summary>
    Private Sub btnXMPresetBankRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXMPresetBankRename.Click
        Dim intBank As Integer
        Dim intPreset As Integer

        ' Together with the count check, this guard stops the handler when no row is selected;
        ' only the first selected row is used.
        If Not IsNothing(lvwXMPresets.SelectedItems) Then
            If lvwXMPresets.SelectedItems.Count = 0 Then
                Return
            End If

            ' Integer division binds tighter than Mod, so this is (Tag \ 256) Mod
            ' cg_intPresetsPerBank, and the next line divides the same quotient again. For
            ' example, with 10 presets per bank, a Tag of 5888 gives 5888 \ 256 = 23, so preset 3
            ' in bank 2.
            intPreset = CInt(lvwXMPresets.SelectedItems.Item(0).Tag) \ 256 Mod cg_intPresetsPerBank
            intBank = CInt(lvwXMPresets.SelectedItems.Item(0).Tag) \ 256 \ cg_intPresetsPerBank

            Dim frm As New fclsPromptString
            frm.Text = "Rename Preset Bank"
            frm.lblLabel.Text = "New Bank Name:"
            frm.txtText.Text = g_objConfigData.strPresetBankXM(intBank)
            If frm.ShowDialog(Me) = DialogResult.OK Then
                ' An empty entry keeps the old bank name.
                If Not (frm.txtText.Text = "") Then
                    g_objConfigData.strPresetBankXM(intBank) = frm.txtText.Text
                    SetModified()
                End If
            End If

            ' Runs whether the dialog was accepted or cancelled, and redraws the list with the
            ' bank and preset that were selected.
            XMPresetFill(intBank, intPreset)
        End If
    End Sub

    ''' <summary>
    ''' Blanks the bank name of the selected preset's bank and clears every preset in it, after a
    ''' Yes/No confirmation.
    ''' </summary>
    Private Sub btnXMPresetBankErase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXMPresetBankErase.Click
        Dim intBank As Integer
        Dim intPreset As Integer

        If Not IsNothing(lvwXMPresets.SelectedItems) Then
            If lvwXMPresets.SelectedItems.Count = 0 Then
                Return
            End If

            intBank = CInt(lvwXMPresets.SelectedItems.Item(0).Tag) \ 256 \ cg_intPresetsPerBank
            ' Bank 0 cannot be erased; the handler returns before the confirmation is shown.
            If intBank = 0 Then
                Return
            End If

            If MessageBox.Show("Are you sure you want to erase this Preset Bank?", "Erase Preset Bank", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                g_objConfigData.strPresetBankXM(intBank) = ""
                ' Each preset slot gets a fresh clsPresetXM, which clears all of its fields at
                ' once.
                For intPreset = 0 To cg_intPresetsPerBank - 1
                    g_objConfigData.PresetXM(intBank, intPreset) = New clsConfigData.clsPresetXM
                Next intPreset
                SetModified()
                ' After erasing, the view goes to bank 0, preset 0 instead of the erased bank.
                XMPresetFill(0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Assigns an XM channel to the selected preset from the name combo box. Entry 0 of the combo
    ''' means no channel, so combo index n maps to g_listXMChannels(n - 1); for example, index 3
    ''' picks list element 2.
    ''' </summary>
    Private Sub cboXMPresetInfoName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboXMPresetInfoName.SelectedIndexChanged
        Dim intBank As Integer
        Dim intPreset As Integer

        ' A channel shown by the info update is no choice of the user's.
        If m_intInUpdate > 0 Then Exit Sub

        If Not IsNothing(lvwXMPresets.SelectedItems) Then
            If lvwXMPresets.SelectedItems.Count = 0 Then
                Return
            End If

            intPreset = CInt(lvwXMPresets.SelectedItems.Item(0).Tag) \ 256 Mod cg_intPresetsPerBank
            intBank = CInt(lvwXMPresets.SelectedItems.Item(0).Tag) \ 256 \ cg_intPresetsPerBank
            ' Picking a channel copies only its name and SID, so the preset keeps its current mono
            ' and volume settings.
            If cboXMPresetInfoName.SelectedIndex <> 0 Then
                With g_objConfigData.PresetXM(intBank, intPreset)
                    Dim objXMChannel As clsXMChannel
                    objXMChannel = g_listXMChannels(cboXMPresetInfoName.SelectedIndex - 1)
                    .strName = objXMChannel.strName
                    .bytSID = objXMChannel.bytSid
                    ' m_boolXMPresetDefined records whether the selected preset now holds a
                    ' channel, and it is set before the info and item updates below run.
                    m_boolXMPresetDefined = True
                End With
            Else
                ' Choosing entry 0 empties the preset and also resets mono and volume, which
                ' picking a real channel does not do.
                With g_objConfigData.PresetXM(intBank, intPreset)
                    .strName = ""
                    .bytSID = 0
                    .boolMono = False
                    .intVolume = 0
                    m_boolXMPresetDefined = False
                End With
            End If
            ' Passes True here, while the mono, level and erase handlers pass False.
            XMPresetInfoUpdate(True)
            XMPresetItemUpdate(intBank, intPreset)
            SetModified()
        End If
    End Sub

    ''' <summary>
    ''' Stores the checkbox state as the selected preset's boolMono, then redraws the info panel and
    ''' the list row.
    ''' </summary>
    Private Sub chkXMPresetInfoMono_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkXMPresetInfoMono.CheckedChanged
        Dim intBank As Integer
        Dim intPreset As Integer

        If Not IsNothing(lvwXMPresets.SelectedItems) Then
            If lvwXMPresets.SelectedItems.Count = 0 Then
                Return
            End If

            intPreset = CInt(lvwXMPresets.SelectedItems.Item(0).Tag) \ 256 Mod cg_intPresetsPerBank
            intBank = CInt(lvwXMPresets.SelectedItems.Item(0).Tag) \ 256 \ cg_intPresetsPerBank
            g_objConfigData.PresetXM(intBank, intPreset).boolMono = chkXMPresetInfoMono.Checked
            XMPresetInfoUpdate(False)
            XMPresetItemUpdate(intBank, intPreset)
            SetModified()
        End If
    End Sub

    ''' <summary>
    ''' Saves the slider value as the selected preset's volume and shows it in the text box beside
    ''' the slider.
    ''' </summary>
    Private Sub tbcXMPresetInfoLevel_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbcXMPresetInfoLevel.Scroll
        Dim intBank As Integer
        Dim intPreset As Integer

        If Not IsNothing(lvwXMPresets.SelectedItems) Then
            If lvwXMPresets.SelectedItems.Count = 0 Then
                Return
            End If

            intPreset = CInt(lvwXMPresets.SelectedItems.Item(0).Tag) \ 256 Mod cg_intPresetsPerBank
            intBank = CInt(lvwXMPresets.SelectedItems.Item(0).Tag) \ 256 \ cg_intPresetsPerBank
            g_objConfigData.PresetXM(intBank, intPreset).intVolume = tbcXMPresetInfoLevel.Value
            ' The three-section format covers positive, negative and zero values, so 3 shows as
            ' "+3 dB", -12 as "-12 dB" and 0 as "0 dB".
            txtXMPresetInfoLevel.Text = tbcXMPresetInfoLevel.Value.ToString("+#0 dB;-#0 dB;0 dB")
            XMPresetInfoUpdate(False)
            XMPresetItemUpdate(intBank, intPreset)
            SetModified()
        End If
    End Sub

    ''' <summary>
    ''' Empties the selected preset by replacing it with a new clsPresetXM, then redraws that
    ''' preset's info and list row.
    ''' </summary>
    Private Sub btnXMPresetInfoErase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXMPresetInfoErase.Click
        Dim intBank As Integer
        Dim intPreset As Integer

        If Not IsNothing(lvwXMPresets.SelectedItems) Then
            If lvwXMPresets.SelectedItems.Count = 0 Then
                Return
            End If

            intPreset = CInt(lvwXMPresets.SelectedItems.Item(0).Tag) \ 256 Mod cg_intPresetsPerBank
            intBank = CInt(lvwXMPresets.SelectedItems.Item(0).Tag) \ 256 \ cg_intPresetsPerBank
            g_objConfigData.PresetXM(intBank, intPreset) = New clsConfigData.clsPresetXM
            m_boolXMPresetDefined = False
            XMPresetInfoUpdate(False)
            XMPresetItemUpdate(intBank, intPreset)
            SetModified()
        End If
    End Sub

    ''' <summary>
    ''' Restores all XM presets through ResetPresetsXM without asking, then shows bank 0, preset 0.
    ''' </summary>
    Private Sub btnXMPresetReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXMPresetReset.Click
        g_objConfigData.ResetPresetsXM()
        m_boolXMPresetDefined = False
        SetModified()
        XMPresetFill(0, 0)
    End Sub

    ''' <summary>
    ''' Reads the XM channel list from a tuner board, saves it one channel per line to the
    ''' channel-list file, and reloads the channel choices from that file. Boards that this program
    ''' does not configure are rejected with a message.
    ''' </summary>
    Private Sub btnXMPresetRetrieve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXMPresetRetrieve.Click
        Dim strMesg As String
        Dim fs As FileStream
        Dim sw As StreamWriter

        ' Choosing Cancel leaves before any tuner is chosen or opened.
        If MessageBox.Show("Make sure XM tuner is turned ON!" + vbCr + "It can take up to 5 minutes after turning on the tuner before all XM labels have been loaded from the satellite.  If the channel list has blanks, wait a few minutes and retrieve the list again.", "Retrieve XM Channel List", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Cancel Then
            Return
        End If

        ' Tuner B is used by default. Only when IsDxgModel is true does the user choose; A is
        ' preselected there, the Both option is hidden, and any choice other than A keeps B.
        Dim eTuner As clsTunerBoard.Tuners = clsTunerBoard.Tuners.B

        Dim frmUpdateTuner As New fclsUpdateTuner()

        If Me.IsDxgModel Then

            Dim dlgChooseTuner As New fclsChooseTuner()

            dlgChooseTuner.rdoTunerA.Checked = True
            dlgChooseTuner.rdoBoth.Visible = False
            dlgChooseTuner.Text = "Select Tuner to Load XM Channel List from"

            If dlgChooseTuner.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            If dlgChooseTuner.rdoTunerA.Checked Then
                eTuner = clsTunerBoard.Tuners.A
            End If
        End If

        Dim tbdTuner As New clsTunerBoard(eTuner)
        ' The progress form is shown before the board is opened, and each early exit below closes
        ' both the form and the board.
        frmUpdateTuner.Show()

        Dim strChannels() As String = Nothing
        Dim boolSuccess As Boolean = tbdTuner.Open()

        ' Board types are only tested when Open succeeded. FM, XM and the two Retro types get a
        ' message pointing to other configurator software, and FMG is reported as not being an XM
        ' tuner.
        If boolSuccess And (tbdTuner.BoardType = Globals.Boards.FM Or tbdTuner.BoardType = Globals.Boards.XM) Then
            frmUpdateTuner.Close()
            tbdTuner.Close()
            MessageBox.Show("A NV-T2xx tuner has been detected." + vbCrLf + vbCrLf + "Please exit the Tuner Configurator and run the T2 Configurator.", "Tuner Version Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        ElseIf boolSuccess And (tbdTuner.BoardType = Globals.Boards.FMG_Retro Or tbdTuner.BoardType = Globals.Boards.XMG_Retro) Then
            frmUpdateTuner.Close()
            tbdTuner.Close()
            MessageBox.Show("A NV-T2xxG tuner which is configured to run in NV-T2xx compatibility mode has been detected." + vbCrLf + vbCrLf +
                "If the tuner is to be used with a NV-I8D Concerto, please run the T2 Configurator software instead of the T2G Configurator software." + vbCrLf + vbCrLf +
                "If you wish to convert the tuner to T2G operations for use with a NV-I8G Grand Concerto or for stand-alone operation, please exit the T2G Configurator and run the T2G Conversion software found on the T2G Installation CD.",
                "Tuner Version Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        ElseIf boolSuccess And (tbdTuner.BoardType = Globals.Boards.FMG) Then
            frmUpdateTuner.Close()
            MessageBox.Show("Selected tuner is not a XM tuner.", "Error communicating with Tuner", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            tbdTuner.Close()
            Exit Sub
        End If

        ' The board reports its progress through the progress form's status list and progress bar
        ' while it retrieves the list.
        tbdTuner.SetStatusControl(frmUpdateTuner.lvwStatus)
        tbdTuner.SetProgressBar(frmUpdateTuner.progStatus)

        ' The array is handed to RetrieveXMChannelList with one element; after a successful call,
        ' its contents are what gets written to the file.
        ReDim strChannels(0)

        If tbdTuner.RetrieveXMChannelList(strChannels) Then

            ' The path starts as cg_strXMChannelList and is completed by QualifyFileName.
            ' FileMode.Create overwrites any earlier list, and strMesg is then reused as the loop
            ' variable.
            strMesg = Globals.cg_strXMChannelList
            QualifyFileName(strMesg, FileTypes.XMChannelList)
            fs = New FileStream(strMesg, FileMode.Create, FileAccess.Write)
            sw = New StreamWriter(fs)
            For Each strMesg In strChannels
                sw.WriteLine(strMesg)
            Next strMesg
            sw.Close()
            fs.Close()

            ' The channel list and the preset name combo are reloaded only after a successful
            ' retrieval, so a failed call leaves the earlier file and choices in place.
            FillXMChannelList()
            XMPresetInfoNameFill()
        End If
        frmUpdateTuner.Close()
        tbdTuner.Close()
    End Sub
#End Region

#Region " Printing "

    ''' <summary>
    ''' Draws one page each time the PrintDocument raises PrintPage. m_intPrintPage chooses the
    ''' content: page 1 holds the configuration settings, and pages 2 to 11 hold the FM preset
    ''' banks. The header and every line are rebuilt on each call, and setting ev.HasMorePages to
    ''' True makes the document call the handler again.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        'PrintPage handler (added in mnuFilePrint_Click)
        ' - ev.MarginBounds holds the printable area.
        ' - ev.Graphics is used to render the content.
        ' - After each element is rendered, increase the top of the printable
        ' - area so the next element is rendered lower.
        ' - The font can be scaled down a little by using a smaller font size

        Dim fontMain As Font
        Dim fontHeading As Font
        Dim fontHeadingUnderline As Font
        Dim fontHeader As Font

        ' All four fonts derive from one 12-point monospace font, so every character has the same
        ' width and the padded preset columns line up. The fonts are disposed at the end of each
        ' page.
        fontMain = New Font(FontFamily.GenericMonospace, 12)
        fontHeading = New Font(fontMain, FontStyle.Bold)
        fontHeadingUnderline = New Font(fontMain, FontStyle.Underline)
        fontHeader = New Font(fontMain, FontStyle.Bold Or FontStyle.Underline)

        Dim topMargin As Single = ev.MarginBounds.Top 'Top of the printable area
        Dim strMessage As String
        Dim mysize As SizeF
        Dim myleft As Single
        Dim intPreset As Integer

        strMessage = Me.Text
        ' Print Heading
        mysize = ev.Graphics.MeasureString(strMessage, fontHeading)
        ' Headings are centred across the full page width (PageBounds), not within the margins.
        ev.Graphics.DrawString(strMessage, fontHeading, Brushes.Black, _
            (ev.PageBounds.Width - mysize.Width) / 2, topMargin, New StringFormat)
        ' Line spacing always uses the height of the bold-underlined font, even for lines drawn in
        ' fontMain; factors such as 1.25 and 2 add extra gap.
        topMargin += fontHeader.GetHeight(ev.Graphics) * 1.25

        Select Case m_intPrintPage

            Case 1
                strMessage = "Config Settings"
                mysize = ev.Graphics.MeasureString(strMessage, fontHeading)
                ev.Graphics.DrawString(strMessage, fontHeading, Brushes.Black, _
                    (ev.PageBounds.Width - mysize.Width) / 2, topMargin, New StringFormat)
                topMargin += fontHeader.GetHeight(ev.Graphics) * 2

                ' Determine offset for printing the values (left side of page)
                mysize = ev.Graphics.MeasureString("XXXXXXXXXXXXXXXX: XXXXXXXXXXXXXXXX", fontMain)
                ' The 34-character template sets the left edge so the block is centred. Every
                ' label is padded to 16 characters and followed by ": ", so all values start in
                ' the same column.
                myleft = (ev.PageBounds.Width - mysize.Width) / 2

                ' Print Description on its own line
                strMessage = "NorlaNor Net Operating Mode"
                ' Most values are read from the form's controls, so the printout matches what is
                ' on screen, while the Yes/No flags come from g_objConfigData.ConfigFM.
                ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                   myleft, topMargin, New StringFormat)
                topMargin += fontHeader.GetHeight(ev.Graphics)

                ' Print value on next line
                strMessage = "         Tuner-A: " + _
                       Me.cbxConfigNorlaNorNetTunerA.SelectedItem.ToString()
                ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                   myleft, topMargin, New StringFormat)
                ' Next line
                topMargin += fontHeader.GetHeight(ev.Graphics)

                ' SelectedItem.ToString() here and in the other combo-box lines needs each of
                ' those combo boxes to have a selected item.
                strMessage = "         Tuner-B: " + _
                       Me.cbxConfigNorlaNorNetTunerB.SelectedItem.ToString()
                ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                   myleft, topMargin, New StringFormat)
                ' Next line
                topMargin += fontHeader.GetHeight(ev.Graphics) * 2

                strMessage = "         Auto-On: "
                If g_objConfigData.ConfigFM.boolAutoOn = True Then
                    strMessage &= "Yes"
                Else
                    strMessage &= "No"
                End If
                ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                   myleft, topMargin, New StringFormat)
                ' Next line
                topMargin += fontHeader.GetHeight(ev.Graphics) * 2

                strMessage = "      Brightness: " + _
                      Me.cbxConfigBrightness.SelectedItem.ToString()
                ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                   myleft, topMargin, New StringFormat)
                ' Next line
                topMargin += fontHeader.GetHeight(ev.Graphics) * 2

                strMessage = "Regional Setup"
                ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                   myleft, topMargin, New StringFormat)
                ' Next line
                topMargin += fontHeader.GetHeight(ev.Graphics)

                strMessage = "          Region: " + _
                      Me.cbxConfigRegion.Text
                ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                   myleft, topMargin, New StringFormat)
                ' Next line
                topMargin += fontHeader.GetHeight(ev.Graphics)

                ' Everything from pre-emphasis to antenna check is printed only in advanced view.
                If g_boolAdvancedView Then
                    strMessage = "    Pre-Emphasis: " + _
                          Me.cbxConfigPreEmphasis.Text
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    strMessage = "          FM Min: " + _
                          Me.nudConfigFMMin.Value.ToString & " MHz"
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    strMessage = "          FM Max: " + _
                          Me.nudConfigFMMax.Value.ToString & " MHz"
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    strMessage = "         FM Step: " + _
                          Me.nudConfigFMStep.Value.ToString & " MHz"
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    strMessage = "          AM Min: " + _
                          Me.nudConfigAMMin.Value.ToString & " kHz"
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    strMessage = "          AM Max: " + _
                          Me.nudConfigAMMax.Value.ToString & " kHz"
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    strMessage = "         AM Step: " + _
                          Me.nudConfigAMStep.Value.ToString & " kHz"
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics) * 2

                    strMessage = "Aux Input"
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    strMessage = "         Enabled: "
                    If g_objConfigData.ConfigFM.boolAuxEnabled = True Then
                        strMessage &= "Yes"
                    Else
                        strMessage &= "No"
                    End If
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    ' Gain
                    If g_objConfigData.ConfigFM.boolAuxEnabled Then
                        ' The gain line appears only when aux input is enabled.
                        strMessage = "            Gain: " + _
                              Me.txtConfigAuxGain.Text
                        ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                           myleft, topMargin, New StringFormat)
                        ' Next line
                        topMargin += fontHeader.GetHeight(ev.Graphics)
                    End If
                    ' Adds a blank line after the aux block, whether or not the gain line was
                    ' printed.
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    ' Modulator/Audio Settings
                    strMessage = "Audio Settings"
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    strMessage = "    Output Level: " + Me.txtConfigAudioLevel.Text
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    strMessage = "         Balance: " + Me.txtConfigAudioBalance.Text
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    strMessage = "         Bass Eq: " + Me.txtConfigAudioBassEQ.Text
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    strMessage = "       Treble Eq: " + Me.txtConfigAudioTrebleEQ.Text
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    topMargin += fontHeader.GetHeight(ev.Graphics) * 2

                    ' Tuning Parameters
                    strMessage = "Tuning Parameters"
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    strMessage = "     Fine Tuning: "
                    If g_objConfigData.ConfigFM.boolFineTuningEnabled Then
                        strMessage &= "Yes"
                    Else
                        strMessage &= "No"
                    End If
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    strMessage = "   FM Seek Level: " + _
                          Me.cbxConfigTuningLevelFM.SelectedItem.ToString()
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    strMessage = "   AM Seek Level: " + _
                          Me.cbxConfigTuningLevelAM.SelectedItem.ToString()
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics)

                    strMessage = "   WX Seek Level: " + _
                          Me.cbxConfigTuningLevelWX.Text
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics) * 2

                    strMessage = "Dis. Noise Blank: "
                    If g_objConfigData.ConfigFM.boolDisableNoiseBlanking Then
                        strMessage &= "Yes"
                    Else
                        strMessage &= "No"
                    End If
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    ' Next line
                    topMargin += fontHeader.GetHeight(ev.Graphics) * 2

                    strMessage = "   Antenna Check: "
                    ' The stored flag disables the check, so it prints inverted: True prints No.
                    If g_objConfigData.ConfigFM.boolDisableAntennaCheck Then
                        strMessage &= "No"
                    Else
                        strMessage &= "Yes"
                    End If
                    ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                       myleft, topMargin, New StringFormat)
                    topMargin += fontHeader.GetHeight(ev.Graphics) * 2
                End If

                ' Page 1 always asks for another page and moves on to the presets.
                ev.HasMorePages = True
                m_intPrintPage += 1

            ' Up to ten preset pages can be printed; only page 2 is titled "Presets" and later
            ' ones say "Presets (continued)".
            Case 2, 3, 4, 5, 6, 7, 8, 9, 10, 11
                If m_intPrintPage = 2 Then
                    strMessage = "Presets"
                Else
                    strMessage = "Presets (continued)"
                End If
                mysize = ev.Graphics.MeasureString(strMessage, fontHeading)
                ev.Graphics.DrawString(strMessage, fontHeading, Brushes.Black, _
                    (ev.PageBounds.Width - mysize.Width) / 2, topMargin, New StringFormat)
                ' Next line
                topMargin += fontHeader.GetHeight(ev.Graphics) * 2

                ' The header's column widths match the padding applied below, and the High-Cut and
                ' Level columns are added only in advanced view.
                strMessage = "Preset Band      # Preset Name      Band  Freq  Mono"
                If g_boolAdvancedView Then
                    strMessage &= " High-Cut Level"
                End If
                mysize = ev.Graphics.MeasureString(strMessage, fontHeadingUnderline)
                myleft = (ev.PageBounds.Width - mysize.Width) / 2
                ev.Graphics.DrawString(strMessage, fontHeadingUnderline, Brushes.Black, _
                    myleft, topMargin, New StringFormat)
                ' Next line
                topMargin += fontHeader.GetHeight(ev.Graphics)

                ' m_intPrintBank itself is the loop counter and starts at its current value. A
                ' later page therefore resumes at the bank where the previous page stopped.
                For m_intPrintBank = m_intPrintBank To cg_intPresetBanks - 1
                    ' Banks with an empty name are skipped and print nothing.
                    If g_objConfigData.strPresetBankFM(m_intPrintBank) <> "" Then
                        ' Allow 10 lines for the bank
                        If topMargin + 10 * fontHeader.GetHeight(ev.Graphics) >= ev.MarginBounds.Bottom Then
                            ' Leaving here keeps m_intPrintBank on the bank that did not fit, so
                            ' the next page starts with it. The ten-line space check is made once
                            ' per bank, not once per preset.
                            Exit For
                        End If
                        For intPreset = 0 To cg_intPresetsPerBank - 1
                            strMessage = g_objConfigData.strPresetBankFM(m_intPrintBank).PadRight(16)
                            ' Preset indexes 0 to 8 print as 1 to 9, and index 9 prints as "0".
                            strMessage &= " " & CStr((intPreset + 1) Mod 10)

                            ' An empty preset prints only the bank name and the preset digit.
                            If g_objConfigData.PresetFM(m_intPrintBank, intPreset).strName <> "" Then
                                strMessage &= " " & g_objConfigData.PresetFM(m_intPrintBank, intPreset).strName.PadRight(16)
                                If g_objConfigData.PresetFM(m_intPrintBank, intPreset).bytBand = clsConfigData.clsPresetFM.Bands.FM Then
                                    ' Show Freq with decimal
                                    strMessage &= "  FM  "
                                    ' The stored FM value is scaled by 0.01 and shown with two
                                    ' decimals, so 10110 prints as "101.10" and 8810 as "88.10".
                                    strMessage &= (g_objConfigData.PresetFM(m_intPrintBank, intPreset).intFreq * 0.01).ToString("#00.00").PadLeft(6)
                                ElseIf g_objConfigData.PresetFM(m_intPrintBank, intPreset).bytBand = clsConfigData.clsPresetFM.Bands.AM Then
                                    strMessage &= "  AM  "
                                    ' AM values print as stored, right-aligned in 5 characters and
                                    ' padded to 6, so 1010 becomes " 1010 ".
                                    strMessage &= CStr(g_objConfigData.PresetFM(m_intPrintBank, intPreset).intFreq).PadLeft(5).PadRight(6)
                                ElseIf g_objConfigData.PresetFM(m_intPrintBank, intPreset).bytBand = clsConfigData.clsPresetFM.Bands.WX Then
                                    strMessage &= "  WX  "
                                    ' WX values print with cm_intWXOffset subtracted,
                                    ' right-aligned in 4 characters and padded to 6.
                                    strMessage &= CStr(g_objConfigData.PresetFM(m_intPrintBank, intPreset).intFreq - cm_intWXOffset).PadLeft(4).PadRight(6)
                                End If
                                If g_objConfigData.PresetFM(m_intPrintBank, intPreset).boolMono Then
                                    strMessage &= " Yes "
                                Else
                                    strMessage &= " No  "
                                End If
                                If g_boolAdvancedView Then
                                    ' The high-cut text is the cbxPresetInfoHighCut item at index
                                    ' bytHighCut, so that combo box must have an entry for every
                                    ' stored value. The level uses the same signed dB format as
                                    ' the XM slider.
                                    strMessage &= " " & CStr(Me.cbxPresetInfoHighCut.Items(g_objConfigData.PresetFM(m_intPrintBank, intPreset).bytHighCut)).PadRight(8)
                                    strMessage &= " " & g_objConfigData.PresetFM(m_intPrintBank, intPreset).intVolume.ToString("+#0 dB;-#0 dB;0 dB")
                                End If
                            End If
                            ev.Graphics.DrawString(strMessage, fontMain, Brushes.Black, _
                               myleft, topMargin, New StringFormat)
                            ' Next line
                            topMargin += fontHeader.GetHeight(ev.Graphics)
                        Next intPreset
                        ' Additional space between banks
                        topMargin += fontHeader.GetHeight(ev.Graphics)
                    End If
                Next m_intPrintBank

                ' Printing ends only when the bank counter equals 10. A loop that runs to
                ' completion leaves it at cg_intPresetBanks, while a bank that did not fit leads
                ' to the next page.
                If m_intPrintBank = 10 Then
                    m_intPrintPage = 12
                    ev.HasMorePages = False
                Else
                    m_intPrintPage += 1
                    ev.HasMorePages = True
                End If

        End Select
        ' The fonts are created and disposed on every page, so nothing stays allocated between
        ' PrintPage calls.
        fontMain.Dispose()
        fontHeading.Dispose()
        fontHeadingUnderline.Dispose()
        fontHeader.Dispose()
    End Sub

#End Region

#Region " File Menu "

    Private Sub mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click
        LoadFile(Nothing)
    End Sub

    Private Sub mnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSave.Click
        ' Saves the configuration through g_objConfigData.Save, passing Nothing instead of a file
        ' name.
        g_objConfigData.Save(Nothing)
    End Sub

    Private Sub mnuFileSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSaveAs.Click
        Dim strFilename As String

        ' A bare "*" is qualified as a config file name only to find the directory that the save
        ' dialog opens in.
        strFilename = "*"
        QualifyFileName(strFilename, FileTypes.Config)
        dlgSaveFileConfig.InitialDirectory = System.IO.Path.GetDirectoryName(strFilename)
        ' Any result other than Cancel qualifies the chosen name and saves to it. The same file is
        ' then opened through g_objConfigData.Open, and the window title is refreshed.
        If dlgSaveFileConfig.ShowDialog(Me) <> Windows.Forms.DialogResult.Cancel Then
            strFilename = dlgSaveFileConfig.FileName
            QualifyFileName(strFilename, FileTypes.Config)
            g_objConfigData.Save(strFilename)
            g_objConfigData.Open(strFilename)
            UpdateTitle()
        End If
    End Sub

    Private Sub mnuFilePrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePrint.Click
        Try
            Dim pd As New System.Drawing.Printing.PrintDocument
            AddHandler pd.PrintPage, AddressOf Me.pd_PrintPage
            ' Both print fields must be reset before printing, because pd_PrintPage resumes from
            ' whatever they hold. Without the reset, a second print would start past the last
            ' preset page.
            m_intPrintPage = 1
            m_intPrintBank = 0
            pd.Print()
        Catch exc As Exception
            MessageBox.Show("Unable to print." & vbCrLf & exc.Message, "Error printing", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        Me.Close()
    End Sub
#End Region

#Region " View Menu "

    Private Sub mnuViewAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewAdvanced.Click
        ' The advanced-view flag is toggled, mirrored in the menu check mark and stored under
        ' "AdvancedView" on g_keyUser, so the choice persists. The same flag also decides which
        ' settings pd_PrintPage prints.
        g_boolAdvancedView = Not g_boolAdvancedView
        mnuViewAdvanced.Checked = g_boolAdvancedView
        g_keyUser.SetValue("AdvancedView", g_boolAdvancedView)

        ' AdvancedView applies the new flag to the form's controls.
        AdvancedView(g_boolAdvancedView)
    End Sub

    Private Sub mnuViewStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewStart.Click
        Me.tclMain.SelectedTab = Me.tabStart
    End Sub

    Private Sub mnuViewConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewConfig.Click
        Me.tclMain.SelectedTab = Me.tabConfig
    End Sub

    Private Sub mnuViewPresetsFM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewPresetsFM.Click
        Me.tclMain.SelectedTab = Me.tabPresetsFM
    End Sub

    Private Sub mnuViewCategories_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewCategories.Click
        Me.tclMain.SelectedTab = Me.tabCategories
    End Sub

    Private Sub mnuViewFMFreqs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewFMFreqs.Click
        Me.tclMain.SelectedTab = Me.tabFMFreqs
    End Sub

    Private Sub mnuViewAMFreqs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewAMFreqs.Click
        Me.tclMain.SelectedTab = Me.tabAMFreqs
    End Sub

    Private Sub mnuViewPresetsXM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewPresetsXM.Click
        Me.tclMain.SelectedTab = Me.tabPresetsXM
    End Sub

    ''' <summary>
    ''' The View menu items only switch the tab control to the matching page.
    ''' </summary>
    Private Sub mnuViewUpdateSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewUpdateSystem.Click
        Me.tclMain.SelectedTab = Me.tabUpdateSystem
    End Sub
#End Region

#Region " Help Menu "

    Private Sub mnuHelpUpdateInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpUpdateInformation.Click
        Dim frmUpdateInfo As New fclsUpdate
        frmUpdateInfo.ShowDialog(Me)
    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        Dim frmSplash As New fclsSplash()
        ' The splash form is reused as the About box: its OK button is shown and enabled, and
        ' boolCheckHardware is set before it opens modally.
        frmSplash.btnOK.Visible = True
        frmSplash.btnOK.Enabled = True
        frmSplash.boolCheckHardware = True
        frmSplash.ShowDialog(Me)
    End Sub
#End Region

#Region " Test Menu "

    Private Sub mnuViewTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewTest.Click
        ' The test form opens modelessly, so the main form stays usable while it is open.
        Dim frmTest As New fclsTest
        frmTest.Show()
    End Sub
#End Region

#End Region

End Class
