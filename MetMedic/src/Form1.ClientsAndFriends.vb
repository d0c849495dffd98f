' Handles the clients and friends pages of the form. It loads a credit database file into
' ClientDatabase and shows it in LvClients, writes the rows still in that list back to a file, and
' reads a friends file into FriendList and LvFriends. ClientDatabase.List and FriendList are used
' from index 1, so an upper bound of 0 means empty. Each list row keeps its record number in its
' last column and in its Tag, so edits to the list map back to records. Most handlers check the
' shared IsProcessing flag and return at once while a load, sort or removal runs. Option Compare
' Text makes string comparisons with = case-insensitive here, including the file-name and
' client-type checks.
Option Compare Text

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region

#Region " CLIENTS "

    'The following functions concern clients.met

    Private Sub BtnClientsPopulateList()

        'PURPOSE: Populates the LvClients Listview with the client database..

        Dim NewItem() As ListViewItem
        Dim TotalUpload, TotalDownload As Long
        Dim ClientsTotal As Integer
        Dim ClientsEmule As Integer
        Dim ClientsEDon As Integer
        Dim ClientsMlDon As Integer
        Dim IsFriend As Boolean
        Dim I, X, Y As Integer
        Dim CrScore, RevScore As Single
        Dim Comment As String

        ' The sorter is removed before filling so rows are not re-sorted as they arrive; a column
        ' click installs a new one.
        LvClients.Items.Clear()
        LvClients.ListViewItemSorter = Nothing
        ' List is filled from index 1, so its upper bound equals the number of clients and slot 0
        ' is never shown.
        ClientsTotal = ClientDatabase.List.GetUpperBound(0)
        ReDim NewItem(ClientsTotal - 1)
        InitProgressBar(Nothing)

        For I = 0 To ClientsTotal - 1
            X = I + 1
            NewItem(I) = New ListViewItem
            NewItem(I).Text = BytestoString(ClientDatabase.List(X).UserHash)

            ' A value above 250 in either Hi counter marks the record as damaged. It gets
            ' placeholder text and zero scores but still carries its record number in column 8 and
            ' in Tag, so it can still be written back.
            If ClientDatabase.List(X).UploadedHi > 250 Or ClientDatabase.List(X).DownloadedHi > 250 Then

                'Corrupt entry
                NewItem(I).SubItems.Add("Corrupt")
                NewItem(I).SubItems.Add("Entry!")
                NewItem(I).SubItems.Add("0")
                NewItem(I).SubItems.Add("0")
                NewItem(I).SubItems.Add("")
                NewItem(I).SubItems.Add("Corrupt!")
                NewItem(I).SubItems.Add("")
                NewItem(I).SubItems.Add(X.ToString)
                NewItem(I).Tag = X

                ' Damaged rows are only coloured when the clients colour preference is on.
                If Prefs.ListColourClientsMet = True Then
                    NewItem(I).ImageIndex = 8
                    NewItem(I).ForeColor = System.Drawing.Color.DarkGreen
                End If

            Else

                NewItem(I).SubItems.Add(FormatFileSize(ClientDatabase.List(X).Uploaded))
                NewItem(I).SubItems.Add(FormatFileSize(ClientDatabase.List(X).Downloaded))
                ' The credit and reverse scores are each kept in a variable because they also
                ' drive the row colour below.
                CrScore = GetScore(X)
                NewItem(I).SubItems.Add(Format_Number(CrScore, 2))
                RevScore = GetRevScore(X)
                NewItem(I).SubItems.Add(Format_Number(RevScore, 2))

                ' Linear search of ClientFriends from index 1. Exit For leaves Y on the matching
                ' friend, and the name lookup below relies on that. With no match IsFriend stays
                ' False and Y is not read.
                IsFriend = False
                For Y = 1 To ClientFriendCount
                    If ClientDatabase.List(X).UserHash = ClientFriends(Y).Id Then
                        IsFriend = True
                        Exit For
                    End If
                Next

                If IsFriend Then
                    NewItem(I).SubItems.Add(ClientFriends(Y).Name)
                Else
                    NewItem(I).SubItems.Add("")
                End If

                ' The returned text fills the column and also picks the icon and the per-type
                ' tally below.
                Comment = GetClientVersion(ClientDatabase.List(X).UserHash)

                NewItem(I).SubItems.Add(Comment)

                ' A LastSeen of 0 is shown as a blank cell rather than passed to FormatTime.
                If ClientDatabase.List(X).LastSeen = 0 Then
                    NewItem(I).SubItems.Add("")
                Else
                    NewItem(I).SubItems.Add(FormatTime(ClientDatabase.List(X).LastSeen, -1))
                End If

                ' Column 8 holds the record number. MnuClientsWrite_Click reads SubItems(8) to
                ' find which record to write, so the column order above must stay in step with it.
                NewItem(I).SubItems.Add(X.ToString)

                NewItem(I).Tag = X

                If Prefs.ListColourDownloads = True Then

                    ' Red grows with the reverse score and blue with the credit score, mapping 1
                    ' to 0 and 10 to 255. For example, a credit score of 5.5 gives 255 * 4.5 / 9 =
                    ' 127.5, which CByte rounds to 128.
                    NewItem(I).ForeColor = Drawing.Color.FromArgb(CByte(255 * ((RevScore - 1) / 9)), 0, CByte(255 * ((CrScore - 1) / 9)))

                End If

                ' If a Long sum overflows, both totals restart at zero and later records keep
                ' adding from there.
                Try
                    TotalUpload = TotalUpload + ClientDatabase.List(X).Uploaded
                    TotalDownload = TotalDownload + ClientDatabase.List(X).Downloaded
                Catch
                    TotalUpload = 0
                    TotalDownload = 0
                End Try

                ' A friend icon takes precedence, so friends are not counted in any of the three
                ' client-type tallies.
                If IsFriend = True Then
                    NewItem(I).ImageIndex = 4

                ElseIf Comment = "EDonkey" Then
                    NewItem(I).ImageIndex = 5
                    ClientsEDon = ClientsEDon + 1

                ElseIf Comment = "MLDonkey" Then
                    NewItem(I).ImageIndex = 6
                    ClientsMlDon = ClientsMlDon + 1

                ElseIf Comment = "eMule" Then
                    NewItem(I).ImageIndex = 7
                    ClientsEmule = ClientsEmule + 1
                End If

            End If
            ' Progress runs from 0 toward 1 as I / ClientsTotal; the final 1 is set after the
            ' loop.
            UpdateProgressBar(I / ClientsTotal)
        Next

        LogEntry("Clients.met: Adding array to listview now..", True, False, "Alert..")
        ' All rows are added in one call. The array is then shrunk so it does not keep a second
        ' reference to every row.
        LvClients.Items.AddRange(NewItem)
        ReDim NewItem(0)

        UpdateProgressBar(1)

        CmbClientDetails.Items.Clear()
        CmbClientDetails.Text = "Client details"

        ' Percentages divide by all clients, including damaged rows and friends. For example, 150
        ' of 600 gives 25.0%.
        CmbClientDetails.Items.Add("eMule: " & Format_Number(ClientsEmule, 0) & " (" & Format_Number(100 * (ClientsEmule / ClientsTotal), 1) & "%)")
        CmbClientDetails.Items.Add("eDonkey: " & Format_Number(ClientsEDon, 0) & " (" & Format_Number(100 * (ClientsEDon / ClientsTotal), 1) & "%)")
        CmbClientDetails.Items.Add("MlDonkey: " & Format_Number(ClientsMlDon, 0) & " (" & Format_Number(100 * (ClientsMlDon / ClientsTotal), 1) & "%)")

        Label1.Text = "Total Clients: " & Format_Number(ClientsTotal, 0)
        Label2.Text = "Total Up: " & FormatFileSize(TotalUpload)
        Label3.Text = "Total Down: " & FormatFileSize(TotalDownload)

    End Sub

    ''' <summary>
    ''' Each click builds a new sorter for the clicked column and re-sorts the whole list.
    ''' </summary>
    Private Sub LvClients_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles LvClients.ColumnClick

        If IsProcessing = True Then Exit Sub

        IsProcessing = True

        Dim Sorter As Object = New ListViewSorter(e.Column, 1)

        ' The stored order flips on every click, and the first click from None goes to Descending.
        Select Case LvClientSortOrder
            Case System.Windows.Forms.SortOrder.Ascending
                LvClientSortOrder = System.Windows.Forms.SortOrder.Descending
            Case System.Windows.Forms.SortOrder.Descending
                LvClientSortOrder = System.Windows.Forms.SortOrder.Ascending
            Case System.Windows.Forms.SortOrder.None
                LvClientSortOrder = System.Windows.Forms.SortOrder.Descending
        End Select

        Me.LvClients.ListViewItemSorter = Sorter
        If Me.LvClients.ListViewItemSorter Is Nothing Then
            Me.LvClients.ListViewItemSorter = Sorter
        Else
            Me.LvClients.Sort()
        End If

        IsProcessing = False

    End Sub

    ''' <summary>
    ''' The selection count is refreshed after mouse selection.
    ''' </summary>
    Private Sub LvClients_MouseUpUpEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LvClients.MouseUp
        UpdateSelCount()
    End Sub

    Private Sub LvClients_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvClients.SelectedIndexChanged
        ' Skipped while removals run, since each RemoveAt changes the selection.
        If IsProcessing = True Then Exit Sub
        UpdateSelCount()
    End Sub

    ''' <summary>
    ''' Reads another credit file into the existing ClientDatabase and then rebuilds the whole list
    ''' from it.
    ''' </summary>
    Private Sub MnuClientsAppend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuClientsAppend.Click

        If IsProcessing = True Then Exit Sub

        OpenFileDialog1.Title = "Locate the Clients.Met file"
        OpenFileDialog1.Filter = "Met Files (*.Met)|*.met|All Files (*.*)|*.*"
        OpenFileDialog1.InitialDirectory = Prefs.PathLastUsedDir

        Dim ClientFilePath As String
        Dim LoadResult As Integer
        OpenFileDialog1.CheckFileExists = True

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ClientFilePath = OpenFileDialog1.FileName
            Prefs.PathLastUsedDir = StripDirFromString(ClientFilePath)
        Else
            LogEntry("Clients.met: Load canceled or bad file", True, False, "Alert..")
            Exit Sub
        End If

        ' Parsed as (name = "clients.met") = False, so the warning appears for any other file
        ' name. Because ToLower is applied, any capitalisation of that name passes.
        If StripFileNameFromString(ClientFilePath).ToLower = "clients.met" = False Then

            Result = MessageBox.Show("Warning. You are supposed to locate the clients.met file. Any other files will make the program crash. You can try anyway, if you know what youre doing." & vbCrLf & "Want to open this file anyway?", "Carefull now..", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

            ' Result holds the dialog answer; No has the same value in DialogResult and
            ' MsgBoxResult.
            If Result = MsgBoxResult.No Then
                LogEntry("Clients.met: Thought better of it..", True, False, "Alert..")
                Exit Sub
            End If

        End If

        IsProcessing = True
        LogEntry("Clients.met: Appending " & ClientFilePath & " file..", True, False, "Alert..")

        ' Only results 0 and 1 are reported; any other result falls through, and the list is still
        ' rebuilt.
        LoadResult = ReadClientMetFile(ClientDatabase, ClientFilePath)

        Select Case LoadResult

            Case 0
                LogEntry("Clients.met: Client file loaded. " & ClientDatabase.List.GetUpperBound(0) & " Clients in database. Adding to listView.", True, False, "Alert..")
            Case 1
                Result = MessageBox.Show("Clients.met: Could not find file: " & ClientFilePath, "Carefull now..", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

        End Select

        LogEntry("Clients.met: RePopulating listview..", True, False, "Alert..")

        BtnClientsPopulateList()

        UpdateCount()
        LogEntry("Clients.met: All Done.", True, False, "Alert..")

        IsProcessing = False

    End Sub

    ''' <summary>
    ''' Writes a new credit file from the rows currently in LvClients, in their displayed order.
    ''' </summary>
    Private Sub MnuClientsWrite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuClientsWrite.Click

        If IsProcessing = True Then Exit Sub

        Dim NewFilePath As String
        ' The count comes from the list, not the database, so rows removed from the list are left
        ' out of the file.
        Dim RecordCount As Integer = LvClients.Items.Count
        Dim FileHandle As Integer
        Dim I As Integer

        If RecordCount = 0 Then
            LogEntry("Write Clients.met: List is empty..", True, False, "Alert..")
            Exit Sub
        End If

        SaveFileDialog1.Title = "Choose a name for the .met file."
        SaveFileDialog1.Filter = "Met Files (*.Met)|*.met|All Files (*.*)|*.*"
        SaveFileDialog1.FileName = "clients.met"
        SaveFileDialog1.InitialDirectory = Prefs.PathLastUsedDir
        ' No overwrite prompt is shown. If BackupFile returns False, nothing is written.
        SaveFileDialog1.OverwritePrompt = False

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            NewFilePath = SaveFileDialog1.FileName
            Prefs.PathLastUsedDir = StripDirFromString(SaveFileDialog1.FileName)
        Else
            LogEntry("Write Clients.met: Canceled", True, False, "Alert..")
            Exit Sub
        End If

        If BackupFile(NewFilePath) = False Then
            LogEntry("Write Clients.met: Backup and consequently Save Process failed or cancelled.", True, False, "Alert..")
            Exit Sub
        End If

        Try
            ' File layout: the database version, then the row count as an Integer, then one record
            ' per row via WriteClient.
            FileHandle = FreeFile()
            FileOpen(FileHandle, NewFilePath, OpenMode.Binary)
            FilePut(FileHandle, ClientDatabase.Version)
            FilePut(FileHandle, RecordCount)
            InitProgressBar(Nothing)
            For I = 0 To RecordCount - 1
                UpdateProgressBar(I / RecordCount)
                ' The record number comes from column 8 of each row, so a sorted list writes
                ' records in sorted order.
                WriteClient(CInt(LvClients.Items(I).SubItems(8).Text), FileHandle)
            Next
            LogEntry("Write Clients.met: Client.met file written! " & I.ToString & " leechers saved.", True, False, "Alert..")
        Catch ex As Exception
            RecordException("CMenuClientsWrite_Click", ex, "none")
        End Try
        ' The close runs after both success and a caught exception.
        FileClose(FileHandle)
    End Sub

    Private Sub MnuClientsOutCsv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuClientsOutCsv.Click
        OutputModule.OutputClientCsv()
    End Sub

    ''' <summary>
    ''' Removes the selected rows from the list only; ClientDatabase keeps the records, but a later
    ''' write omits them.
    ''' </summary>
    Private Sub MnuClientsRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuClientsRemove.Click

        If IsProcessing = True Then Exit Sub

        Dim I As Integer

        IsProcessing = True

        ' The first selected index is removed each pass, since removal shifts the rest. Selecting
        ' 3 rows gives 3 passes.
        For I = 1 To LvClients.SelectedItems.Count
            LvClients.Items.RemoveAt(LvClients.SelectedIndices(0))
        Next

        IsProcessing = False

        LogEntry("Clients.met: " & I - 1 & " items removed.", True, False, "Alert..")

    End Sub

    ''' <summary>
    ''' Gives every record the same block of zero-valued extra bytes.
    ''' </summary>
    Private Sub MnuClientsCreateExtended_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuClientsCreateExtended.Click

        Dim InputText As String = ""
        Dim ExtraBytes, RecordId As Integer

        ExtraBytes = 0
        RecordId = 0

        InputText = InputBox("This allows you to append bytes to the default credit structure in this clients.met file. This is usefull for mods which impliment an extended structure, and dont import clients.met files, leaving them corrupted." & vbCrLf & "Enter extra bytes required: (Lovelace Anti-Credit Theft: 16 bytes)", "Create extended structure..", "0")

        ExtraBytes = 0
        ' Text that cannot be converted leaves ExtraBytes at 0, and the method then exits without
        ' a message.
        Try
            ExtraBytes = CInt(InputText)
        Catch
        End Try

        If ExtraBytes < 0 Or ExtraBytes > 100 Then
            Result = MessageBox.Show("Thats absurd!", "Bad value.", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Nothing is done for zero bytes or an empty database.
        If ExtraBytes = 0 Or ClientDatabase.List.GetUpperBound(0) = 0 Then Exit Sub

        ' Two zero characters per byte are passed to StringtoBytes, so 16 bytes start as 32
        ' characters.
        InputText = StringtoBytes(New String("0", (ExtraBytes * 2)))
        For RecordId = 1 To ClientDatabase.List.GetUpperBound(0)
            ClientDatabase.List(RecordId).ExtendedBytes = InputText
        Next

        LogEntry("Clients.met: " & ExtraBytes.ToString & " bytes added to each structure. Make sure this data can be saved. (Right click menu -> Save options", True, False, "Alert..")

    End Sub

    Private Sub MnuClientsWriteExtended_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuClientsWriteExtended.Click
        ' Flips the checked state of the menu item on each click.
        CMenuClientsWriteExtended.Checked = Not CMenuClientsWriteExtended.Checked
    End Sub

    Private Sub MnuClientsClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuClientsClear.Click

        ' Resets the database to one unused slot 0, which the rest of the code reads as an empty
        ' database.
        ClientDatabase.List = Nothing
        ReDim ClientDatabase.List(0)
        ClientDatabase.Version = 0
        ClientDatabase.HasRSAKey = False
        ClientDatabase.ExtendedDataCount = 0
        LvClients.Items.Clear()
        System.GC.Collect()

    End Sub

#End Region

#Region " FRIENDS "

    ''' <summary>
    ''' Each of these three handlers opens a fixed web address with the system's default handler.
    ''' </summary>
    Private Sub LnkVideoLan_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://www.videolan.org")
    End Sub
    Private Sub LnkAviPreview_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://www.avipreview.com")
    End Sub
    Private Sub LnkAviPreviewC_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://www.previewtool.example/")
    End Sub

    ''' <summary>
    ''' Works like the clients column click, but with 3 as the sorter's second argument and its own
    ''' stored sort order.
    ''' </summary>
    Private Sub LvFriends_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles LvFriends.ColumnClick

        If IsProcessing = True Then Exit Sub

        Dim Sorter As Object = New ListViewSorter(e.Column, 3)

        IsProcessing = True

        Select Case LvFriendSortOrder
            Case System.Windows.Forms.SortOrder.Ascending
                LvFriendSortOrder = System.Windows.Forms.SortOrder.Descending
            Case System.Windows.Forms.SortOrder.Descending
                LvFriendSortOrder = System.Windows.Forms.SortOrder.Ascending
            Case System.Windows.Forms.SortOrder.None
                LvFriendSortOrder = System.Windows.Forms.SortOrder.Descending
        End Select

        Me.LvFriends.ListViewItemSorter = Sorter
        If Me.LvFriends.ListViewItemSorter Is Nothing Then
            Me.LvFriends.ListViewItemSorter = Sorter
        Else
            Me.LvFriends.Sort()
        End If

        IsProcessing = False

    End Sub

    Private Sub LvFriends_MouseUpUpEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LvFriends.MouseUp
        UpdateSelCount()
    End Sub

    ''' <summary>
    ''' Reads the friends file named in CmbMainPath into FriendList, then fills LvFriends with one
    ''' row per friend.
    ''' </summary>
    Private Sub BtnFriendsProcessFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFriendsProcessFile.Click

        If IsProcessing = True Then Exit Sub

        Dim Header As Byte
        Dim FileHandle As Integer
        Dim I As Integer
        Dim FriendEntry As ListViewItem
        Dim TmpStr As String

        'Check file is there!
        If System.IO.File.Exists(CmbMainPath.Text) = False Then
            LogEntry("Friends: File not found.", True, False, "Alert..")
            Exit Sub
        End If

        'Check we have correct file..
        If StripFileNameFromString(CmbMainPath.Text).ToLower = "emfriends.met" = False Then

            ' As with the clients file, the warning appears for any file name other than
            ' emfriends.met, in any capitalisation.
            Result = MessageBox.Show("Warning. You are supposed to locate the EmFriends.met file. Any other files will make the program crash. You can try anyway, if you know what youre doing." & vbCrLf & "Want to open this file anyway?", "Carefull now..", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

            If Result = MsgBoxResult.No Then
                LogEntry("Friends.met: Thought better of it..", True, False, "Alert..")
                Exit Sub
            End If

        End If

        Try

            IsProcessing = True

            LogEntry("Friends: Opening " & CmbMainPath.Text, True, False, "Alert..")
            FileHandle = FreeFile()
            FileOpen(FileHandle, CmbMainPath.Text, OpenMode.Binary, OpenAccess.Read)

            ' The first byte must match MetVersion.Friends; otherwise the file is closed and the
            ' load stops before the list is touched.
            FileGet(FileHandle, Header)

            If Header <> MetVersion.Friends Then
                FileClose(FileHandle)
                Result = MsgBox("Wrong Version", MsgBoxStyle.Exclamation, "Damn")
                LogEntry("Friends: Bad file version, load aborted.", True, False, "Alert..")
                IsProcessing = False
                Exit Sub
            End If

            ' FriendList is rebuilt with FriendCount + 1 slots so that friends occupy indexes 1
            ' through FriendCount.
            FriendList = Nothing
            FileGet(FileHandle, FriendCount)
            ReDim FriendList(FriendCount)
            InitProgressBar(Nothing)

            LogEntry("Friends: Processing file. " & FriendCount & " entries...", True, False, "Alert..")

            For I = 1 To FriendCount
                ' RipFriends reads one record from the current file position, so the records must
                ' be read in order.
                FriendList(I) = RipFriends(FileHandle)
                UpdateProgressBar(I / FriendCount)
            Next

            LvFriends.Items.Clear()
            LvFriends.ListViewItemSorter = Nothing

            LogEntry("Friends: Adding to ListView..", True, False, "Alert..")

            For I = 1 To FriendCount

                ' Tag and the last column hold the FriendList index of each row.
                FriendEntry = New ListViewItem(FriendList(I).Name)

                FriendEntry.Text = FriendList(I).Name
                FriendEntry.SubItems.Add(BytestoString(FriendList(I).Id))
                FriendEntry.SubItems.Add(SwitchIp(FriendList(I).LastIp))
                FriendEntry.SubItems.Add(FriendList(I).LastPort)
                FriendEntry.SubItems.Add(FormatTime(FriendList(I).LastSeen, -1))
                FriendEntry.SubItems.Add(FormatTime(FriendList(I).LastChatted, -1))
                FriendEntry.SubItems.Add(I)

                FriendEntry.Tag = I

                LvFriends.Items.Add(FriendEntry)

            Next

            UpdateCount()

            LogEntry("Friends: Processing Complete. You now have " & FriendCount & " friends..", True, False, "Alert..")

        Catch

            ' On any error, the error number, description and source are logged and shown.
            ' IsProcessing is still reset below.
            TmpStr = "Friends: There was an error processing this .met file." & vbCrLf & _
                        "No: " & Err.Number & vbCrLf & _
                        "Description: " & Err.Description & vbCrLf & _
                        "Source: " & Err.Source
            LogEntry(TmpStr, True, False, "Alert..")
            Result = MsgBox(TmpStr, MsgBoxStyle.Critical, "Damn.")

        End Try

        ' The close failure is swallowed, since after an error the handle may not be open.
        Try
            FileClose(FileHandle)
        Catch
        End Try

        IsProcessing = False


    End Sub

    Private Sub MnuFriendsRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuFriendsRemove.Click

        If IsProcessing = True Then Exit Sub

        Dim I As Integer

        IsProcessing = True

        ' As with clients, the first selected row is removed each pass, and I - 1 afterwards is
        ' the count. FriendList itself is not changed.
        For I = 1 To LvFriends.SelectedItems.Count
            LvFriends.Items.RemoveAt(LvFriends.SelectedIndices(0))
        Next

        IsProcessing = False

        LogEntry("Friends: Removed " & I - 1 & " Friends from list.", True, False, "Alert..")

    End Sub

#End Region

End Class
