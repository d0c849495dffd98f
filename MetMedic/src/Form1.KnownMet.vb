' Implements the known.met screen of the main form: loading a known.met file into a shared
' ClsKnownMet database, listing its entries in LvKnownFiles, and the context-menu actions that
' copy, export, split, append, remove or save those entries. Each entry is located by its database
' index, read from the list row's Tag or from sub-item 14. Most long actions set the shared
' IsProcessing flag on entry and clear it at the end, and return at once if it is already set, so
' that a second click cannot start one while another runs. Several save and output options are
' kept in Prefs and mirrored by menu check marks. DefInstance gives the single form instance that
' the editor and checksum dialogs use as their owner.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class Form1

    ''' <summary>
    ''' Lazily creates the shared form, and creates a new one when the old one has been disposed, so
    ''' callers never get a closed form back. m_InitializingDefInstance is True only while the
    ''' constructor runs.
    ''' </summary>
    Public Shared Property DefInstance() As Form1
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Form1()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Form1)
            m_vb6FormDefInstance = Value
        End Set
    End Property

#Region "Known.met - Main Stuff"

    ''' <summary>
    ''' Checks that the chosen path exists and warns when its file name is not known.met, then loads
    ''' the file into KnownMetDatabase and fills the list view. A missing file or a No answer
    ''' returns before IsProcessing is set, so the flag is not left set on those paths.
    ''' </summary>
    Private Sub BtnKnownProcessFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnKnownProcessFile.Click
        If IsProcessing Then Exit Sub
        Dim TempPath As String = CmbMainPath.Text, DatDir As String


        'Check file validity
        If System.IO.File.Exists(TempPath) = False Then
            LogEntry("Known.met: File not found.", True, False, "Alert..")
            Exit Sub
        End If
        ' Option Compare Text already makes this comparison case-insensitive, so "KNOWN.MET"
        ' passes as well.
        If StripFileNameFromString(TempPath).ToLower <> "known.met" Then
            Result = MsgBox("Warning. You are supposed to locate the known.met file. Any other files will make the program crash. You can try anyway, if you know what youre doing." & Chr(13) & Chr(10) & "Want to open this file anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, "Carefull now..")
            If Result = MsgBoxResult.No Then
                LogEntry("Known.met: Thought better of it..", True, False, "Alert..")
                Exit Sub
            End If
        End If
        IsProcessing = True

        'Load the file
        If KnownMetDatabase Is Nothing Then
            ' An existing database object is cleared and reused instead of replaced, so every
            ' other method keeps pointing at the same instance.
            KnownMetDatabase = New ClsKnownMet(False)
        Else
            KnownMetDatabase.Clear()
        End If
        'Set the flags
        KnownMetDatabase.MergeDupes = chkDupeMerge.Checked

        'Lets just load everything into the file first..
        KnownMetDatabase.LoadFile(TempPath)

        LogEntry("Known.met: Loading information into listview control.", True, False, "Alert..")

        BtnKnownPopulateList()

        IsProcessing = False
    End Sub
    ''' <summary>
    ''' Rebuilds LvKnownFiles from KnownMetDatabase and can hide entries whose file no longer
    ''' exists. It walks the database through its internal iterator, so Itr_Reset must run first.
    ''' The do-loop reads the current index before calling Itr_MoveNext, which returns False once
    ''' the last entry has been handled.
    ''' </summary>
    Sub BtnKnownPopulateList()
        Dim Maxloop As Integer, DontShow As Boolean

        'Wipe the current list..
        LvKnownFiles.Items.Clear()

        'Check if we need to show nonexistant files..
        DontShow = ChkDontShowMissingFiles.Checked

        'Lets see how much progress we should show the user..
        InitProgressBar(Nothing)
        Maxloop = KnownMetDatabase.ListCount

        KnownMetDatabase.Itr_Reset()
        Dim LoopT1 As Integer
        Do
            LoopT1 = KnownMetDatabase.Itr_GetCurrentIndex
            If DontShow = False Or KnownMetDatabase.Item(LoopT1).FileExists Then
                LvKnownFiles.Items.Add(KnownMetDatabase.GetListViewItem(LoopT1))
            End If
            ' Progress is the fraction of the entry count reached. For example, with 200 entries
            ' at index 50 the bar is set to 0.25.
            UpdateProgressBar(1 / Maxloop * LoopT1)
        Loop While KnownMetDatabase.Itr_MoveNext

        ' UpdateCount runs after the list is complete, so the count shown matches the rows
        ' actually added.
        UpdateCount()
    End Sub
    Private Sub BtnKnownRePopulate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnKnownRePopulate.Click
        If IsProcessing = True Then Exit Sub
        IsProcessing = True
        BtnKnownPopulateList()
        IsProcessing = False
    End Sub
    ''' <summary>
    ''' Builds an ed2k link for the first selected row and puts it on the clipboard as plain text.
    ''' The database index comes from sub-item 14 of that row.
    ''' </summary>
    Private Sub LvKnownFiles_DoubleClickItem(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LvKnownFiles.DoubleClick
        'generate ed2k link and copy to clipboard
        Dim CurLink As String, MyData As DataObject
        Dim AnE2KLink As String, TempId As Integer

        If LvKnownFiles.Items.Count <= 0 Then Exit Sub
        ' This reads the row's sub-item 14 text, while the context-menu handlers further down read
        ' its Tag for the same purpose.
        TempId = CInt(LvKnownFiles.SelectedItems.Item(0).SubItems(14).Text)

        AnE2KLink = GenerateEd2kLink(TempId)

        'Stick it in the clipboard
        MyData = New DataObject
        MyData.SetData(DataFormats.Text, AnE2KLink)
        Clipboard.SetDataObject(MyData)
        LogEntry("Ed2k link generated and copied to clipboard.", True, False, "Alert..")
    End Sub
    ''' <summary>
    ''' Sorts the list on the clicked column through a ListViewSorter and logs how many ticks the
    ''' sort took.
    ''' </summary>
    Private Sub LvKnownFiles_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles LvKnownFiles.ColumnClick
        If IsProcessing Then Exit Sub
        IsProcessing = True

        'Handel a Listview column click
        Dim t As Integer
        t = GetTickCount
        Dim Bar As Object
        Bar = New ListViewSorter(e.Column, 0)

        ' Flips the remembered sort order on each click. None counts as the starting state and
        ' becomes Descending.
        Select Case LvKnownSortOrder
            Case SortOrder.Ascending
                LvKnownSortOrder = SortOrder.Descending
            Case SortOrder.Descending
                LvKnownSortOrder = SortOrder.Ascending
            Case SortOrder.None
                LvKnownSortOrder = SortOrder.Descending
        End Select

        LvKnownFiles.ListViewItemSorter = Bar
        If LvKnownFiles.ListViewItemSorter Is Nothing Then
            LvKnownFiles.ListViewItemSorter = Bar
        Else
            LvKnownFiles.Sort()
        End If
        LogEntry(CStr(GetTickCount - t), True, False, "Alert..")

        IsProcessing = False
    End Sub
    Private Sub LvKnownFiles_MouseUpEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LvKnownFiles.MouseUp
        UpdateSelCount()
    End Sub
    ''' <summary>
    ''' Maps the preset chosen in the combo to the number put in TxtSensitivity: index 0 gives 4, 1
    ''' gives 20 and 2 gives 128. Any other index leaves the textbox unchanged.
    ''' </summary>
    Private Sub CmbSensitivity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSensitivity.SelectedIndexChanged
        'Grab the selected item and put it in the number textbox thingy..
        Select Case CmbSensitivity.SelectedIndex
            Case 0
                TxtSensitivity.Text = CStr(4)
            Case 1
                TxtSensitivity.Text = CStr(20)
            Case 2
                TxtSensitivity.Text = CStr(128)
        End Select
    End Sub

    ''' <summary>
    ''' Opens the entry editor modally for the first selected row, owned by the shared form, and
    ''' disposes it once it closes. The database index comes from the row's Tag.
    ''' </summary>
    Private Sub MenuKmetEditEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetEditEntry.Click
        If LvKnownFiles.SelectedItems.Count = 0 Then Exit Sub
        FormKnownMetEditor = New clsFrmKnownMetEditor(CInt(LvKnownFiles.SelectedItems.Item(0).Tag))
        FormKnownMetEditor.ShowDialog(DefInstance)

        'wrap up
        FormKnownMetEditor.Dispose()

    End Sub

    ''' <summary>
    ''' Empties both the database and the list, then forces a garbage collection to reclaim the
    ''' memory of the entries just dropped.
    ''' </summary>
    Private Sub MenuKmetClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetClear.Click
        KnownMetDatabase.Clear()
        LvKnownFiles.Items.Clear()
        Call System.GC.Collect()
    End Sub

    ''' <summary>
    ''' Toggles the check mark only. The CRC32 and MD5 choices are not read anywhere in this code.
    ''' </summary>
    Private Sub MnuKmetChecksumCrc32_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetChecksumCrc32.Click
        CMenuKmetChecksumCrc32.Checked = Not CMenuKmetChecksumCrc32.Checked
    End Sub
    Private Sub MnuKmetChecksumMd5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetChecksumMd5.Click
        CMenuKmetChecksumMd5.Checked = Not CMenuKmetChecksumMd5.Checked
    End Sub
    ''' <summary>
    ''' All five output handlers below follow the same pattern: refuse when the list is empty or
    ''' busy, then hold IsProcessing while the writer runs.
    ''' </summary>
    Private Sub MnuKmetOutTabDelimited_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetOutTabDelimited.Click
        If LvKnownFiles.Items.Count = 0 Then LogEntry("Known.met: Nothing loaded yet.", True, False, "Alert..") : Exit Sub
        If IsProcessing Then LogEntry("Known.met Output: MetMedic currently busy.", True, False, "Alert..") : Exit Sub
        IsProcessing = True
        OutputCsv()
        IsProcessing = False
    End Sub
    Private Sub MnuKmetOutHtmlTable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetOutHtmlTable.Click
        If LvKnownFiles.Items.Count = 0 Then LogEntry("Known.met: Nothing loaded yet.", True, False, "Alert..") : Exit Sub
        If IsProcessing Then LogEntry("Known.met Output: MetMedic currently busy.", True, False, "Alert..") : Exit Sub
        IsProcessing = True
        OutputHtmlTable()
        IsProcessing = False
    End Sub
    Private Sub MnuKmetOutHtml_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetOutHtml.Click
        If LvKnownFiles.Items.Count = 0 Then LogEntry("Known.met: Nothing loaded yet.", True, False, "Alert..") : Exit Sub
        If IsProcessing Then LogEntry("Known.met Output: MetMedic currently busy.", True, False, "Alert..") : Exit Sub
        IsProcessing = True
        OutputHtml()
        IsProcessing = False
    End Sub
    Private Sub MnuKmetOutTextDos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetOutTextDos.Click
        If LvKnownFiles.Items.Count = 0 Then LogEntry("Known.met: Nothing loaded yet.", True, False, "Alert..") : Exit Sub
        If IsProcessing Then LogEntry("Known.met Output: MetMedic currently busy.", True, False, "Alert..") : Exit Sub
        IsProcessing = True
        OutputPlainDos()
        IsProcessing = False
    End Sub
    Private Sub MnuKmetOutTextUnix_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetOutTextUnix.Click
        If LvKnownFiles.Items.Count = 0 Then LogEntry("Known.met: Nothing loaded yet.", True, False, "Alert..") : Exit Sub
        If IsProcessing Then LogEntry("Known.met Output: MetMedic currently busy.", True, False, "Alert..") : Exit Sub
        IsProcessing = True
        OutputPlainUnix()
        IsProcessing = False
    End Sub

    ''' <summary>
    ''' Asks for a target file, backs up any existing file, then writes the database to it with
    ''' SaveFile, passing LvKnownFiles along.
    ''' </summary>
    Private Sub MnuKmetSaveKMet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetSaveKMet.Click
        'Save the .kmet file, again, the known type with a LOT of flags..
        'this one is all about speed.. so no inbetween shit
        If IsProcessing Then Exit Sub
        Dim SaveTarget As String
        SaveFileDialog1.Title = "Choose a name for the .met file."
        SaveFileDialog1.Filter = "Met Files (*.Met)|*.met|All Files (*.*)|*.*"
        SaveFileDialog1.FileName = "known.met"
        SaveFileDialog1.InitialDirectory = Prefs.PathLastUsedDir
        ' The overwrite prompt is turned off because BackupFile below deals with an existing
        ' target. A False result from BackupFile stops the save.
        SaveFileDialog1.OverwritePrompt = False 'We'll handle it ourselfs..

        'prefer a DestFile
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            SaveTarget = SaveFileDialog1.FileName
            Prefs.PathLastUsedDir = StripDirFromString(SaveFileDialog1.FileName)
        Else
            LogEntry("Known.met: Canceled", True, False, "Alert..")
            Exit Sub
        End If

        'backup the dest file
        If BackupFile(SaveTarget) = False Then LogEntry("Write Known.met: Backup and consequently Save Process failed or cancelled.", True, False, "Alert..") : Exit Sub

        'Back to the file
        KnownMetDatabase.SaveFile(SaveTarget, LvKnownFiles)
    End Sub
    ''' <summary>
    ''' Removing index 0 of SelectedIndices each pass works because the selection shrinks by one
    ''' after every removal. After the loop Temp is one past the number of passes, so Temp - 1 is
    ''' the count removed. Only list rows are removed here; KnownMetDatabase is not changed.
    ''' </summary>
    Private Sub MnuKmetRemoveSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetRemoveSelected.Click
        If IsProcessing Then Exit Sub
        IsProcessing = True

        'ok, lets delete the selected files and only the selected files..
        LogEntry("Known.met: Removing selected items..", True, False, "Alert..")

        Dim Temp As Integer, i As Integer
        For Temp = 1 To LvKnownFiles.SelectedItems.Count
            LvKnownFiles.Items.RemoveAt(LvKnownFiles.SelectedIndices.Item(0))
        Next
        IsProcessing = False
        LogEntry("Known.met: " & (Temp - 1) & " items removed.", True, False, "Alert..")
    End Sub
    ''' <summary>
    ''' Walks the rows by index and removes every unselected one. After a removal, i is stepped back
    ''' so the row that moved into slot i is checked next, and OldCount shrinks to match the list.
    ''' </summary>
    Private Sub MnuKmetRemoveNotSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetRemoveNotSelected.Click
        Dim i As Integer, OldCount As Integer, LastIndex As Integer

        LogEntry("Known.met: Removing unselected items..", True, False, "Alert..")

        'Wipe all items that are not selected..

        LvKnownFiles.Visible = False    'Speed increase
        OldCount = LvKnownFiles.Items.Count
        LastIndex = OldCount - 1
        Do While i < OldCount
            If LvKnownFiles.Items.Item(i).Selected = False Then
                LvKnownFiles.Items.RemoveAt(i)
                i -= 1
                OldCount -= 1
            End If
            i += 1
        Loop
        LvKnownFiles.Visible = True
        ' LastIndex - OldCount + 1 is the original count minus what is left. For example, with 10
        ' rows and 3 of them selected, OldCount ends at 3 and the log reports 9 - 3 + 1 = 7.
        LogEntry("Known.met: " & CStr((LastIndex - OldCount) + 1) & " items removed.", True, False, "Alert..")
    End Sub
    ''' <summary>
    ''' Merges a second known.met file into the current database and then rebuilds the list. It is
    ''' refused when the list is empty, so it only runs once a file has been loaded.
    ''' </summary>
    Private Sub MnuKmetAppendKMet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetAppendKMet.Click
        Dim Append As String
        If IsProcessing Then Exit Sub
        If LvKnownFiles.Items.Count = 0 Then LogEntry("Known.met: List is empty..", True, False, "Alert..") : Exit Sub

        ' The hash set is loaded only once, the first time an append runs while its upper bound is
        ' still 0.
        If HashSet.GetUpperBound(0) = 0 Then
            LoadHashSet()
        End If

        OpenFileDialog1.Title = "Locate a Known.Met file"
        OpenFileDialog1.Filter = "Met Files (*.Met)|*.met|All Files (*.*)|*.*"
        OpenFileDialog1.InitialDirectory = Prefs.PathLastUsedDir
        OpenFileDialog1.CheckFileExists = True

        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            Append = OpenFileDialog1.FileName
            Prefs.PathLastUsedDir = StripDirFromString(Append)
        Else
            LogEntry("Known.met: Append Cancelled.", True, False, "Alert..")
            Exit Sub
        End If

        IsProcessing = True

        'perform the appending
        KnownMetDatabase.MergeDupes = chkDupeMerge.Checked
        KnownMetDatabase.AppendFile(Append)

        'Bah..
        BtnKnownPopulateList()

        IsProcessing = False
    End Sub
    ''' <summary>
    ''' This handler and the two after it read the first selected row without checking that a row is
    ''' selected. An index that IsValidId rejects is ignored without any message.
    ''' </summary>
    Private Sub MnuKmetClipboardCopyFilename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetClipboardCopyFilename.Click
        Dim CopyItem As String, MyData As DataObject, TempId As Integer
        TempId = CInt(LvKnownFiles.SelectedItems.Item(0).SubItems(14).Text)

        If KnownMetDatabase.IsValidId(TempId) = False Then Exit Sub
        CopyItem = KnownMetDatabase.Item(TempId).FileName

        'Copy the whole thing to the clipboard
        MyData = New DataObject(DataFormats.Text, CopyItem)
        Clipboard.SetDataObject(MyData)

        LogEntry(CopyItem & " copied to clipboard.", True, False, "Alert..")
    End Sub
    Private Sub MnuKmetClipboardCopyLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetClipboardCopyLink.Click
        Dim CopyItem As String, MyData As DataObject, TempId As Integer
        TempId = CInt(LvKnownFiles.SelectedItems.Item(0).SubItems(14).Text)

        If KnownMetDatabase.IsValidId(TempId) = False Then Exit Sub
        ' GetLink(False) gives the plain link text, and the next handler's GetLink(True) gives the
        ' HTML form of the link.
        CopyItem = KnownMetDatabase.Item(TempId).GetLink(False)
        'Copy the whole thing to the clipboard
        MyData = New DataObject(DataFormats.Text, CopyItem)
        Clipboard.SetDataObject(MyData)

        LogEntry(CopyItem & " copied to clipboard.", True, False, "Alert..")
    End Sub
    Private Sub MnuKmetClipboardCopyHtmlLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetClipboardCopyHtmlLink.Click
        Dim CopyItem As String = "", TempId As Integer, MyData As DataObject
        TempId = CInt(LvKnownFiles.SelectedItems.Item(0).SubItems(14).Text)

        If KnownMetDatabase.IsValidId(TempId) = False Then Exit Sub
        CopyItem = KnownMetDatabase.Item(TempId).GetLink(True)
        'Copy the whole thing to the clipboard
        MyData = New DataObject(DataFormats.Text, CopyItem)
        Clipboard.SetDataObject(MyData)

        LogEntry(CopyItem & " copied to clipboard.", True, False, "Alert..")
    End Sub
    ''' <summary>
    ''' Shows the media fields of the first selected entry, followed by its unknown tags, in a
    ''' message box.
    ''' </summary>
    Private Sub MnuKmetViewTags_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetViewTags.Click
        Dim TempId As Integer = CInt(LvKnownFiles.SelectedItems.Item(0).Tag), NextTag As String, Loop2 As Integer

        If KnownMetDatabase.IsValidId(TempId) = False Then Exit Sub

        'Build a string..
        NextTag = "Media Tags" & Chr(13) & Chr(10)
        NextTag &= "===========" & Chr(13) & Chr(10)
        NextTag &= "Title: " & KnownMetDatabase.Item(TempId).Media_Title & Chr(13) & Chr(10)
        NextTag &= "Artist: " & KnownMetDatabase.Item(TempId).Media_Artist & Chr(13) & Chr(10)
        NextTag &= "Album: " & KnownMetDatabase.Item(TempId).Media_Album & Chr(13) & Chr(10)
        NextTag &= "Length: " & FormatTimeS((KnownMetDatabase.Item(TempId).Media_Length)) & Chr(13) & Chr(10)
        NextTag &= "Bitrate: " & Format_Number(KnownMetDatabase.Item(TempId).Media_Bitrate, 0) & Chr(13) & Chr(10)
        NextTag &= "Codec: " & KnownMetDatabase.Item(TempId).Media_Codec & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        NextTag &= "Number of tags: " & KnownMetDatabase.Item(TempId).UnknownTags.Count.ToString() & Chr(13) & Chr(10)
        NextTag &= "===================" & Chr(13) & Chr(10)
        Loop2 = KnownMetDatabase.Item(TempId).UnknownTags.Count
        ' TempId is reused as the loop counter, so inside the loop the entry is fetched again
        ' through the row's Tag. UnknownTags is read from index 1 through Count.
        For TempId = 1 To Loop2
            NextTag &= KnownMetDatabase.Item(CInt(LvKnownFiles.SelectedItems.Item(0).Tag)).UnknownTags.Item(TempId).ToString & Chr(13) & Chr(10)
        Next

        Result = MessageBox.Show(NextTag, "List of unhandled or unidentified tags", MessageBoxButtons.OK, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
    End Sub

    ''' <summary>
    ''' Asks for two targets, one for entries whose files were found and one for missing entries,
    ''' and backs up each of them. Cancelling either dialog, or a failed backup, stops the split
    ''' before SplitFile runs.
    ''' </summary>
    Private Sub MnuKmetAutoSplit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetAutoSplit.Click
        Dim Dest1, Dest2 As String
        'Save the .kmet file, again, the known type with a LOT of flags..
        'this one is all about speed.. so no inbetween shit
        If IsProcessing Then Exit Sub

        'Set the destination!
        SaveFileDialog1.Title = "Choose a name for the .met file containing found files."
        SaveFileDialog1.Filter = "Met Files (*.Met)|*.met|All Files (*.*)|*.*"
        SaveFileDialog1.FileName = "Known_found.met"
        SaveFileDialog1.InitialDirectory = Prefs.PathLastUsedDir
        SaveFileDialog1.OverwritePrompt = False 'We'll handle it ourselfs..

        'prefer a DestFile
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dest1 = SaveFileDialog1.FileName
            Prefs.PathLastUsedDir = StripDirFromString(SaveFileDialog1.FileName)
        Else
            LogEntry("Known.met: Canceled", True, False, "Alert..")
            Exit Sub
        End If

        'backup the dest file
        If BackupFile(Dest1) = False Then LogEntry("Write Known.met: Backup and consequently Save Process failed or cancelled.", True, False, "Alert..") : Exit Sub

        'Set the destination for the unfound file
        SaveFileDialog1.Title = "Choose a name for the .met file containing Missing files."
        SaveFileDialog1.Filter = "Met Files (*.Met)|*.met|All Files (*.*)|*.*"
        SaveFileDialog1.FileName = "Known_missing.met"
        SaveFileDialog1.InitialDirectory = Prefs.PathLastUsedDir
        SaveFileDialog1.OverwritePrompt = False 'We'll handle it ourselfs..

        'prefer a DestFile
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dest2 = SaveFileDialog1.FileName
            Prefs.PathLastUsedDir = StripDirFromString(SaveFileDialog1.FileName)
        Else
            LogEntry("Known.met: Canceled", True, False, "Alert..")
            Exit Sub
        End If

        'backup the dest file
        If BackupFile(Dest2) = False Then LogEntry("Write Known.met: Backup and consequently Save Process failed or cancelled.", True, False, "Alert..") : Exit Sub

        'Back to the file
        KnownMetDatabase.SplitFile(Dest1, Dest2)
    End Sub
    ''' <summary>
    ''' Starts each selected entry's link through the system shell, reusing one Process object and
    ''' changing only its FileName between starts. A failure on one entry is logged with its link,
    ''' and the loop moves on to the next entry.
    ''' </summary>
    Private Sub MnuKmetShellSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetShellSelected.Click
        Dim ShellObject As New System.Diagnostics.Process, Loop1 As Integer, Loop2 As Integer, LinkRaw As String
        For Loop2 = 0 To LvKnownFiles.SelectedItems.Count - 1
            Try
                ' With Option Strict Off, the Tag object is converted to Integer implicitly.
                Loop1 = LvKnownFiles.SelectedItems.Item(Loop2).Tag
                If KnownMetDatabase.IsValidId(Loop1) = False Then Continue For
                LinkRaw = KnownMetDatabase.Item(Loop1).GetLink(False)
                If IniVerbose Then LogEntry("CMenuKmetShellSelected_Click: Link: " & LinkRaw, True, False, "Alert..")
                ShellObject.EnableRaisingEvents = False
                ShellObject.StartInfo.FileName = LinkRaw
                ShellObject.Start()
            Catch MyExp As Exception
                LogEntry("CMenuKmetShellSelected_Click: Link:" & LinkRaw & vbNewLine & "Exception Caught: " & MyExp.ToString, True, False, "Alert..")
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Converts the first selected known.met entry into a new part.met file, then switches to the
    ''' repair screen with the path fields already filled in.
    ''' </summary>
    Private Sub MnuKmetExportPmet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetExportPmet.Click
        Dim TempPartMet As New ClsPartMetRecord, Loop1 As Integer, FinalSave As String

        Loop1 = CInt(LvKnownFiles.SelectedItems.Item(0).Tag)
        If KnownMetDatabase.IsValidId(Loop1) = False Then Exit Sub

        '7-10-2006; We want to be sure at some point that the selected file has readable size, else well get errors
        '7-10-2006; We do not need to take any direct action here; file size checks will be done in the UI

        'Get the destinationpath
        SaveFileDialog1.Title = "Choose a name for this Part.Met file."
        SaveFileDialog1.Filter = "Met Files (*.Met)|*.met|All Files (*.*)|*.*"
        SaveFileDialog1.FileName = "000.part.met"
        SaveFileDialog1.InitialDirectory = Prefs.PathLastUsedDir
        ' Here the dialog asks before overwriting, and the return value of BackupFile is not
        ' checked, so the export goes ahead whatever the backup does.
        SaveFileDialog1.OverwritePrompt = True

        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            FinalSave = SaveFileDialog1.FileName

            'Save the lastused stuff
            Prefs.PathLastUsedDir = StripDirFromString(SaveFileDialog1.FileName)
        Else
            LogEntry("CMenuKmetExportPmet_Click: Save Canceled", True, False, "Alert..")
            Exit Sub
        End If

        'backup the dest file if needed..
        If IniVerbose Then LogEntry("CMenuKmetExportPmet.Click: Backing up file if needed: " & FinalSave, True, False, "Alert..")
        BackupFile(FinalSave)

        'Transmogrification!!
        If IniVerbose Then LogEntry("CMenuKmetExportPmet.Click: Transmogrifying the Known.met entry..", True, False, "Alert..")
        TempPartMet.ImportKnownMet(KnownMetDatabase.Item(Loop1), FinalSave)

        'Save and load
        If IniVerbose Then LogEntry("CMenuKmetExportPmet.Click: Writing the new part.met file: " & FinalSave, True, False, "Alert..")
        TempPartMet.WriteFile(FinalSave, 1)

        If IniVerbose Then LogEntry("CMenuKmetExportPmet.Click: Updating repair window with paths.", True, False, "Alert..")
        'Populate these controls..
        TxtPartMet.Text = FinalSave
        ' A download entry supplies its own Path as the part name. Otherwise the last four
        ' characters of the target are dropped, so "000.part.met" becomes "000.part".
        If KnownMetDatabase.Item(Loop1).IsDownload Then
            TxtPartName.Text = KnownMetDatabase.Item(Loop1).Path
        Else
            TxtPartName.Text = FinalSave.Remove(FinalSave.Length - 4, 4)
        End If

        'Load this shit into the other screen..
        FrameKnown.Visible = False
        FrmRepair.Visible = True

        BtnDownloadsRepair.Focus()
    End Sub
    ''' <summary>
    ''' The two save-option toggles write straight into Prefs. The popup handler below re-syncs the
    ''' check marks from Prefs whenever the menu opens.
    ''' </summary>
    Private Sub MnuKmetWriteFloatTags_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetWriteFloatTags.Click
        CMenuKmetWriteFloatTags.Checked = Not CMenuKmetWriteFloatTags.Checked
        Prefs.OptionsWriteFloatTags = CMenuKmetWriteFloatTags.Checked
    End Sub
    Private Sub MnuKmetExcludePartHistory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetExcludePartHistory.Click
        CMenuKmetExcludePartHistory.Checked = Not CMenuKmetExcludePartHistory.Checked
        ' The menu item shows exclusion, so the stored preference is its inverse. A checked item
        ' means part history is not written.
        Prefs.KnownMetWritePartHistory = Not CMenuKmetExcludePartHistory.Checked
    End Sub

    Private Sub MnuKmetSaveOptions_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetSaveOptions.Popup
        CMenuKmetWriteFloatTags.Checked = Prefs.OptionsWriteFloatTags
        CMenuKmetExcludePartHistory.Checked = Not Prefs.KnownMetWritePartHistory
    End Sub

    ''' <summary>
    ''' Shows the checksum options dialog modally, then writes the SFV output in the mode stored in
    ''' Prefs. Prefs is read after the dialog closes, so any changes the dialog makes to these
    ''' settings take effect here.
    ''' </summary>
    Private Sub MnuKmetOutSfv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetOutSfv.Click
        If LvKnownFiles.Items.Count = 0 Then LogEntry("Known.met: Nothing loaded yet.", True, False, "Alert..") : Exit Sub
        If IsProcessing Then LogEntry("Known.met Output: MetMedic currently busy.", True, False, "Alert..") : Exit Sub
        IsProcessing = True

        FormChecksum = New clsFrmChecksum(Prefs.OutputSfvAutomatic, Prefs.OutputSfvSelectedOnly)
        FormChecksum.ShowDialog(DefInstance)

        'wrap up
        FormChecksum.Dispose()

        ' The first two arguments come from the mode: 8.3 passes True, True; long names pass
        ' False, True; path passes False, False. A mode that matches none of the three writes
        ' nothing.
        Select Case Prefs.OutputSfvMode
            Case OutputSfvType.m8_3 'NOTE: A best guess for the main kmet is preferred, so filename detection and actual file existance should be recorded..
                OutputSfv(True, True, Prefs.OutputSfvSelectedOnly)
            Case OutputSfvType.mLongFN
                OutputSfv(False, True, Prefs.OutputSfvSelectedOnly)
            Case OutputSfvType.mPath
                OutputSfv(False, False, Prefs.OutputSfvSelectedOnly)
        End Select

        IsProcessing = False
    End Sub
    Private Sub MnuKmetOutSfvOptionsAutomatic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetOutSfvOptionsAutomatic.Click
        CMenuKmetOutSfvOptionsAutomatic.Checked = Not CMenuKmetOutSfvOptionsAutomatic.Checked
        Prefs.OutputSfvAutomatic = CMenuKmetOutSfvOptionsAutomatic.Checked
    End Sub
    Private Sub MnuKmetOutSfvOptionsSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetOutSfvOptionsSelected.Click
        CMenuKmetOutSfvOptionsSelected.Checked = Not CMenuKmetOutSfvOptionsSelected.Checked
        Prefs.OutputSfvSelectedOnly = CMenuKmetOutSfvOptionsSelected.Checked
    End Sub
    ''' <summary>
    ''' These three handlers act as a radio group. Each one checks its own item, clears the other
    ''' two and stores the matching mode in Prefs.
    ''' </summary>
    Private Sub MnuKmetOutSfvOptions8_3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetOutSfvOptions8_3.Click
        CMenuKmetOutSfvOptions8_3.Checked = True
        CMenuKmetOutSfvOptionsLongFN.Checked = False
        CMenuKmetOutSfvOptionsPath.Checked = False
        Prefs.OutputSfvMode = OutputSfvType.m8_3
    End Sub
    Private Sub MnuKmetOutSfvOptionsLongFN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetOutSfvOptionsLongFN.Click
        CMenuKmetOutSfvOptions8_3.Checked = False
        CMenuKmetOutSfvOptionsLongFN.Checked = True
        CMenuKmetOutSfvOptionsPath.Checked = False
        Prefs.OutputSfvMode = OutputSfvType.mLongFN
    End Sub
    Private Sub MnuKmetOutSfvOptionsPath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetOutSfvOptionsPath.Click
        CMenuKmetOutSfvOptions8_3.Checked = False
        CMenuKmetOutSfvOptionsLongFN.Checked = False
        CMenuKmetOutSfvOptionsPath.Checked = True
        Prefs.OutputSfvMode = OutputSfvType.mPath
    End Sub

#End Region

End Class
