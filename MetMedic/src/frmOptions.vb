''' <summary>
''' Shows and edits the program's preferences in a form whose left-hand list switches between option
''' panels, all docked to fill the same area. On load the controls are filled from the shared Prefs
''' object and the IniVerbose flag. ApplyPrefs copies them back and runs from both Apply and OK,
''' while Cancel just closes. A few handlers write to Prefs at once instead of waiting for
''' ApplyPrefs: the time template, the last used folder, and the default-file search that runs when
''' the config folder box loses focus. Previewer entries are edited through a separate dialog, and
''' the list is rebuilt from Previewer afterwards.
''' </summary>
Public Class FrmOptions
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvOptions.SelectedIndexChanged
        'Make appropriate options visible..

        If LvOptions.SelectedIndices.Count = 0 Then Exit Sub

        Dim Itemnum As Integer = LvOptions.SelectedIndices(0)

        ' Index 3 is the separator entry, so selecting it returns before any panel is hidden and
        ' the last panel stays shown.
        If Itemnum = 3 Then Exit Sub

        ' Each visible panel that does not belong to the selection is hidden before the matching
        ' one is shown. For example, picking index 5 hides whichever panel was open and then shows
        ' PnlFormatting.
        If PnlKnownMet.Visible And Itemnum <> 0 Then PnlKnownMet.Visible = False
        If PnlDownloads.Visible And Itemnum <> 1 Then PnlDownloads.Visible = False
        If PnlIpFilter.Visible And Itemnum <> 2 Then PnlIpFilter.Visible = False
        If PnlGeneral.Visible And Itemnum <> 4 Then PnlGeneral.Visible = False
        If PnlFormatting.Visible And Itemnum <> 5 Then PnlFormatting.Visible = False
        If PnlLog.Visible And Itemnum <> 6 Then PnlLog.Visible = False
        If PnlBackup.Visible And Itemnum <> 7 Then PnlBackup.Visible = False

        Select Case LvOptions.SelectedIndices(0)


            Case 0 ''Known.Met
                PnlKnownMet.Visible = True

            Case 1 ''Downloads
                PnlDownloads.Visible = True

            Case 2 ''ipfilter
                PnlIpFilter.Visible = True

            Case 3 ''Separator
                Exit Sub

            Case 4 '' General
                PnlGeneral.Visible = True

            Case 5 '' Formatting 
                PnlFormatting.Visible = True

            Case 6 '' Log
                PnlLog.Visible = True

            Case 7 '' Backup system
                PnlBackup.Visible = True

        End Select
    End Sub
    ''' <summary>
    ''' Nothing is copied back to Prefs here. Only changes that other handlers already wrote
    ''' directly, such as the time template or the last used folder, remain.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Prefs is updated before the form is disposed, since ApplyPrefs reads the control values.
    ''' </summary>
    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        ApplyPrefs()
        Me.Close()
        Me.Dispose()
    End Sub

#Region "Form Loading"
    Private Sub FrmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Every panel fills the same area, so whichever one the options list leaves visible takes
        ' the whole space.
        PnlKnownMet.Dock = DockStyle.Fill
        PnlDownloads.Dock = DockStyle.Fill
        PnlIpFilter.Dock = DockStyle.Fill
        PnlGeneral.Dock = DockStyle.Fill
        PnlFormatting.Dock = DockStyle.Fill
        PnlLog.Dock = DockStyle.Fill
        PnlBackup.Dock = DockStyle.Fill

        ' Selecting the first entry raises LvOptions.SelectedIndexChanged, which shows the
        ' known.met panel as the starting page.
        LvOptions.Items(0).Selected = True
        LvOptions.Items(0).Focused = True

        ''LOAD options into the controls
        ChkOptionsLogCommit.Checked = Prefs.LogFileWritetoDisk
        TxtOptionsLogSize.Text = Prefs.LogFileSize.ToString
        ' The colour is loaded here as the label's text colour and again as its back colour under
        ' the GUI settings below. ApplyPrefs stores the back colour last, so that is the value
        ' kept.
        LblOptionsLogAltColour.ForeColor = Color.FromArgb(Prefs.LogListAlternateColour)
        ChkVerbose.Checked = IniVerbose

        Select Case Prefs.BackupMethod
            Case BackupMethods.NoBackup
                RdoBackupOption0.Checked = True
            Case BackupMethods.SingleBackup
                RdoBackupOption1.Checked = True
            Case BackupMethods.UniqueBackup
                RdoBackupOption2.Checked = True
            ' Any stored value outside the three known methods falls back to no backup.
            Case Else
                RdoBackupOption0.Checked = True
        End Select

        ChkBackupNag.Checked = Prefs.BackupShowNag

        ChkOrphaned.Checked = Prefs.DownloadsCheckForOrphaned

        Dim i As Integer
        ' The previewer list is filled from Previewer by index, from 0 through ListCount
        ' inclusive. The add and edit handlers rebuild it with the same loop.
        For i = 0 To Previewer.ListCount
            LvPreviewers.Items.Add(Previewer.GetListviewItem(i))
        Next

        ''''''General Options..
        TxtEmuleFolder.Text = Prefs.PathEmulesConfigFolder
        ChkAutoLocateMetPath.Checked = Prefs.OptionsAutoLocateDefaultMets

        ChkColouredClientsMet.Checked = Prefs.ListColourClientsMet
        ChkColouredDownloads.Checked = Prefs.ListColourDownloads
        ChkColouredKnownMet.Checked = Prefs.ListColourKnownMet

        ''Formatting Options..
        TxtDelim.Text = Prefs.FormatCsvDelimiter
        TxtNewline.Text = Prefs.FormatCsvNewLine
        ' A stored value other than 0, 1 or 2 sets none of the three options here.
        Select Case Prefs.FormatFileSize''Friendly formatting (By default, presented in 1.00 MB instead of 1,000,000)
            Case 0
                OptFileSize0.Checked = True
            Case 1
                OptFileSize1.Checked = True
            Case 2
                OptFileSize2.Checked = True

        End Select
        If Prefs.FormatTime = 0 Then
            RdoTimeDefault.Checked = True
        Else
            RdoTimeCustom.Checked = True
        End If
        ' An empty or missing template leaves the box's existing text. Setting the text raises
        ' TxtTimeTemplate_TextChanged, which writes it straight back to Prefs and refreshes both
        ' preview labels.
        If Not Prefs.FormatTimeTemplate Is Nothing Then If Prefs.FormatTimeTemplate.Length > 0 Then TxtTimeTemplate.Text = Prefs.FormatTimeTemplate
        ''End Formatting'

        ''GUI settings
        LblOptionsLogAltColour.BackColor = Color.FromArgb(Prefs.LogListAlternateColour)
        LblProgressStart.BackColor = Color.FromArgb(Prefs.ProgressColourStart)
        LblProgressEnd.BackColor = Color.FromArgb(Prefs.ProgressColourEnd)

        ChkPartHistory.Checked = Prefs.KnownMetWritePartHistory

        ' The threshold is shown as plain decimal text, and ApplyPrefs reads it back with CByte.
        TxtIpBlock.Text = Prefs.IpFilterBlockThreshold.ToString
        ChkIpFilterHandleDupes.Checked = Prefs.IpFilterMergeDupes
        ChkIpFilterMergeNeighboringitems.Checked = Prefs.IpFilterMergeNeighboringDupes
    End Sub
#End Region

#Region "ApplyPrefs"
    ''' <summary>
    ''' Writes the controls back into Prefs and IniVerbose. Bad numeric text does not stop the save,
    ''' because each numeric field has its own fallback value.
    ''' </summary>
    Private Sub ApplyPrefs()
        ''Store the controls' values in the preferences
        Prefs.LogFileWritetoDisk = ChkOptionsLogCommit.Checked
        Try
            ' CInt accepts text such as "20" or "12.6" (rounded to 13). Anything it cannot
            ' convert, including an empty box, makes the size 50.
            Prefs.LogFileSize = CInt(TxtOptionsLogSize.Text)
        Catch
            Prefs.LogFileSize = 50
        End Try
        ' This value is replaced further down by the label's back colour, which the colour picker
        ' changes.
        Prefs.LogListAlternateColour = LblOptionsLogAltColour.ForeColor.ToArgb

        IniVerbose = ChkVerbose.Checked

        ' If no backup option is checked, the stored method stays as it was.
        If RdoBackupOption0.Checked Then
            Prefs.BackupMethod = BackupMethods.NoBackup
        ElseIf RdoBackupOption1.Checked Then
            Prefs.BackupMethod = BackupMethods.SingleBackup
        ElseIf RdoBackupOption2.Checked Then
            Prefs.BackupMethod = BackupMethods.UniqueBackup
        End If

        Prefs.BackupShowNag = ChkBackupNag.Checked
        Prefs.DownloadsCheckForOrphaned = ChkOrphaned.Checked

        ''''''General Options..
        Prefs.PathEmulesConfigFolder = TxtEmuleFolder.Text
        Prefs.OptionsAutoLocateDefaultMets = ChkAutoLocateMetPath.Checked

        Prefs.ListColourClientsMet = ChkColouredClientsMet.Checked
        Prefs.ListColourDownloads = ChkColouredDownloads.Checked
        Prefs.ListColourKnownMet = ChkColouredKnownMet.Checked

        ' This runs after the folder and the auto-locate flag are stored, because
        ' AutoLocateMetPaths reads both from Prefs rather than from the controls.
        AutoLocateMetPaths()



        ''Formatting Options..
        Prefs.FormatCsvDelimiter = TxtDelim.Text
        Prefs.FormatCsvNewLine = TxtNewline.Text

        If OptFileSize0.Checked Then ''Friendly formatting (By default, presented in 1.00 MB instead of 1,000,000)
            Prefs.FormatFileSize = 0
        ElseIf OptFileSize1.Checked Then
            Prefs.FormatFileSize = 1
        ElseIf OptFileSize2.Checked Then
            Prefs.FormatFileSize = 2
        End If

        ' Any state other than the custom option, including both options unchecked, stores 0, the
        ' default format.
        If RdoTimeCustom.Checked Then
            Prefs.FormatTime = 1
        Else
            Prefs.FormatTime = 0
        End If
        Prefs.FormatTimeTemplate = TxtTimeTemplate.Text

        ''End Formatting'

        ''GUI settings
        Prefs.LogListAlternateColour = LblOptionsLogAltColour.BackColor.ToArgb
        Prefs.ProgressColourStart = LblProgressStart.BackColor.ToArgb
        Prefs.ProgressColourEnd = LblProgressEnd.BackColor.ToArgb

        Prefs.KnownMetWritePartHistory = ChkPartHistory.Checked

        Try
            ' CByte only takes values from 0 to 255 after rounding. For example, "300" or "abc"
            ' throws, so the threshold becomes 127 and the box is reset to show it.
            Prefs.IpFilterBlockThreshold = CByte(TxtIpBlock.Text)
        Catch
            Prefs.IpFilterBlockThreshold = 127
            TxtIpBlock.Text = "127"
        End Try
        Prefs.IpFilterMergeDupes = ChkIpFilterHandleDupes.Checked
        Prefs.IpFilterMergeNeighboringDupes = ChkIpFilterMergeNeighboringitems.Checked

        Form1.DefInstance.LogEntry("FrmOptions.ApplyPrefs: Preferences read and applied.", True, False, "Alert..")
    End Sub
#End Region

    Private Sub cMenuPreviewerAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cMenuPreviewerAdd.Click
        ' An empty name opens the dialog for a new entry; the edit handler passes the selected
        ' item's Tag instead.
        Dim PreviewerAdd As New frmAddPreviewer("")
        PreviewerAdd.ShowDialog(Me)
        PreviewerAdd.Dispose()

        ' The list is cleared and rebuilt from Previewer after the dialog closes, so it reflects
        ' whatever the dialog changed. BeginUpdate and EndUpdate stop the list repainting for each
        ' added item.
        LvPreviewers.BeginUpdate()
        LvPreviewers.Items.Clear()

        Dim i As Integer
        For i = 0 To Previewer.ListCount
            LvPreviewers.Items.Add(Previewer.GetListviewItem(i))
        Next
        LvPreviewers.EndUpdate()
    End Sub

    Private Sub cMenuPreviewerEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cMenuPreviewerEdit.Click
        If LvPreviewers.SelectedItems.Count = 0 Then Exit Sub
        ' The item's Tag holds the name that identifies the previewer, both to the dialog and to
        ' Previewer.Remove.
        Dim ProgName As String = CStr(LvPreviewers.SelectedItems(0).Tag)
        Dim PreviewerAdd As New frmAddPreviewer(ProgName)
        Dim i As Integer
        PreviewerAdd.ShowDialog(Me)
        PreviewerAdd.Dispose()


        LvPreviewers.BeginUpdate()
        LvPreviewers.Items.Clear()

        For i = 0 To Previewer.ListCount
            LvPreviewers.Items.Add(Previewer.GetListviewItem(i))
        Next
        LvPreviewers.EndUpdate()
    End Sub

    Private Sub cMenuPreviewerRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cMenuPreviewerRemove.Click
        If LvPreviewers.SelectedItems.Count = 0 Then Exit Sub
        Previewer.Remove(CStr(LvPreviewers.SelectedItems(0).Tag))
        ' Only the selected row is removed here, rather than the whole list being rebuilt as the
        ' add and edit handlers do.
        LvPreviewers.SelectedItems(0).Remove()
    End Sub

    Private Sub LvPreviewers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvPreviewers.SelectedIndexChanged
        Try
            ' The description comes from the sixth column. When the selection is cleared,
            ' SelectedItems(0) throws, and the empty Catch leaves the last description shown.
            TxtPreviewerDescription.Text = LvPreviewers.SelectedItems(0).SubItems(5).Text
        Catch
        End Try
    End Sub

    Private Sub TxtTimeTemplate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTimeTemplate.TextChanged
        ' The template is stored in Prefs at once, before OK or Apply, so it stays stored even if
        ' the form is cancelled.
        Prefs.FormatTimeTemplate = TxtTimeTemplate.Text

        Dim OldSetting As Integer = Prefs.FormatTime
        ' Rnd returns a value from 0 up to but not including 1, so tm is a random non-negative
        ' Integer used as the sample for both previews.
        Dim tm As Integer = CInt(Rnd(1) * Integer.MaxValue)
        ' The same value is formatted once with Prefs.FormatTime at 0 and once at 1 to fill the
        ' two preview labels. The previous setting is restored afterwards, so the preview does not
        ' change the stored choice.
        Prefs.FormatTime = 0
        lbltimedefault.Text = NumberOperations.FormatTime(tm, -1)
        Prefs.FormatTime = 1
        lbltimecustom.Text = NumberOperations.FormatTime(tm, -1)
        Prefs.FormatTime = OldSetting


    End Sub

    ''' <summary>
    ''' Stores the values without closing, so the form stays open for further changes.
    ''' </summary>
    Private Sub BtnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnApply.Click
        ApplyPrefs()
    End Sub

    Private Sub BtnLocateEmuleFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLocateEmuleFolder.Click
        ' The main form's shared file dialog is reused, so its title, filter, start folder and
        ' existence check are set again each time.
        Form1.DefInstance.OpenFileDialog1.Title = "Locate Emules Folder"

        Form1.DefInstance.OpenFileDialog1.Filter = ("Preferences.ini|preferences.ini|All Files (*.*)|*.*")
        Form1.DefInstance.OpenFileDialog1.InitialDirectory = Prefs.PathLastUsedDir

        Form1.DefInstance.OpenFileDialog1.CheckFileExists = True
        ' 1 is DialogResult.OK. The folder is taken from the chosen preferences.ini path, and the
        ' last used folder is saved in Prefs immediately.
        If Form1.DefInstance.OpenFileDialog1.ShowDialog() = 1 Then
            TxtEmuleFolder.Text = MetFile.StripDirFromString(Form1.DefInstance.OpenFileDialog1.FileName)
            Prefs.PathLastUsedDir = TxtEmuleFolder.Text
        End If
    End Sub

    Private Sub LblOptionsLogAltColour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblOptionsLogAltColour.Click
        ' The shared colour dialog is reused, and 1 is DialogResult.OK, so cancelling leaves the
        ' colour unchanged. The picked colour goes to the back colour, which is what ApplyPrefs
        ' stores.
        Result = Form1.DefInstance.ColorDialog1.ShowDialog()
        If Result = 1 Then LblOptionsLogAltColour.BackColor = Form1.DefInstance.ColorDialog1.Color
    End Sub

    Private Sub ChkIpFilterHandleDupes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkIpFilterHandleDupes.CheckedChanged
        ' Merging neighbouring items depends on merging duplicates, so turning duplicates off also
        ' unchecks and disables the neighbouring option.
        If Not ChkIpFilterHandleDupes.Checked Then
            ChkIpFilterMergeNeighboringitems.Checked = False
            ChkIpFilterMergeNeighboringitems.Enabled = False
        Else
            ChkIpFilterMergeNeighboringitems.Enabled = True
        End If
    End Sub

    Private Sub BtnDelimAddTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelimAddTab.Click
        ' Appending raises TxtDelim_TextChanged, which updates the label preview.
        TxtDelim.Text &= vbTab
    End Sub

    Private Sub BtnNewLineAddCrLf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNewLineAddCrLf.Click
        TxtNewline.Text &= vbCrLf
    End Sub

    Private Sub BtnAddHex1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddHex1.Click
        ' The hex box is parsed with the "&h" prefix, e.g. "09" adds a tab and "2C" adds a comma.
        ' Empty or non-hex text adds nothing.
        Try
            TxtDelim.Text &= Chr(CInt("&h" & TxtHexDelim.Text))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BtnAddHex2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddHex2.Click
        Try
            ' Uses the same "&h" parsing as the delimiter button, but appends the character to the
            ' newline text instead.
            TxtNewline.Text &= Chr(CInt("&h" & TxtHexNew.Text))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtEmuleFolder_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmuleFolder.Leave
        ' Leaving the box searches the folder already stored in Prefs, not the text just typed;
        ' the typed folder is only stored by ApplyPrefs.
        AutoLocateMetPaths()
    End Sub

    ''' <summary>
    ''' Acts only when the stored config folder exists and auto-locate is on; otherwise nothing
    ''' changes. It looks there for known.met, clients.met, server.met, emfriends.met and
    ''' ipfilter.dat and adds each file that exists to its list in Prefs. It also reads TempDir from
    ''' the eMule section of preferences.ini and adds that folder to Prefs.IniPartMet. Then it asks
    ''' the main form to refresh its path combo box.
    ''' </summary>
    Private Sub AutoLocateMetPaths()
        Dim FullPath As String = New String(ControlChars.NullChar, 255)

        ''Do we have an emule config folder
        If IO.Directory.Exists(Prefs.PathEmulesConfigFolder) And Prefs.OptionsAutoLocateDefaultMets Then

            Prefs.PathEmulesConfigFolder = Prefs.PathEmulesConfigFolder
            If IniVerbose Then Form1.DefInstance.LogEntry("TxtEmuleFolder.TextChanged: Found ini file and have been instructed to process it for default paths: " & Prefs.PathEmulesConfigFolder, True, False, "Alert..")
            Dim CurrentSearch As String
            ''Add the usual files to the known.met
            CurrentSearch = Prefs.PathEmulesConfigFolder & "known.met"
            ' Array.IndexOf compares the whole path string exactly, so a path already in the list
            ' is not added a second time.
            If IO.File.Exists(CurrentSearch) And Array.IndexOf(Prefs.IniKnownMet, CurrentSearch) = -1 Then
                AddPathArray(Prefs.IniKnownMet, CurrentSearch, False)
                If IniVerbose Then Form1.DefInstance.LogEntry("TxtEmuleFolder.TextChanged: Found Met file, Adding to combolist thingie: " & CurrentSearch, True, False, "Alert..")
            End If

            ''Add the usual clients.met
            CurrentSearch = Prefs.PathEmulesConfigFolder & "clients.met"
            If IO.File.Exists(CurrentSearch) And Array.IndexOf(Prefs.IniClientMet, CurrentSearch) = -1 Then
                AddPathArray(Prefs.IniClientMet, CurrentSearch, False)
                If IniVerbose Then Form1.DefInstance.LogEntry("TxtEmuleFolder.TextChanged: Found Met file, Adding to combolist thingie: " & CurrentSearch, True, False, "Alert..")
            End If

            ''Add the usual server.met
            CurrentSearch = Prefs.PathEmulesConfigFolder & "server.met"
            If IO.File.Exists(CurrentSearch) And Array.IndexOf(Prefs.IniServerMet, CurrentSearch) = -1 Then
                AddPathArray(Prefs.IniServerMet, CurrentSearch, False)
                If IniVerbose Then Form1.DefInstance.LogEntry("TxtEmuleFolder.TextChanged: Found Met file, Adding to combolist thingie: " & CurrentSearch, True, False, "Alert..")
            End If

            ''Add the usual emfriends.met
            CurrentSearch = Prefs.PathEmulesConfigFolder & "emfriends.met"
            If IO.File.Exists(CurrentSearch) And Array.IndexOf(Prefs.IniFriendsMet, CurrentSearch) = -1 Then
                AddPathArray(Prefs.IniFriendsMet, CurrentSearch, False)
                If IniVerbose Then Form1.DefInstance.LogEntry("TxtEmuleFolder.TextChanged: Found Met file, Adding to combolist thingie: " & CurrentSearch, True, False, "Alert..")
            End If

            ''Add the usual ipfilter.dat
            CurrentSearch = Prefs.PathEmulesConfigFolder & "ipfilter.dat"
            If IO.File.Exists(CurrentSearch) And Array.IndexOf(Prefs.IniIpFilter, CurrentSearch) = -1 Then
                AddPathArray(Prefs.IniIpFilter, CurrentSearch, False)
                If IniVerbose Then Form1.DefInstance.LogEntry("TxtEmuleFolder.TextChanged: Found Met file, Adding to combolist thingie: " & CurrentSearch, True, False, "Alert..")
            End If

            CurrentSearch = Prefs.PathEmulesConfigFolder & "preferences.ini"
            If IO.File.Exists(CurrentSearch) Then ''Meep.. this is what i get for not checking....
                Dim TempDir As String
                TempDir = IniFile.ReadIniStringExternal(CurrentSearch, "eMule", "TempDir", "")
                ' A trailing backslash is added so the folder ends the same way as the met file
                ' folders. An empty TempDir stays empty, and Directory.Exists then rejects it.
                If TempDir.Length > 0 AndAlso Not TempDir.EndsWith("\") Then TempDir &= "\"
                If IO.Directory.Exists(TempDir) And Array.IndexOf(Prefs.IniPartMet, TempDir) = -1 Then
                    AddPathArray(Prefs.IniPartMet, TempDir, True)
                    If IniVerbose Then Form1.DefInstance.LogEntry("TxtEmuleFolder.TextChanged: Found TempDir entry in preferences.ini file, Adding to combolist thingie: " & TempDir, True, False, "Alert..")
                End If
            End If

            If IniVerbose Then Form1.DefInstance.LogEntry("TxtEmuleFolder.TextChanged: Attemptint to refresh the path combo box.", True, False, "Alert..")
            ' Called once after all the additions, so the main form's path combo box can show the
            ' new entries.
            Form1.DefInstance.CmbMainPath_Used(False)
        End If


    End Sub

    Private Sub TxtDelim_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDelim.TextChanged
        ' Runs on every change, including those made on load and by the tab, CR/LF and hex
        ' buttons.
        LblDelim.Text = MetFile.BytestoString(TxtDelim.Text)
    End Sub

    Private Sub TxtNewline_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNewline.TextChanged
        LblNewLine.Text = MetFile.BytestoString(TxtNewline.Text)
    End Sub

    Private Sub LblProgressStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblProgressStart.Click
        Result = Form1.DefInstance.ColorDialog1.ShowDialog()
        If Result = 1 Then LblProgressStart.BackColor = Form1.DefInstance.ColorDialog1.Color
    End Sub

    Private Sub LblProgressEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblProgressEnd.Click
        Result = Form1.DefInstance.ColorDialog1.ShowDialog()
        If Result = 1 Then LblProgressEnd.BackColor = Form1.DefInstance.ColorDialog1.Color
    End Sub


End Class
