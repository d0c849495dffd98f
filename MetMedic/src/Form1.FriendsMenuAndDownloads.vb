' Event handlers on the main form for two tabs: the friends list and the downloads list. Friend
' records are read from binary Met files into the shared FriendList array. Each record is shown as
' a LvFriends row whose Tag and seventh column hold its array index. Save and export walk the rows
' in their current order and use that column to find each record. The downloads side loads
' .part.met records into PartMetDatabase, rebuilds a .part.met by scanning a .part file for
' zero-filled runs, and offers previewers through a context menu. The IsProcessing flag keeps the
' long-running handlers from starting while another one is still running.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
#Region "Properties"
#End Region

#Region "MnuFriends"
    ''' <summary>
    ''' Reads a Met friends file and appends its records after the current end of FriendList. When
    ''' dupe checking is on, it skips any record whose Id already appears in the entries that
    ''' existed before the append. Duplicates inside the appended file itself are only compared
    ''' against those earlier entries, so they are all kept. Any early exit inside the Try still
    ''' runs the Finally, which resets IsProcessing and refreshes the counts.
    ''' </summary>
    Private Sub MnuFriendsAppend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuFriendsAppend.Click
        If IsProcessing Then Exit Sub
        Const MAXITEMS = 2000
        Dim NewFileName As String
        Dim Hitbyte As Byte
        Dim Fnum As Integer
        Dim FoundDupe As Boolean
        Dim ItemTemp As ListViewItem
        Dim TempFriend As Friends
        Try
            Dim OldUpLim As Integer
            ' New records go after this upper bound, and dupe checks compare only against slots 1
            ' to this bound, so it must be captured before the array grows.
            OldUpLim = FriendList.GetUpperBound(0)

            With OpenFileDialog1
                .Title = "Locate an EmFriends.Met file to Append.."
                .Filter = "Met files (*.Met)|*.met|All Files (*.*)|*.*"
                .InitialDirectory = Prefs.PathLastUsedDir
                .CheckFileExists = True
                Result = .ShowDialog
                ' The dialog exits before IsProcessing is set, but because it is inside the Try,
                ' the Finally still clears the flag.
                If Result <> Windows.Forms.DialogResult.OK Then Result = MsgBox("Cant find file", MsgBoxStyle.Exclamation, "Damn") : Exit Sub
                NewFileName = .FileName
                Prefs.PathLastUsedDir = StripDirFromString(NewFileName)
            End With

            IsProcessing = True

            Fnum = FreeFile()
            FileOpen(Fnum, NewFileName, OpenMode.Binary, OpenAccess.Read, OpenShare.Default)

            ' The file layout starts with one version byte, followed by the record count and then
            ' the records themselves.
            FileGet(Fnum, Hitbyte) ' First byte is version.
            If Hitbyte <> MetVersion.Friends Then ' If it is not 0x0E hex, then..
                FileClose(Fnum) : Result = MsgBox("Wrong Version", MsgBoxStyle.Exclamation, "Damn") : Exit Sub
            End If

            ' This reads into the form-level FriendCount, not a local variable, so the count stays
            ' set after the handler ends.
            FileGet(Fnum, FriendCount)

            ' every friend record takes at least one byte of the remaining file
            If FriendCount < 0 OrElse FriendCount > LOF(Fnum) - Loc(Fnum) Then
                FileClose(Fnum) : Result = MsgBox("Invalid friend count", MsgBoxStyle.Exclamation, "Damn") : Exit Sub
            End If

            'make array big enough for number of friends
            ReDim Preserve FriendList(OldUpLim + FriendCount)

            InitProgressBar(Nothing)
            Dim i As Integer
            Dim Index As Integer
            Dim p As Single

            ' Index always points at the last filled slot, so it starts on the last existing
            ' entry.
            Index = OldUpLim

            For i = 1 To FriendCount
                ' Each record is read even when it will be discarded, because RipFriends moves the
                ' file position forward to the next record.
                TempFriend = RipFriends(Fnum)

                p = i / FriendCount
                Call UpdateProgressBar(p)

                FoundDupe = False   'if dupe checking
                If IniFriendsDupe = True Then
                    For x As Integer = 1 To OldUpLim
                        If TempFriend.Id = FriendList(x).Id Then FoundDupe = True : Exit For
                    Next
                End If

                If FoundDupe = False Then
                    Index = Index + 1
                    FriendList(Index) = TempFriend
                End If
            Next i

            'get the correct upperbound for final array
            '-------------------------------------------
            If Index < OldUpLim + FriendCount Then
                ' Trims the unused tail when duplicates were skipped; in the example above the
                ' array shrinks from 15 to 13.
                ReDim Preserve FriendList(Index)
            End If

            If Index > OldUpLim Then
                ' Clearing the sorter lets the new rows be appended in file order instead of being
                ' re-sorted one by one as they are added.
                LvFriends.ListViewItemSorter = Nothing

                For i = OldUpLim + 1 To Index
                    ItemTemp = New ListViewItem(FriendList(i).Name)
                    ItemTemp.Text = FriendList(i).Name
                    ItemTemp.SubItems.Add(BytestoString(FriendList(i).Id))
                    ItemTemp.SubItems.Add(SwitchIp(FriendList(i).LastIp))
                    ItemTemp.SubItems.Add(FriendList(i).LastPort.ToString)
                    ItemTemp.SubItems.Add(FriendList(i).LastSeen.ToString)
                    ItemTemp.SubItems.Add(FriendList(i).LastChatted.ToString)
                    ' This seventh column (SubItems(6)) is the back-reference into FriendList.
                    ' Save and export rely on it to map each row back to its record.
                    ItemTemp.SubItems.Add(i.ToString)
                    ItemTemp.Tag = i
                    LvFriends.Items.Add(ItemTemp)
                Next
            End If

        Catch ex As Exception
            RecordException("MnuFriendsAppend_Click", ex, "none")
        Finally
            UpdateCount()
            IsProcessing = False
            FileClose(Fnum)
        End Try
    End Sub


    ''' <summary>
    ''' Flips the menu check mark and mirrors it into IniFriendsDupe, which MnuFriendsAppend_Click
    ''' reads on the next append.
    ''' </summary>
    Private Sub MnuFriendsDupes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuFriendsDupes.Click
		CMenuFriendsDupes.Checked = Not CMenuFriendsDupes.Checked
		IniFriendsDupe = CMenuFriendsDupes.Checked
	End Sub


    ''' <summary>
    ''' Writes the version byte, the row count and then one record per LvFriends row, in the order
    ''' the rows are currently displayed. The save only goes ahead once BackupFile has reported
    ''' success for the destination.
    ''' </summary>
    Private Sub MnuFriendsSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuFriendsSave.Click
        Dim FriendCount, Fnum As Integer, i As Integer, destination As String

        If LvFriends.Items.Count = 0 Then
            LogEntry("EmFriends: No friends available to save!", True, False, "Alert..")
            Exit Sub
        End If

        With SaveFileDialog1
            .Title = "Choose destination file"
            .Filter = "Met Files (*.Met)|*.met|All Files (*.*)|*.*"
            .FileName = "emfriends.met"
            .InitialDirectory = Prefs.PathLastUsedDir
            .OverwritePrompt = False
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                destination = .FileName
                Prefs.PathLastUsedDir = StripDirFromString(.FileName)
            Else
                LogEntry("Write emFriends.met: Save cancelled.", True, False, "Alert..")
                Exit Sub
            End If
        End With

        ' A failed or cancelled backup stops the save before the destination is opened.
        If BackupFile(destination) = False Then  'returns T/F if backup succeed.
            LogEntry("Write emFriends.met: Backup and consequently Save Process failed or cancelled.", True, False, "Alert..")
            Exit Sub
        End If

        Dim Temp As Integer
        ' The count comes from the list view rows, which is the number of records actually
        ' written, not from the size of FriendList.
        FriendCount = LvFriends.Items.Count

        Dim p As Single
        InitProgressBar(Nothing)

        Fnum = FreeFile()

        Try
            FileOpen(Fnum, destination, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Default)
            FilePut(Fnum, CByte(MetVersion.Friends))
            FilePut(Fnum, FriendCount)

            For i = 0 To (FriendCount - 1)     'do for all entries
                p = i / (FriendCount - 1)
                Call UpdateProgressBar(p)

                ' Maps the displayed row back to its FriendList slot through the index stored in
                ' the seventh column.
                Temp = CInt(LvFriends.Items(i).SubItems(6).Text)
                WriteFriend(FriendList(Temp), Fnum)
            Next i
            LogEntry("EmFriends: " & SaveFileDialog1.FileName & " saved. It contains " & CStr(FriendCount) & " Friends.", True, False, "Alert..")

        Catch ex As Exception
            RecordException("MnuFriendsSave_Click", ex, "none")
        Finally
            FileClose(Fnum)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the Name of each friend, followed by CRLF, to a text file, in the current row order.
    ''' </summary>
    Private Sub MnuFriendsExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuFriendsExport.Click
        Dim ExportPath As String
        Dim Fnum, index, i As Integer

        If LvFriends.Items.Count = 0 Then
            LogEntry("Export Friends: You have no friends!!", True, True, "Alert..")
            Exit Sub
        End If

        With SaveFileDialog1
            .Title = "Choose destination file name:"
            .Filter = "Text files (*.Txt)|*.txt|All Files (*.*)|*.*"
            .FileName = "Friends List.txt"
            .OverwritePrompt = False
            Result = .ShowDialog
            If Result = Windows.Forms.DialogResult.Cancel Then LogEntry("Export Friends: User cancel or error", True, True, "Alert..") : Exit Sub
            ExportPath = .FileName
            ' Deleting first means the binary-mode writes start on an empty file. Otherwise they
            ' would overwrite the old file in place and leave behind any part of it longer than
            ' the new text.
            If System.IO.File.Exists(ExportPath) Then
                Result = MsgBox("File exists, do you want to overwrite?" & ControlChars.CrLf & "(existing file will be deleted)", MsgBoxStyle.OKCancel Or MsgBoxStyle.Exclamation, "File Exists")
                If Result <> MsgBoxResult.Ok Then Exit Sub
                System.IO.File.Delete(ExportPath)
            End If
            LogEntry("Export Friend: Writing file..", True, False, "Alert..")
        End With

        Fnum = FreeFile()
        FileOpen(Fnum, ExportPath, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Default)

        For i = 0 To (LvFriends.Items.Count - 1)     'do for all entries
            index = CInt(LvFriends.Items(i).SubItems(6).Text)
            FilePut(Fnum, FriendList(index).Name & ControlChars.CrLf, , False)
        Next i
        FileClose(Fnum)
        LogEntry("Export Friend: File Written!", True, False, "Alert..")
    End Sub
    ''' <summary>
    ''' Resets FriendList to a single slot, leaving index 0 as the empty base that appends count up
    ''' from, and empties the list view so no row keeps a stale index.
    ''' </summary>
    Private Sub MnuFriendsClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuFriendsClear.Click
        FriendList = Nothing
        ReDim FriendList(0)
        LvFriends.Items.Clear()
        GC.Collect()
    End Sub
#End Region
#Region "Downloads"


    ''' <summary>
    ''' Rebuilds the downloads list from the .part.met files in the folder taken from CmbMainPath.
    ''' It totals their sizes into the size column header.
    ''' </summary>
    Private Sub BtnDownloadsProcess_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnDownloadsProcess.Click
        Dim s As Object
        s = 0
        Dim Customlen As Long
        Customlen = 0
        Dim FriendPath As String
        FriendPath = ""
        If IsProcessing Then Exit Sub

        ' A missing directory is only logged; the scan below still runs.
        If Not System.IO.Directory.Exists(CmbMainPath.Text) Then LogEntry("Part.met: Directory not found.", True, False, "Alert..")

        FriendPath = StripDirFromString(CmbMainPath.Text)

        LogEntry("Part.met: Looking for .part.met files..", True, False, "Alert..")

        ' The existing database object is reused and emptied when present, so nothing from an
        ' earlier scan remains.
        If PartMetDatabase Is Nothing Then PartMetDatabase = New ClsPartMet(False) Else PartMetDatabase.Clear()
        LvDownLoads.Items.Clear()
        PartMetDatabase.LoadfromDir(FriendPath)

        LogEntry("Part.met: Populating ListView Control..", True, False, "Alert..")
        ' Turning off sorting keeps the rows in the order the database loaded them, and that order
        ' matches the indices passed to GetListViewItem.
        LvDownLoads.Sorting = SortOrder.None


        For s = 0 To PartMetDatabase.ListCount
            ' Customlen is the running total of every record's FileSize, shown in the header of
            ' column 1.
            Customlen = Customlen + PartMetDatabase.Item(s).FileSize
            LvDownLoads.Items.Add(PartMetDatabase.GetListViewItem(s))
        Next

        LvDownLoads.Columns(1).Text = "File Size (" & FormatFileSize(Customlen) & ")"

        UpdateCount()

        LogEntry("Part.met: All done.", True, False, "Alert..")
        IsProcessing = False    'reset processing flag
    End Sub

    ''' <summary>
    ''' Puts the chosen .part file path into TxtPartName for BtnDownloadsRepair_Click, and remembers
    ''' its folder.
    ''' </summary>
    Private Sub BtnDownloadRepairPart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnDownloadRepairPart.Click
        With OpenFileDialog1
            .Title = "Locate the renamed download file."
            .Filter = "Part Files (*.Part)|*.part|All Files (*.*)|*.*"
            .InitialDirectory = Prefs.PathLastUsedDir
            .CheckFileExists = True
            If .ShowDialog = Windows.Forms.DialogResult.OK Then TxtPartName.Text = .FileName : Prefs.PathLastUsedDir = StripDirFromString(TxtPartName.Text)
        End With
    End Sub
    ''' <summary>
    ''' Puts the chosen .part.met path into TxtPartMet for BtnDownloadsRepair_Click, and remembers
    ''' its folder.
    ''' </summary>
    Private Sub BtnDownloadRepairMet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnDownloadRepairMet.Click
        With OpenFileDialog1
            .Title = "Locate the new .part.met file you just recreated."
            .Filter = "Met Files (*.Met)|*.met|All Files (*.*)|*.*"
            .InitialDirectory = Prefs.PathLastUsedDir
            .CheckFileExists = True
            If .ShowDialog = Windows.Forms.DialogResult.OK Then TxtPartMet.Text = .FileName : Prefs.PathLastUsedDir = StripDirFromString(TxtPartMet.Text)
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the gap list of a .part.met from the actual contents of a .part file. Runs of zero
    ''' 4-byte words at least as long as the sensitivity setting become gaps. The rebuilt metadata
    ''' is written under the lowest free numbered name, the .part is moved beside it, and only then
    ''' are the originals deleted.
    ''' </summary>
    Private Sub BtnDownloadsRepair_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnDownloadsRepair.Click
        Dim PartMetPath, PartPath As String
        PartPath = TxtPartName.Text
        PartMetPath = TxtPartMet.Text
        If IsProcessing Then Exit Sub
        ' Both files must exist; if either is missing the handler stops before setting
        ' IsProcessing.
        If Not IO.File.Exists(PartPath) Or Not IO.File.Exists(PartMetPath) Then LogEntry("Recover Part.met: No or 1 file not located.", True, False, "Alert..") : Exit Sub
        IsProcessing = True
        Dim Frost As New ClsPartMetRecord
        Frost.LoadfromFile(PartMetPath)

        If IniVerbose Then LogEntry("Recover Part.met: Structure was ripped out ok.", True, False, "Alert..")
        With Frost
            ' Files of 1024 bytes or less are refused.
            If NumberOperations.CIntLng(.FileSize) <= 1024 Then
                LogEntry("Recover Part.met: You are trying to recover a small file (ie 1kB).. Just redownload it. This wont help. Redownload your brain too.", True, True, "Alert..")
            Else
                ' A file larger than PartSize without a hashset is refused, while smaller files
                ' pass even without one.
                If .HashSet.Count = 0 And .FileSize > PartSize Then
                    LogEntry("Recover Part.met: This .part.met file cannot be used since it doesnt contain a full Hashset" & vbNewLine & _
                    "Try download more of the file again.. stop / resume if need be. Try and get small parts from different places in the file. It shouldnt take much." & vbNewLine & _
                    "If all else fails, delete the transfer and start it again, as you may have recieved the part.met from a dodgy client.", True, True, "Alert..")
                Else

                    ' Each read fills 1024 Integers, which is 4096 bytes, so the scan works in
                    ' whole 4-byte words.
                    Dim BlockRead(1023) As Integer ' BlockRead is  Dim as integers which  means we read 4096 bytes at a time. as 1024 ints = 4096 bytes..
                    Dim BlockSensitivity As Integer

                    Try
                        If IniVerbose Then LogEntry("Recover Part.met: Trying to open Part file: " & PartPath, True, False, "Alert..")

                        Dim Fnum, FileLen As Integer
                        Dim StartPart As Integer
                        Dim LastByte As Integer
                        Dim FeBlockCount As Integer
                        Dim GapsArray As ClsPartMet.Gap

                        Dim Ar As New Collection

                        Fnum = FreeFile()
                        FileOpen(Fnum, PartPath, OpenMode.Binary, OpenAccess.Read, OpenShare.Default)
                        FileLen = LOF(Fnum)

                        InitProgressBar(Nothing)

                        '    (ie a number of 0x00 separated by a number of non zero chars)
                        Dim InBlock As Boolean
                        Dim GapCount As Integer
                        Dim VerifyGapHit As Integer
                        ' GapCount starts at -1 so that the first gap found is number 0.
                        GapCount = -1

                        Try

                            ' Converts the sensitivity from bytes to 4-byte words, rounding up
                            ' when the value is not a multiple of 4. For example, 16 becomes 4
                            ' words and 9 becomes 3. Text that cannot be converted falls into the
                            ' Catch and gives 1 word, the most sensitive setting.
                            VerifyGapHit = CInt(TxtSensitivity.Text)
                            If (VerifyGapHit / 4) <> (VerifyGapHit \ 4) Then
                                VerifyGapHit = VerifyGapHit / 4 + 1
                            Else
                                VerifyGapHit = VerifyGapHit / 4
                            End If
                        Catch ex As Exception
                            VerifyGapHit = 1
                            LogEntry("Recover Part.met: Invalid sensitivity entered.. set to High!!", True, False, "Alert..")
                        End Try

                        Try
                            Dim p As Single
                            Dim a As Integer
                            BlockSensitivity = 1023
                            ' a is the 1-based file position of each 4096-byte block. The progress
                            ' value is a divided by FileLen.
                            For a = 1 To FileLen Step 4096
                                p = (1 / FileLen) * a
                                Call UpdateProgressBar(p)

                                ' The last block holds only the whole words left before the end of the file.
                                If a + 4096 > FileLen Then BlockSensitivity = (FileLen - a + 1) \ 4 - 1 : ReDim BlockRead(BlockSensitivity)

                                'now read the whole hash
                                FileGet(Fnum, BlockRead, a, False, False)

                                ' FeBlockCount and InBlock are not reset between blocks. This lets
                                ' a zero run, or an open gap, continue across a 4096-byte
                                ' boundary.
                                For b As Integer = 0 To BlockSensitivity   ' now begin the searching thru the 4096 byte buffer.

                                    If InBlock = False Then         ' only count emptyblocks if not currently reading a gap
                                        If BlockRead(b) = 0 Then
                                            FeBlockCount = FeBlockCount + 1 ' add to read block whilest a 0 byte
                                            If FeBlockCount = VerifyGapHit Then
                                                FeBlockCount = 0
                                                InBlock = True
                                                ' Takes the first word of the zero run, (b -
                                                ' VerifyGapHit + 1), turns it into a byte position
                                                ' and subtracts 3. For example, with a = 1,
                                                ' VerifyGapHit = 4 and b = 3, the result is 1 + 0 -
                                                ' 3 = -2, which is clamped to 1.
                                                StartPart = (a + (b - VerifyGapHit + 1) * 4 - 3)
                                                If StartPart < 1 Then StartPart = 1
                                                GapCount = GapCount + 1
                                                ' Starts a fresh gap value so that no Finish from
                                                ' the previous gap carries over.
                                                GapsArray = Nothing
                                                GapsArray.Start = StartPart

                                                If IniVerbose Then
                                                    LogEntry("Recover Part.met: Found a gap starting at offset: 0x" & CHex(StartPart) & "h  No." & CStr(GapCount), True, False, "Alert..")
                                                End If
                                            End If
                                        Else
                                            FeBlockCount = 0
                                        End If
                                    ElseIf BlockRead(b) <> 0 Then
                                        InBlock = False
                                        ' The gap ends at the last byte of the first non-zero
                                        ' word, that is a + 4b + 3. For example, with a = 4097 and
                                        ' b = 10, Finish is 4140.
                                        LastByte = a + ((b * 4) + 3)

                                        GapsArray.Finish = LastByte
                                        ' A gap is only stored once its end is known, so an open
                                        ' gap is still missing from Ar at the end of the file.
                                        Ar.Add(GapsArray)
                                    End If
                                Next
                            Next
                        Catch exc As System.IO.EndOfStreamException
                            ' Stop reading..
                        Catch ex As Exception
                            RecordException("BtnDownloadsRepair.Click", ex, "none")
                        End Try

                        ' A gap that runs to the end of the file is closed here, with LOF - 1 as
                        ' its Finish.
                        If InBlock = True Then
                            InBlock = False
                            LastByte = CInt(LOF(Fnum) - 1)
                            GapsArray.Finish = CInt((LastByte))
                            Ar.Add(GapsArray)
                        End If

                        FileClose(Fnum)

                        ' More than 100 gaps only triggers a warning; the rebuild continues.
                        If GapCount > 100 Then Result = MessageBox.Show("Warning!! Found an excessive number of gaps in this file. Lower the sensitivity and try again. (increase the number). " & GapCount.ToString & " gaps found.", "im so tired..", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        DoEvnts()
                        Dim NewFileName As String
                        Dim Templine As String
                        LogEntry("Recover Part.met: Locating free file number", True, False, "Alert..")

                        Dim i As Integer
                        Dim FreeName As String

                        ' This is the folder of the original .part.met, with no file name; both
                        ' new files are created there.
                        NewFileName = StripDirFromString(TxtPartMet.Text)

                        i = 0
                        ' This picks the lowest number whose .part and .part.met names are both free
                        ' in the .part.met's folder, e.g. 000, 001, 002. Names past 999 grow to four
                        ' digits.
                        Do
                            FreeName = i.ToString.PadLeft(3, CChar("0"))
                            If System.IO.File.Exists(NewFileName & FreeName & ".part") = False And System.IO.File.Exists(NewFileName & FreeName & ".part.met") = False Then
                                Exit Do
                            End If
                            i = i + 1
                        Loop

                        LogEntry("Recover Part.met: Writing new .part.met file", True, False, "Alert..")
                        ' The record's part file name is set to match the name the .part file will
                        ' be moved to below.
                        .PartFileName = FreeName & ".part"

                        ' The scanned gaps replace the ones that were loaded from the original
                        ' .part.met.
                        .Gaps = Ar
                        If IniVerbose Then LogEntry("Recover Writing Known.met structure to file.", True, False, "Alert..")

                        .WriteFile(NewFileName & FreeName & ".part.met", 1)    '  write part.met file

                        If IniVerbose Then LogEntry("Recover Part.met: Moving .part file to export path: " & NewFileName, True, False, "Alert..")
                        ' The move happens only after the new .part.met has been written. If
                        ' writing throws, the Catch skips the move and the deletes, so the
                        ' original files stay where they are.
                        System.IO.File.Move(TxtPartName.Text, NewFileName & FreeName & ".part")
                        Result = MsgBox("Congrats! It worked." & ControlChars.CrLf & _
                        NewFileName & FreeName & ".part" & ControlChars.CrLf & _
                        NewFileName & FreeName & ".part.met" & ControlChars.CrLf & _
                        "Files have been created. Start emule to continue download." & ControlChars.CrLf & (.FileName & " saved from certain death."), MsgBoxStyle.Information, "Done")

                        '--- delete original part.met file.. -----
                        Templine = TxtPartMet.Text
                        ' The colon joins these statements onto one line, so the delete and the
                        ' verbose log both run only when the file exists.
                        If IO.File.Exists(Templine) Then IO.File.Delete(Templine) : If IniVerbose Then LogEntry("Recover Part.met: Deleted " & Templine, True, False, "Alert..")

                        ' Also delete the last one..
                        Templine = Mid(Templine, 1, Len(Templine) - 4)
                        ' Removing the last four characters (".met") from the original path
                        ' targets its sibling. For example, "003.part.met" becomes "003.part".
                        If IO.File.Exists(Templine) Then IO.File.Delete(Templine) : If IniVerbose Then LogEntry("Recover Part.met: Deleted " & Templine, True, False, "Alert..")
                    Catch Excp As Exception
                        RecordException("BtnDownloadsRepair", Excp, "none")
                    End Try
                End If
            End If
        End With
        IsProcessing = False
    End Sub


    ''' <summary>
    ''' Flips the stored sort direction and sorts the downloads list with a new sorter for the
    ''' clicked column. A first click, when no order has been set yet, gives Descending.
    ''' </summary>
    Private Sub LvDownloads_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles LvDownLoads.ColumnClick
        If IsProcessing Then Exit Sub

        Dim Sorter As Object = New ListViewSorter(e.Column, 2)
        IsProcessing = True

        Select Case LvDownSortOrder
            Case SortOrder.Ascending
                LvDownSortOrder = SortOrder.Descending
            Case SortOrder.Descending
                LvDownSortOrder = SortOrder.Ascending
            Case SortOrder.None
                LvDownSortOrder = SortOrder.Descending
        End Select

        LvDownLoads.ListViewItemSorter = CType(Sorter, System.Collections.IComparer)
        ' The sorter has just been assigned, so the Else branch, which calls Sort, is the one that
        ' runs.
        If CObj(LvDownLoads.ListViewItemSorter) Is Nothing Then
            LvDownLoads.ListViewItemSorter = CType(Sorter, System.Collections.IComparer)
        Else
            LvDownLoads.Sort()
        End If
        IsProcessing = False
    End Sub

    Private Sub LvDownloads_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LvDownLoads.Click
        ' Repaints the progress picture with -1 for both position arguments whenever the list is
        ' clicked.
        PaintProgressBar(Picture1.CreateGraphics, -1, -1)
    End Sub

    ' Also run on MouseDown: under Mono the context menu opens, and a chosen item runs, before
    ' the MouseUp of the right-click that opened it.
    Private Sub LvDownloads_MouseUpEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LvDownLoads.MouseUp, LvDownLoads.MouseDown
        ' Records the right-clicked row and rebuilds the preview menu for it. The Tag gives the
        ' index of the item in PartMetDatabase.
        Dim i As Integer = 0
        Dim TempMenu() As Windows.Forms.MenuItem
        Dim Ext As String
        Try
            UpdateSelCount()
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                ' Clicking an empty area makes GetItemAt return Nothing, so the next line throws.
                ' The Catch then sets the selection to Integer.MaxValue.
                SelDownloadList = LvDownLoads.GetItemAt(e.X, e.Y).Index
                SelDownload = CInt(LvDownLoads.GetItemAt(e.X, e.Y).Tag)

                CMenuPreview.MenuItems.Clear()
                ' A file with nothing transferred gets a single informational entry instead of a
                ' list of previewers.
                If PartMetDatabase.Item(SelDownload).Transferred = 0 Then
                    CMenuPreview.MenuItems.Add("This file hasn't started downloading yet.")
                Else
                    Ext = System.IO.Path.GetExtension(PartMetDatabase.Item(SelDownload).FileName).ToLower
                    TempMenu = Previewer.GetMenuItemArray((Ext))

                    For i = 0 To TempMenu.GetUpperBound(0)
                        CMenuPreview.MenuItems.Add(TempMenu(i))
                        ' The menu is cleared on every right-click, so each handler is attached to
                        ' a fresh item. Position i matches because the array is added starting
                        ' from an empty menu.
                        AddHandler CMenuPreview.MenuItems(i).Click, AddressOf CMenuPreview_Click
                    Next

                    ' The AviPreviewC entry is added only when its program path exists and the
                    ' extension is .avi, .mpg or .mpeg. The extension was lowercased above, so
                    ' these comparisons ignore case.
                    If IO.File.Exists(Prefs.PathAviPreviewC) And (Ext.Equals(".avi") Or Ext.Equals(".mpg") Or Ext.Equals(".mpeg")) Then
                        CMenuPreview.MenuItems.Add("AviPreviewC Frontend", AddressOf CMenuAviPreviewC_Click)
                    End If

                    If CMenuPreview.MenuItems.Count = 0 Then CMenuPreview.MenuItems.Add("No previewers configured for this file type.")
                End If
            End If
        Catch excep As Exception
            ' Integer.MaxValue is above any valid index, so CMenuPreview_Click's range check will
            ' reject this selection.
            SelDownloadList = Integer.MaxValue
            SelDownload = Integer.MaxValue
        End Try
    End Sub


    ''' <summary>
    ''' Finds the previewer by the caption of the clicked item, fills in its command template and
    ''' starts the program without waiting for it.
    ''' </summary>
    Private Sub CMenuPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim TempCmd As String
        Dim FileName As String
        Dim LocalFile As String
        If SelDownload < 0 Or SelDownload > PartMetDatabase.ListCount Then Exit Sub 'exit if no file selected
        Dim CurrentItem As clsPreviewer.structPreviewer
        CurrentItem = Previewer.GetStructByName(CType(sender.text, String))
        Try
            ' Both paths are built in the first part.met folder stored in Prefs.IniPartMet: the
            ' .part file that exists now and the final file name of the download.
            FileName = Prefs.IniPartMet(0) & PartMetDatabase.Item(SelDownload).PartFileName
            LocalFile = Prefs.IniPartMet(0) & PartMetDatabase.Item(SelDownload).FileName
            If IO.File.Exists(FileName) Then
                ' Any quotes are removed from the path before it is wrapped in quotes, so an
                ' embedded quote cannot split the argument.
                TempCmd = CurrentItem.Command.Replace("%filename%", """" & FileName.Replace("""", "") & """")
                TempCmd = TempCmd.Replace("%localfilename%", """" & LocalFile.Replace("""", "") & """")
                Dim FullCMD As String = CurrentItem.ProgramPath & " " & TempCmd

                ' With Wait set to False, Shell returns right away and the previewer runs
                ' alongside the form.
                Result = Shell(FullCMD, AppWinStyle.NormalFocus, False, -1)
            End If
        Catch Excep As Exception
            RecordException("MnuDLPreview_Click", Excep, "none")
        Finally
        End Try
    End Sub
#End Region

#Region "Non-Designer"
#End Region
End Class
