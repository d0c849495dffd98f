' Loads, edits and saves the server and client lists behind the main form. A server.met file is
' parsed into the shared ServerBase array starting at index 1 and shown in LvServer, where each
' row stores its ServerBase index in subitem 12 and in Tag. The menu handlers use that index to
' map a row back to its entry when it is edited, copied or saved. The mouse handler sets SelServer
' and SelServerList, and the context-menu handlers read them. IsProcessing blocks re-entry while a
' load, sort or save is running. Loading clients.met also merges an optional emfriends.met from
' the same folder with FriendList.
Option Compare Text
Option Explicit On

Imports System.IO
Imports System.Math
Imports MetMedic.NumberOperations
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Only the item that matches the current Prefs mode is set to checked here; the other mode
	''' items are not cleared.
	''' </summary>
	Private Sub MnuKmetOutSfvOptions_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetOutSfvOptions.Popup
        Select Case Prefs.OutputSfvMode
            Case OutputSfvType.m8_3
                CMenuKmetOutSfvOptions8_3.Checked = True
            Case OutputSfvType.mLongFN
                CMenuKmetOutSfvOptionsLongFN.Checked = True
            Case OutputSfvType.mPath
                CMenuKmetOutSfvOptionsPath.Checked = True
        End Select
        CMenuKmetOutSfvOptionsSelected.Checked = Prefs.OutputSfvSelectedOnly
        CMenuKmetOutSfvOptionsAutomatic.Checked = Prefs.OutputSfvAutomatic
	End Sub
	Private Sub MnuKmetGenChkSum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetGenChkSum.Click
		FormChecksum = New clsFrmChecksum(False, False)
		FormChecksum.ShowDialog(DefInstance)
		FormChecksum.Dispose()
	End Sub
	Private Sub MnuKmetMergeManager_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuKmetMergeManager.Click
		FormKnownMetMerger = New clsfrmKnownMetMerger
		FormKnownMetMerger.ShowDialog(DefInstance)
		FormKnownMetMerger.Dispose()
	End Sub
	Private Sub BtnServerProcessFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnServerProcessFile.Click
		Dim FilePath As String = CmbMainPath.Text
		Dim TotalFiles As Long
		Dim TotalUsers As Long
		Dim FileId As Integer
		Dim TotalServers As Integer
		Dim UserLoad As Long
		Dim UserMaxLoad As Long
		Dim ZeroPing As Integer
        Dim Temp As Single
        Dim LoopC As Integer

        ' Ignores the click while another load, sort or save has IsProcessing set.
        If IsProcessing Then Exit Sub

        If File.Exists(CmbMainPath.Text) = False Then
			LogEntry("Server.met: File not found.", True, False, "Alert..")
			Exit Sub
		End If
		
		' The name check lowercases only the file-name part, so "Server.MET" in any folder passes.
		If StripFileNameFromString(CmbMainPath.Text).ToLower <> "server.met" Then
            Result = MsgBox("File selected is not called server.met. If you try to process any other file, bad things will happen to this program. (not to the file)." & vbNewLine & "Want to continue?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, "Critical Error!")
            If Result = MsgBoxResult.No Then Exit Sub
		End If
        IsProcessing = True
        LogEntry("Server.met: Parsing Server.met file.", True, False, "Alert..")
        ' Uses the VB file-number API: FreeFile returns an unused handle, and Binary mode reads
        ' raw values at the current position.
        FileId = FreeFile()
        FileOpen(FileId, FilePath, OpenMode.Binary, OpenAccess.Read, OpenShare.Default)
        Dim VersionTag As Byte
        ' The first byte of the file is a version tag and is compared with MetVersion.Server.
        FileGet(FileId, VersionTag)

        ''Version Verification
        If VersionTag <> MetVersion.Server Then
            Result = MsgBox("This Server.met version (" & VersionTag & ") is unsupported. Want to try and load it anyway?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "Bugger")

            If Result = MsgBoxResult.No Then
                FileClose(FileId)
                IsProcessing = False
                Exit Sub
            End If
        End If

        ' Reading into an Integer takes the next four bytes as the server count.
        FileGet(FileId, TotalServers)
        ' LOF minus Seek plus 1 is the number of bytes still unread, because Seek is 1-based. For
        ' a 100-byte file, Seek is 6 after the 5 header bytes, so any count above 95 is rejected.
        If TotalServers < 0 Or TotalServers > LOF(FileId) - Seek(FileId) + 1 Then
            LogEntry("Server.met: Server count (" & CStr(TotalServers) & ") does not match the file size.", True, False, "Alert..")
            FileClose(FileId)
            IsProcessing = False
            Exit Sub
        End If
        ' Sizes the array to 0..TotalServers; slot 0 is left unused and entries fill
        ' 1..TotalServers.
        ReDim ServerBase(TotalServers)

        InitProgressBar(Nothing)
        For LoopC = 1 To TotalServers
            ' Each RipServerMet call reads one server entry and leaves the file position at the
            ' start of the next.
            ServerBase(LoopC) = RipServerMet(FileId, False)
            ' Progress is the fraction done, for example 3 of 4 servers gives 0.75.
            Temp = LoopC / TotalServers
            UpdateProgressBar(Temp)
        Next LoopC
        FileClose(FileId)

        LogEntry("Server.met: Loading into listview", True, False, "Alert..")
        LvServer.Items.Clear()
        ' Clearing the sorter keeps rows in file order as they are added.
        LvServer.ListViewItemSorter = Nothing ' Disable Sort

        InitProgressBar(Nothing)
		For LoopC = 1 To TotalServers
			AddServerToList(LoopC)
			TotalUsers = TotalUsers + ServerBase(LoopC).Users
			TotalFiles = TotalFiles + ServerBase(LoopC).Files
            ' A ping of zero counts the server as dead in the mortality figure.
            If ServerBase(LoopC).Ping = 0 Then ZeroPing += 1
			' Only servers with a known MaxUsers count toward load, so servers with no limit do
			' not skew the percentage.
			If ServerBase(LoopC).MaxUsers > 0 Then
				UserLoad = UserLoad + ServerBase(LoopC).Users
				UserMaxLoad = UserMaxLoad + ServerBase(LoopC).MaxUsers
			End If
			Temp = LoopC / TotalServers
			UpdateProgressBar(Temp)
		Next LoopC
		
		LblFiles.Text = "Total Files:" & (Format_Number(TotalFiles, 0))
		If UserMaxLoad > 0 And UserLoad > 0 Then
			' Load is 100 / UserMaxLoad * UserLoad, for example 500 users against 2000 slots gives
			' 25%.
			lblUsers.Text = "Total Users:" & (Format_Number(TotalUsers, 0)) & " : " & CStr(Round(100 / UserMaxLoad * UserLoad, 2)) & "% load"
		Else
			lblUsers.Text = "Total Users:" & (Format_Number(TotalUsers, 0))
		End If

        ' Mortality is ZeroPing / TotalServers as a percentage, for example 3 dead out of 60 shows
        ' 5.00%.
        LblNoServers.Text = "Servers: " & (Format_Number(TotalServers, 0)) & " Dead: " & (Format_Number(ZeroPing, 0)) & " : " & (Format_Number(100 * (ZeroPing / TotalServers), 2)) & "% Mortality Rate"
		
		UpdateCount()
		IsProcessing = False
	End Sub
	
	''' <summary>
	''' Builds one row from ServerBase(Id). Column order matters: 1 is name, 2 is description and 12
	''' is the array index, which the edit, mouse and save handlers read by position.
	''' </summary>
	Private Sub AddServerToList(ByRef Id As Integer)
		Dim LvServerItemNew As ListViewItem = New ListViewItem()
		
		' The first column joins the IP passed through SwitchIp and the port passed through
		' CShortInt with a colon.
		LvServerItemNew.Text = SwitchIp(ServerBase(Id).IP) & ":" & CShortInt(ServerBase(Id).Port).ToString
		LvServerItemNew.SubItems.Add(ServerBase(Id).Name)
		LvServerItemNew.SubItems.Add(ServerBase(Id).Description)
		LvServerItemNew.SubItems.Add(Format_Number(ServerBase(Id).Users, 0))
		LvServerItemNew.SubItems.Add(Format_Number(ServerBase(Id).MaxUsers, 0))
		LvServerItemNew.SubItems.Add(Format_Number(ServerBase(Id).Files, 0))
		LvServerItemNew.SubItems.Add(Format_Number(ServerBase(Id).FileLimitSoft, 0))
		LvServerItemNew.SubItems.Add(Format_Number(ServerBase(Id).FileLimitHard, 0))
		' Files per user is shown only when both counts are positive, which avoids division by
		' zero. For example, 3000 files and 200 users gives 15.0.
		If (ServerBase(Id).Files > 0) And (ServerBase(Id).Users > 0) Then
            LvServerItemNew.SubItems.Add(Format_Number(ServerBase(Id).Files / ServerBase(Id).Users, 1))
		Else
			LvServerItemNew.SubItems.Add(CStr(0))
		End If
		LvServerItemNew.SubItems.Add(FormatTimePing(ServerBase(Id).Ping))
		' A nonzero NewLastPing is shown directly; otherwise the value shown is the elapsed time
		' since LastPing, taken as a GetTickCount difference.
		If Not ServerBase(Id).NewLastPing = 0 Then
			LvServerItemNew.SubItems.Add(FormatTimeMs(ServerBase(Id).NewLastPing))
		Else
			LvServerItemNew.SubItems.Add(FormatTimeMs(GetTickCount - ServerBase(Id).LastPing))
		End If
		LvServerItemNew.SubItems.Add(CStr(ServerBase(Id).Failed))
		' The index is stored both as text in column 12 and as Tag; other handlers read column 12
		' to find the ServerBase entry.
		LvServerItemNew.SubItems.Add(CStr(Id))
		LvServerItemNew.Tag = Id
		LvServer.Items.Add(LvServerItemNew)
	End Sub
	
	
	Private Sub LvServer_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles LvServer.ColumnClick
		If IsProcessing Then Exit Sub
		
		'Create Custom ListView Item Sorter and Sort Data
		Dim lvwColumnSorter As Object = New ListViewSorter(e.Column, 4)
		IsProcessing = True
		' Flips the stored sort order on each click; from None it starts at Descending.
		Select Case LvServerSortOrder
			Case SortOrder.Ascending
				LvServerSortOrder = SortOrder.Descending
			Case SortOrder.Descending
				LvServerSortOrder = SortOrder.Ascending
			Case SortOrder.None
				LvServerSortOrder = SortOrder.Descending
		End Select
		LvServer.ListViewItemSorter = lvwColumnSorter
		If LvServer.ListViewItemSorter Is Nothing Then
			LvServer.ListViewItemSorter = lvwColumnSorter
		Else
			LvServer.Sort()
		End If
		IsProcessing = False
	End Sub
	
	''' <summary>
	''' Runs on both mouse down and mouse up. On a right click it records the clicked row and its
	''' ServerBase index from column 12.
	''' </summary>
	Private Sub lvServer_MouseUpEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LvServer.MouseUp, LvServer.MouseDown
		Try
			UpdateSelCount()
			If e.Button = System.Windows.Forms.MouseButtons.Right Then
				SelServerList = LvServer.GetItemAt(e.X, e.Y).Index
				SelServer = CInt(LvServer.GetItemAt(e.X, e.Y).SubItems(12).Text)
			End If
		Catch
			SelServerList = System.Int32.MaxValue
			SelServer = System.Int32.MaxValue
		End Try
	End Sub

	Private Sub MnuSmEditDetails_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMenuServerEditDescription.Click
		Dim NewDescription As String
		' Rejects the MaxValue sentinel and any index outside ServerBase.
		If SelServer < 0 Or SelServer > ServerBase.GetUpperBound(0) Then Exit Sub
		NewDescription = InputBox("Enter a new description for the server:", "Edit Description", ServerBase(SelServer).Description)
        ' An empty answer, which is also what InputBox returns on Cancel, leaves the description
        ' unchanged.
        If NewDescription.Length = 0 Then Exit Sub
		ServerBase(SelServer).Description = NewDescription
		' Updates the row's text in place so the list matches the array without a reload.
		LvServer.Items(SelServerList).SubItems(2).Text = NewDescription
	End Sub

	Private Sub MnuSmRename_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMenuServerEditName.Click
		Dim NewNickname As String
		If SelServer < 0 Or SelServer > ServerBase.GetUpperBound(0) Then Exit Sub
		NewNickname = InputBox("Enter a new name for the server:", "Rename", ServerBase(SelServer).Name)
		If NewNickname.Length = 0 Then Exit Sub
		ServerBase(SelServer).Name = NewNickname
		LvServer.Items(SelServerList).SubItems(1).Text = NewNickname
	End Sub


	Private Sub MnuServerSaveStripND_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuServerSaveStripND.Click
        CMenuServerSaveStripND.Checked = Not CMenuServerSaveStripND.Checked
		' Mirrors the toggled check state into IniServerStripND.
		IniServerStripND = CMenuServerSaveStripND.Checked
	End Sub
	
	Private Sub MnuServerAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuServerAdd.Click

		Dim ServerTotal As Integer
		' NewServer is shared with the add dialog, so it is reset before the dialog fills it.
		NewServer.Name = ""
		NewServer.Description = ""
		NewServer.IP = 0
		NewServer.Port = 0

		FormServerAdd = New clsFrmServerAdd()
		FormServerAdd.ShowDialog(DefInstance)
		FormServerAdd.Dispose()

		' A zero IP or port is treated as no server entered.
		If (NewServer.IP = 0 Or NewServer.Port = 0) Then Exit Sub

		' Appends after the current upper bound. ReDim Preserve keeps existing entries at their
		' indices, so the indices stored in list rows stay valid.
		ServerTotal = ServerBase.GetUpperBound(0) + 1

		ReDim Preserve ServerBase(ServerTotal)
		ServerBase(ServerTotal) = NewServer
		AddServerToList(ServerTotal)
	End Sub
	
	Private Sub MnuServerRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuServerRemove.Click
		Dim Count As Integer
		
		LvServer.Visible = False
		' The loop bound is read once, and each pass removes the first selected index because the
		' remaining selections shift down. Only list rows are removed; ServerBase keeps the
		' entries, but a save writes only rows still in the list.
		For Count = 1 To LvServer.SelectedItems.Count
			LvServer.Items.RemoveAt(LvServer.SelectedIndices.Item(0))
		Next Count
		LvServer.Visible = True
		' After the loop, Count is one past the number removed, hence Count - 1.
		LogEntry("Server.met: " & CStr(Count - 1) & " items removed.", True, False, "Alert..")
	End Sub
	
	Private Sub MnuServerSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuServerSave.Click
		If IsProcessing Then Exit Sub
		Dim FileName As String
		Dim FileId As Integer
		Dim LoopC As Integer
		Dim IdX As Integer
		Dim Total As Integer
		Dim Temp As Single
		
		If LvServer.Items.Count = 0 Then
			LogEntry("Server.met: List is empty.. Nothing to save.", True, False, "Alert..")
			Exit Sub
		End If
		
		SaveFileDialog1.Title = "Choose a name for the .met file."
		SaveFileDialog1.Filter = "Met Files (*.Met)|*.met|All Files (*.*)|*.*"
		SaveFileDialog1.FileName = "server.met"
        SaveFileDialog1.InitialDirectory = Prefs.PathLastUsedDir
        ' Overwrite prompting is off; BackupFile runs on the chosen name first, and a False result
        ' aborts the save.
        SaveFileDialog1.OverwritePrompt = False
		If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			FileName = SaveFileDialog1.FileName
            Prefs.PathLastUsedDir = StripDirFromString(SaveFileDialog1.FileName)
        Else
			LogEntry("Write Server.met: Canceled", True, False, "Alert..")
			Exit Sub
		End If
		If BackupFile(FileName) = False Then
			LogEntry("Write Server.met: Backup and consequently Save Process failed or cancelled.", True, False, "Alert..")
			Exit Sub
		End If
		
		FileId = FreeFile()
		FileOpen(FileId, FileName, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)  ' Open file.
		' Writes the same layout the loader reads: a version byte, a four-byte count, then one
		' section per server.
		FilePut(FileId, CType(MetVersion.Server, Byte))
		' Total is the last row index, so the count written is Total + 1.
		Total = LvServer.Items.Count - 1
		FilePut(FileId, Total + 1)
		InitProgressBar(Nothing)
		For LoopC = 0 To Total
			' For 5 rows Total is 4, so progress steps through 0, 0.25, 0.5, 0.75 and 1.
			Temp = LoopC / Total
			UpdateProgressBar(Temp)
			' Rows are written in their current list order, so a sorted list is saved in sorted
			' order; column 12 maps each row to its ServerBase entry.
			IdX = CInt(LvServer.Items(LoopC).SubItems(12).Text)
			WriteServerMetSection(IdX, FileId)
		Next LoopC
		FileClose(FileId)
		LogEntry("Server.met: Server.met file written! " & CStr(Total + 1) & " servers saved.", True, False, "Alert..")
    End Sub
		
	Private Sub MnuServerClipboardCopyName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuServerClipboardCopyName.Click
		If SelServer < 0 Or SelServer > ServerBase.GetUpperBound(0) Then Exit Sub
		Dim ClipB As DataObject
		Dim StrClipboard As String = ServerBase(SelServer).Name
		ClipB = New DataObject
		' The text goes on the clipboard through a DataObject in Text format.
		ClipB.SetData(DataFormats.Text, StrClipboard)
		Clipboard.SetDataObject(ClipB)
		LogEntry(StrClipboard & " copied to clipboard.", True, False, "Alert..")
	End Sub
	
	Private Sub MnuServerClipboardCopyDescription_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuServerClipboardCopyDescription.Click
		If SelServer < 0 Or SelServer > ServerBase.GetUpperBound(0) Then Exit Sub
		Dim ClipB As DataObject
		Dim StrClipboard As String = ServerBase(SelServer).Description
		ClipB = New DataObject
		ClipB.SetData(DataFormats.Text, StrClipboard)
		Clipboard.SetDataObject(ClipB)
		LogEntry(StrClipboard & " copied to clipboard.", True, False, "Alert..")
	End Sub
	
	Private Sub MnuServerClipboardCopyLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuServerClipboardCopyLink.Click
		If SelServer < 0 Or SelServer > ServerBase.GetUpperBound(0) Then Exit Sub
		Dim ClipB As DataObject
		' GenServerEd2kLink builds the copied text from the whole selected entry.
		Dim StrClipboard As String = GenServerEd2kLink(ServerBase(SelServer))
		ClipB = New DataObject
		ClipB.SetData(DataFormats.Text, StrClipboard)
		Clipboard.SetDataObject(ClipB)
		LogEntry(StrClipboard & " copied to clipboard.", True, False, "Alert..")
	End Sub
	
	Private Sub MnuServerClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuServerClear.Click
		Erase ServerBase
		' Re-creating a one-slot array keeps GetUpperBound(0) valid for the guards, and the next
		' added server goes to index 1.
		ReDim ServerBase(0)
		LvServer.Items.Clear()
		GC.Collect()
	End Sub
	
	
	Private Sub BtnClientsProcessFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnClientsProcessFile.Click
		Dim Test2 As Byte
		If IsProcessing Then Exit Sub
		Dim NewPath As String
		Dim FileId As Integer
		Dim TempLoad As Integer
		If File.Exists(CmbMainPath.Text) = False Then LogEntry("Clients.met: File not found.", True, False, "Alert..")
		
		If StripFileNameFromString(CmbMainPath.Text).ToLower <> "clients.met" Then
			Result = MessageBox.Show("Warning. You are supposed to locate the clients.met file. Any other files will make the program crash. You can try anyway, if you know what youre doing." & vbNewLine & "Want to open this file anyway?", "Carefull now..", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			If Result = DialogResult.No Then
				LogEntry("Clients.met: Thought better of it..", True, False, "Alert..")
				Exit Sub
			End If
		End If
        IsProcessing = True
        Try
            ' emfriends.met is looked for in the same folder as the chosen clients.met.
            NewPath = StripDirFromString(CmbMainPath.Text) & "emfriends.met"
            If System.IO.File.Exists(NewPath) Then
                LogEntry("Clients.met: Found a EmFriends.met file and determined that it should be loaded.", True, False, "Alert..")
                FileId = FreeFile()
                FileOpen(FileId, NewPath, OpenMode.Binary, OpenAccess.Read, OpenShare.Default) 'Open client file for input
                FileGet(FileId, Test2)
                ' A wrong version byte skips friend loading; Exit Try continues with the clients
                ' file.
                If Test2 <> MetVersion.Friends Then
                    FileClose(FileId)
                    Exit Try
                End If
                FileGet(FileId, ClientFriendCount)
                ' Applies the same remaining-bytes check as the server loader, and resets the
                ' friend count to 0 if it fails.
                If ClientFriendCount < 0 Or ClientFriendCount > LOF(FileId) - Seek(FileId) + 1 Then
                    ClientFriendCount = 0
                    FileClose(FileId)
                    Exit Try
                End If
                ' Friend entries fill indices 1..ClientFriendCount, with slot 0 unused.
                ReDim ClientFriends(ClientFriendCount)
                For TempLoad = 1 To ClientFriendCount
                    ClientFriends(TempLoad) = RipFriends(FileId)
                Next TempLoad
                FileClose(FileId)
                ' Appends FriendList(1..FriendCount) after the file's entries. For example, 10
                ' friends from the file plus 3 in FriendList resize the array to 13, and
                ' FriendList(1..3) go to 11..13.
                If FriendCount > 0 Then
                    Dim i As Integer
                    ReDim Preserve ClientFriends(ClientFriendCount + FriendCount)
                    For i = (ClientFriendCount + 1) To (ClientFriendCount + FriendCount)
                        ClientFriends(i) = FriendList(i - ClientFriendCount)
                    Next i
                    ClientFriendCount = ClientFriendCount + FriendCount
                End If
            Else
                ' With no emfriends.met, the count becomes 0 and FriendList is reset to a single
                ' empty slot.
                ClientFriendCount = 0
                ReDim FriendList(ClientFriendCount)
            End If
        Catch ex As Exception
        End Try
		LogEntry("Clients.met: Opening " & CmbMainPath.Text & " file..", True, False, "Alert..")

		' Resets the client list before reading. ReadClientMetFile returns 0 on success and 1 when
		' the file is missing.
		ReDim ClientDatabase.List(0)
		Select Case ReadClientMetFile(ClientDatabase, CmbMainPath.Text)
			Case 0
				' The upper bound is reported as the client count, consistent with slot 0 being
				' unused.
				LogEntry("Clients.met: Client file loaded. " & CStr(ClientDatabase.List.GetUpperBound(0)) & " Clients found. Adding to listbox", True, False, "Alert..")
			Case 1
				Result = MessageBox.Show("Clients.met: Could not find file: " & CmbMainPath.Text, "Carefull now..", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
		End Select

        BtnClientsPopulateList()

		' IsProcessing is cleared before UpdateCount, so the guard no longer applies during the
		' count refresh.
		IsProcessing = False
		UpdateCount()
        LogEntry("Clients.met: Load Complete.", True, False, "Alert..")
    End Sub
	
#Region "Auto-Generated"
#End Region
End Class
