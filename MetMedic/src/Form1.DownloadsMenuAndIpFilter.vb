' Handles the download list's context menu, the tooltip over the part progress picture, and the
' whole IpFilter tab: loading, appending, editing, searching, sorting and saving ranges. Download
' handlers act on the record at SelDownload in PartMetDatabase, rewrite its .part.met through
' WriteToFile, and keep LvDownLoads in step by hand. IpFilter handlers share IpFilterDataBase and
' the IsProcessing flag, which blocks a second handler from starting and stops selection changes
' from triggering recounts mid-loop. Each LvIpFilter item's Tag is an index into IpFilterDataBase,
' so the list view, not the database, decides which ranges are shown, copied, searched and saved.
' PopulateLvIpfilter rebuilds those Tags after every load or append.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System

Imports System.Collections.Generic
Imports System.Drawing
Imports System.Diagnostics
Imports System.IO
Imports System.Runtime.InteropServices
Imports system.Globalization
Imports Microsoft.Win32

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

#Region "Directory Swap"
#End Region

#Region "Picture"
#End Region

#Region "Menu Downloads"

    ''' <summary>
    ''' Launches the external preview dialog for the selected download. It stops early if
    ''' AviPreviewC.exe has not been located, and asks before trying a file that GetFileType does
    ''' not call "Video".
    ''' </summary>
    Private Sub CMenuAviPreviewC_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Dim FileType As String

        'check for preview path
        If Not File.Exists(Prefs.PathAviPreviewC) Then
            Result = MsgBox("You havent located AviPreviewC.exe yet. Goto the options and do so.", MsgBoxStyle.Exclamation, "Cant do something with nothing..")
            Exit Sub
        End If

        ' This guard recurs in every download handler and lets indices 0 through ListCount,
        ' inclusive, reach PartMetDatabase.Item.
        If SelDownload < 0 Or SelDownload > PartMetDatabase.ListCount Then Exit Sub

        ' FileType is reused below to hold the full .part path, so the type check must happen
        ' before that.
        FileType = GetFileType(PartMetDatabase.Item(SelDownload).FileName)

        If Not FileType = "Video" Then
            Result = MsgBox("This is probably not a video file, but you want to try and preview anyway?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Odd..")
            If Result = MsgBoxResult.No Then Exit Sub
        End If

        'Set variables
        FileType = Prefs.IniPartMet(0) & PartMetDatabase.Item(SelDownload).PartFileName

        ' The .part is found by joining the first IniPartMet entry with the record's PartFileName.
        ' If that file is gone, no preview is attempted.
        If File.Exists(FileType) Then
            'Set variables
            AviCPreviewIN = FileType
            ' AviCPreviewIN and AviCPreviewOUT must be set before the dialog is created. The
            ' output is named "Prv_" plus the download's display FileName, so it differs from the
            ' .part name.
            AviCPreviewOUT = StripDirFromString(FileType) & "Prv_" & PartMetDatabase.Item(SelDownload).FileName

            ' The dialog is modal, and it is disposed as soon as ShowDialog returns.
            FormAviPreviewCFrontend = New clsFrmAviPreviewCfrontend()
            FormAviPreviewCFrontend.ShowDialog(DefInstance)
            FormAviPreviewCFrontend.Dispose()

        Else
            Result = MsgBox("Whoops, who stole the part file? I cant find it, so maybe the movie finished downloading..", MsgBoxStyle.Exclamation, "Drat.")
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Clears the stored partial hashes of the selected download and rewrites its .part.met. A
    ''' failure anywhere after the confirmation is only logged.
    ''' </summary>
    Private Sub MnuDownResetPartialHashset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuDownResetPartialHashset.Click
        Dim dTmp As ClsPartMetRecord

        ' Same index guard as the other download handlers.
        If SelDownload < 0 Or SelDownload > PartMetDatabase.ListCount Then Exit Sub

        Try
            Result = MsgBox("Are you sure you want to delete the hashset from:" & vbCrLf & PartMetDatabase.Item(SelDownload).FileName, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Be Honest..")
            If Result = MsgBoxResult.No Then Exit Sub

            'Update list of MD4's, and then save to file
            LogEntry("Part.met: Removing Partial Hashset from database entry..", True, False, "Alert..")

            ' The record is copied out, edited and stored back through Item, then written to disk.
            ' Skipping the store-back would leave the edit out of the database before WriteToFile
            ' runs.
            dTmp = PartMetDatabase.Item(SelDownload)
            dTmp.HashCount = 0
            dTmp.HashSet = New Collection()
            PartMetDatabase.Item(SelDownload) = dTmp

            LogEntry("Part.met: Saving new .Part.Met now..", True, False, "Alert..")
            ' Only the record at SelDownload is saved, not the whole database.
            PartMetDatabase.WriteToFile(SelDownload, "")

            LogEntry("Part.met: Partial hash reset successfully.", True, False, "Alert..")

        Catch ex As Exception
            LogEntry("Part.met: Error resetting partial hash.", True, False, "Alert..")
        End Try

    End Sub

    ''' <summary>
    ''' Changes only the FileName kept inside the .part.met. No file on disk is renamed.
    ''' </summary>
    Private Sub MnuDownChangeLocalFilename_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuDownChangeLocalFilename.Click
        Dim dTmp As ClsPartMetRecord
        Dim TmpStr As String

        If SelDownload < 0 Or SelDownload > PartMetDatabase.ListCount Then Exit Sub

        Try
            ' InputBox returns an empty string when cancelled, so an empty entry and a cancel both
            ' end here without saving.
            TmpStr = InputBox("Enter a new Local File Name:", "...", PartMetDatabase.Item(SelDownload).FileName)
            If TmpStr.Length = 0 Then Exit Sub
            ' Same copy, edit and store-back order as the hashset reset, so WriteToFile sees the
            ' new name.
            dTmp = PartMetDatabase.Item(SelDownload)
            dTmp.FileName = TmpStr

            PartMetDatabase.Item(SelDownload) = dTmp
            LogEntry("Part.met: Saving new .Part.Met now..", True, False, "Alert..")
            PartMetDatabase.WriteToFile(SelDownload, "")
            ' The row updated is the focused list view item, which is expected to be the selected
            ' download.
            LvDownLoads.FocusedItem.Text = TmpStr
            LogEntry("Part.met: Local Filename Changed.", True, False, "Alert..")

        Catch ex As Exception
            LogEntry("Part.met: Error saving .Part.Met", True, False, "Alert..")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected download's .part.met and its .part from disk, then drops the row from
    ''' LvDownLoads. The PartMetDatabase entry itself is left in place.
    ''' </summary>
    Private Sub MnuDownloadsDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuDownloadsDelete.Click
        Dim Target As String
        Dim RecTmp As New ClsPartMetRecord
        Dim TargetTmp As String

        If SelDownload < 0 Or SelDownload > PartMetDatabase.ListCount Then Exit Sub

        ' The record comes from the Tag of the list view row at SelDownloadList, not from
        ' SelDownload, which is only range-checked above.
        RecTmp = PartMetDatabase.Item(LvDownLoads.Items.Item(SelDownloadList).Tag)

        Target = RecTmp.Path
        ' The .part beside it: the path without its ".met".
        TargetTmp = Target.Substring(0, Target.Length - 4)

        'Confirm, blow away file
        Result = MessageBox.Show("Are you sure you want to delete " & RecTmp.FileName & "?", "Confirm action.", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
        ' The dialog defaults to No, and anything other than Yes cancels with a log entry.
        If Result <> DialogResult.Yes Then
            LogEntry("Part.met: Delete aborted.", True, False, "Alert..")
            Exit Sub
        End If

        Try      'to delete files
            LogEntry("Part.met: Deleting " & Target, True, False, "Alert..")
            ' Each file is checked before deletion, so a missing file is logged rather than
            ' thrown. The second file is still tried when the first is absent.
            If File.Exists(Target) Then
                File.Delete(Target)
                LogEntry("Part.met: Deleted " & Target, True, False, "Alert..")
            Else : LogEntry("Part.met: Cannot find " & Target, True, False, "Alert..")
            End If

            LogEntry("Part.met: Deleting " & TargetTmp, True, False, "Alert..")
            If File.Exists(TargetTmp) Then
                File.Delete(TargetTmp)
                LogEntry("Part.met: Deleted " & TargetTmp, True, False, "Alert..")
            Else : LogEntry("Part.met: Cannot find " & TargetTmp, True, False, "Alert..")
            End If

            'If all went well remove item from listbox..
            LvDownLoads.Items.Item(SelDownloadList).Remove()

        Catch Fnf As FileNotFoundException
            ' Reached only if a delete throws FileNotFoundException. The list view row is then
            ' kept.
            Result = MessageBox.Show("One of the files not found. Try locating and manually deleting.", Fnf.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Catch Ex As Exception

            ' An exception raised from a method named WinIOError is reported as an I/O problem.
            ' Any other exception goes to RecordException.
            If Ex.TargetSite.Name.Equals("WinIOError") Then
                Result = MessageBox.Show("I/O error. Try locating and manually deleting." & vbCrLf & Ex.Message, "IO Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                RecordException("MnuDownloadsDelete_Click", Ex, "none")
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Renames a block of selected downloads to sequential three-digit numbers from a starting
    ''' value, moving each .part and writing a new .part.met. Each step checks for name clashes, and
    ''' the process halts on the first one. Example: start 100, first file "005.part", new names
    ''' "100.part" and "100.part.met".
    ''' </summary>
    Private Sub MnuDownRenumber_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuDownRenumber.Click
        Dim TmpStr, NumText, NewPartFilename, NewLocalFilename, NewMetFilename, CurrentPath As String
        Dim ProgressRange, Counter As Integer
        Dim PartFileList, PartFilePath, Selected As Collection
        Dim Position As Single
        Dim FileNum, Count, NumBase, TmpInt As Integer
        Dim MetRecord As ClsPartMetRecord

        'Prompt for initial file number (which will increment successively)
        NumText = InputBox("Emule needs to be shut down for this. This allows you to rename/number a block of .part and .part.met files. " & _
                           "All selected will be renamed sequentially from the entered number." & vbCrLf & _
                           "Enter the starting number (0-999):", "Block part renamer", "100")
        ' NumBase starts at -1 so a cancelled or non-numeric entry, where CType throws and the
        ' Catch swallows it, fails the 0–999 range check below.
        NumBase = -1

        Try : NumBase = CType(NumText, Integer)
        Catch : End Try

        ' Both out-of-range numbers and a cancel end here with a single message.
        If NumBase < 0 Or NumBase > 999 Then
            Result = MsgBox("Bad number entered or User cancelled", MsgBoxStyle.Exclamation, "Damn")
            LogEntry("Part.met Renumber: Bad file number entered or User Cancelled.", True, False, "Alert..")
            Exit Sub
        End If

        'Assemble list of selected items..
        PartFileList = New Collection()
        PartFilePath = New Collection()
        Selected = New Collection()
        Count = 0

        ' Three 1-based collections are built in parallel: database indices from the Tags, list
        ' view positions, and part file names. Item n in each refers to the same download.
        For Counter = 0 To LvDownLoads.SelectedItems.Count - 1
            Count = Count + 1
            Selected.Add(LvDownLoads.SelectedItems(Counter).Tag)
            PartFilePath.Add(LvDownLoads.SelectedIndices(Counter))
            ' Count is incremented before this line, so Selected.Item(Count) reads the Tag just
            ' added.
            PartFileList.Add(PartMetDatabase.Item(Selected.Item(Count)).PartFileName)
        Next

        ' The check adds the full count to the base. Start 995 with 5 files gives 1000 and is
        ' refused.
        If NumBase + Count > 999 Then
            Result = MsgBox("Choose a smaller number.. that would overrun the 999 limit i got set.", MsgBoxStyle.Information, "Try again..")
            LogEntry("Part.met: Number entered + Selected file count is too big.", True, False, "Alert..")
            Exit Sub
        End If

        NumText = "Do you want to rename these files starting at " & NumBase & vbCrLf
        ' At most five names are listed in the confirmation. With more, "..." follows them.
        If Count > 5 Then ProgressRange = 5 Else ProgressRange = Count

        For Counter = 1 To ProgressRange
            NumText += PartFileList(Counter) + vbCrLf
        Next

        If Count > 5 Then NumText = NumText & "..." & vbCrLf

        Result = MsgBox(NumText, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm rename")
        If Not Result = MsgBoxResult.Yes Then
            LogEntry("Part.met: Chickened out..", True, False, "Alert..")
            Exit Sub
        End If

        ' CmbMainPath.Text is used as a directory prefix and joined directly to the file names, so
        ' it needs its trailing separator.
        CurrentPath = CmbMainPath.Text

        '-----------------------------------------
        ' Reindex remaining files
        '-----------------------------------------
        ProgressBar.InitProgressBar(Nothing)

        FileNum = FreeFile()

        ' Position runs from 1/Count up to exactly 1 on the last file.
        For Counter = 1 To Count
            Position = Counter / Count
            ProgressBar.UpdateProgressBar(Position)

            NewLocalFilename = PartFileList.Item(Counter)
            NewPartFilename = PartFileList.Item(Counter) & ".met"

            ' TmpInt is the position of the first dot. Everything from that dot onward is kept as
            ' the extension part of the new name.
            TmpInt = InStr(1, PartFileList(Counter), ".")
            ' For "005.part" the dot is at 4, so 8−4+1 = 5 characters, ".part", come from the
            ' right. The "000"-padded number, NumBase + Counter − 1 = 100 for the first file,
            ' gives its last three digits, "100". The result is "100.part".
            NumText = MyRight("000" & NumBase + (Counter - 1), 3) & MyRight(PartFileList(Counter), Len(PartFileList(Counter)) - TmpInt + 1)

            TmpStr = NumText
            NewMetFilename = NumText & ".met"

            ' The old .part.met is read from disk here rather than from the in-memory database,
            ' and only its PartFileName is changed before it is written under the new name.
            MetRecord = PartMetDatabase.GetFromFile(CurrentPath & NewPartFilename, False)
            MetRecord.PartFileName = TmpStr

            ' If the target .part.met already exists, the run stops before writing anything for
            ' this file. Files renamed earlier stay renamed.
            If File.Exists(CurrentPath & NewMetFilename) Then
                Result = MsgBox(NewMetFilename & " already exists! Process halted!" & vbCrLf & Counter & " files already renamed.. Nothing lost, so dont worry.")
                LogEntry("Part.met: Rename process obstructed by a file..", True, False, "Alert..")
                Exit Sub
            Else
                'Write part.met
                PartMetDatabase.WriteToFile(MetRecord, CurrentPath & NewMetFilename)

                ' The .part is moved only if it exists. Otherwise only the new .part.met is
                ' written, and this is logged.
                If File.Exists(CurrentPath & NewLocalFilename) Then
                    ' A clash on the new .part name removes the .part.met just written, so this
                    ' file is left in its old state before halting.
                    If File.Exists(CurrentPath & TmpStr) Then
                        File.Delete(CurrentPath & NewMetFilename)
                        Result = MsgBox(TmpStr & " already exists! Process halted!" & vbCrLf & Counter & " files already renamed.. Nothing lost, so dont worry.")
                        LogEntry("Part.met: Rename process obstructed by a file..", True, False, "Alert..")
                        Exit Sub
                    Else
                        ' The move comes first and the old .part.met is deleted only after it
                        ' succeeds. A failing move throws before the old met is lost.
                        File.Move(CurrentPath & NewLocalFilename, CurrentPath & TmpStr)
                        File.Delete(CurrentPath & NewPartFilename)
                    End If

                Else
                    LogEntry("Part.met: No part.met file found for this part.met (" & CurrentPath & NewLocalFilename & ").", True, False, "Alert..")
                End If

                'update display
                LvDownLoads.Items(CInt(PartFilePath(Counter))).SubItems(8).Text = TmpStr

                'We dont write our part.met file just yet.
                PartMetDatabase.SetPartFileName(TmpStr, Selected.Item(Counter))
            End If

        Next

        ' Count is the number selected. Any halt above exits before this line.
        LogEntry("Part.met: Congrats! " & Count & " downloads renamed.", True, False, "Alert..")

    End Sub

    ''' <summary>
    ''' Opens the part.met tools dialog modally and disposes it afterwards.
    ''' </summary>
    Private Sub MnuDownTools_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuDownTools.Click
        FormPartMetTools = New clsFrmPartMetTools()
        FormPartMetTools.ShowDialog(DefInstance)
        FormPartMetTools.Dispose()
    End Sub

#End Region

#Region "Menu ClipBoard"

    ''' <summary>
    ''' Puts the selected download's display FileName on the clipboard as plain text.
    ''' </summary>
    Private Sub MnuDownloadsClipBoardCopyFilename_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuDownloadsClipBoardCopyFilename.Click
        Dim TmpStr As String
        Dim MyData As DataObject

        If SelDownload < 0 Or SelDownload > PartMetDatabase.ListCount Then Exit Sub

        TmpStr = PartMetDatabase.Item(SelDownload).FileName

        MyData = New DataObject
        MyData.SetData(DataFormats.Text, TmpStr)
        Clipboard.SetDataObject(MyData)

        LogEntry(TmpStr & " copied to clipboard.", True, False, "Alert..")

    End Sub

    ''' <summary>
    ''' Same as the filename copy, but copies the on-disk PartFileName instead.
    ''' </summary>
    Private Sub MnuDownloadsClipBoardCopyPartFileName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuDownloadsClipBoardCopyPartFileName.Click
        Dim TmpStr As String
        Dim MyData As DataObject

        If SelDownload < 0 Or SelDownload > PartMetDatabase.ListCount Then Exit Sub

        TmpStr = PartMetDatabase.Item(SelDownload).PartFileName

        MyData = New DataObject
        MyData.SetData(DataFormats.Text, TmpStr)
        Clipboard.SetDataObject(MyData)

        LogEntry(TmpStr & " copied to clipboard.", True, False, "Alert..")

    End Sub

    ''' <summary>
    ''' Copies the link text built by the record's GetLink(False).
    ''' </summary>
    Private Sub CMenuDownloadsClipBoardCopyED2Klink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuDownloadsClipBoardCopyED2Klink.Click
        Dim TmpStr As String
        Dim MyData As DataObject

        If SelDownload < 0 Or SelDownload > PartMetDatabase.ListCount Then Exit Sub

        TmpStr = PartMetDatabase.Item(SelDownload).GetLink(False)

        MyData = New DataObject
        MyData.SetData(DataFormats.Text, TmpStr)
        Clipboard.SetDataObject(MyData)

        LogEntry(TmpStr & " copied to clipboard.", True, False, "Alert..")
    End Sub

#End Region

#Region "Progress Bar"

    ''' <summary>
    ''' The tooltip is active only while the pointer is over Picture1. MouseMove does nothing when
    ''' it is inactive.
    ''' </summary>
    Private Sub PicDownloadsProgressBar_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles Picture1.MouseHover
        ToolTip1.Active = True
        Cursor.Position = Cursor.Position
    End Sub

    Private Sub PicDownloadsProgressBar_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Picture1.MouseLeave
        ToolTip1.Active = False
    End Sub

    ''' <summary>
    ''' Shows which file part lies under the pointer. X is scaled to a position in the PicRange
    ''' range, and the count of PartSize steps before that position is taken as a 0-based part
    ''' index.
    ''' </summary>
    Private Sub PicDownloadsProgressBar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        If Not ToolTip1.Active Then Exit Sub

        Dim X As Integer

        X = e.X
        ' Without a positive PicRange there is nothing to scale against.
        If Not PicRange > 0 Then Exit Sub

        Dim Count As Integer = -1
        Dim Counter As Long

        ' Count ends one less than the number of loop passes. With a limit of 500 and PartSize
        ' 100, the passes at 1, 101, 201, 301 and 401 leave Count at 4.
        For Counter = 1 To X / Picture1.Size.Width * PicRange Step PartSize
            Count = Count + 1
        Next
        ' A limit under 1 runs no passes and would leave -1, so this clamps it to part 0.
        If Count < 0 Then Count = 0

        ToolTip1.SetToolTip(Picture1, "File Part:" & Count)
        Picture1.Update()

    End Sub

#End Region

#Region "IpFilter"

    ''' <summary>
    ''' Replaces IpFilterDataBase with the lines of the file named in CmbMainPath. The file is read
    ''' twice: once to count lines so the database can be sized, then once to import. The list view
    ''' is then rebuilt from the database.
    ''' </summary>
    Private Sub BtnIpFilterProcess_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnIpFilterProcess.Click
        Dim TmpStr, TmpStr2 As String
        Dim Counter, ItemCount As Integer
        Dim ThisPosition As Single
        Dim IpFilterfile As StreamReader

        'Sanity checks
        If Me.CmbMainPath.Text.Length = 0 Then
            Exit Sub
        End If
        ' IsProcessing must be cleared on every exit path after this point, including the early
        ' exits below, or all IpFilter handlers stay blocked.
        If IsProcessing Then Exit Sub
        IsProcessing = True

        Try
            'Check for file
            TmpStr = CmbMainPath.Text
            If Not File.Exists(TmpStr) Then
                LogEntry("IpFilter: File does not exist: " & TmpStr, True, False, "Alert..")
                IsProcessing = False
                Exit Sub
            End If

            'Get line count
            IpFilterfile = New StreamReader(TmpStr)
            ' ItemCount starts at -1 and ends as the last line index. A three-line file gives 2,
            ' and an empty file stays at -1.
            ItemCount = -1
            Do
                TmpStr2 = IpFilterfile.ReadLine
                ' Only the end of the file ends the count and the import; a blank line is counted
                ' and then refused as a bad line.
                If TmpStr2 Is Nothing Then Exit Do
                ItemCount = ItemCount + 1
            Loop

            'Exit if file empty
            IpFilterfile.Close()
            ' The file is closed before this check, and the first reader variable is later reused
            ' for the import pass.
            If ItemCount = -1 Then
                LogEntry("IpFilter: File empty.", True, False, "Alert..")
                IsProcessing = False
                Exit Sub
            End If

            'If the list is nothing, create it, if it is not empty, clear it, remove all elements.
            ProgressBar.InitProgressBar(Nothing)
            ' The database is cleared rather than recreated, so a load replaces anything loaded or
            ' appended before.
            If IpFilterDataBase Is Nothing Then
                IpFilterDataBase = New ClsIpFilter()
            Else
                IpFilterDataBase.Clear()
            End If

            ' ItemCount + 1 is the actual line count, used to pre-size before adding.
            IpFilterDataBase.IncreaseSize(ItemCount + 1)

            'Turn off sorting
            LvIpFilter.Sorting = SortOrder.None

            'Imports IpFilter.dat file to linked list
            IpFilterfile = New StreamReader(TmpStr)
            ' Counter starts at 0, so progress goes from 0 to (lines−1)/ItemCount = 1 by the last
            ' line read.
            Do
                ThisPosition = 1 / ItemCount * Counter
                ProgressBar.UpdateProgressBar(ThisPosition)
                TmpStr2 = IpFilterfile.ReadLine
                If TmpStr2 Is Nothing Then Exit Do
                ' Each raw line goes to AddItem in file order.
                IpFilterDataBase.AddItem(TmpStr2)
                Counter = Counter + 1
            Loop

            'Populate listview
            PopulateLvIpfilter()
        Catch
            LogEntry("IpFilter: Error occured during process.", True, False, "Alert..")
        End Try

        ' This close runs after the Try, so the reader is released whether or not the import
        ' threw.
        If Not IpFilterfile Is Nothing Then IpFilterfile.Close()
        UpdateCount()
        IsProcessing = False

    End Sub

    ''' <summary>
    ''' Rebuilds LvIpFilter from IpFilterDataBase, from index 0 through ListCount inclusive, giving
    ''' each item its Tag through GetListViewItem. It also totals IpsBlocked for every range, and
    ''' separately for ranges whose Block is below Prefs.IpFilterBlockThreshold, then logs both as
    ''' counts and percentages.
    ''' </summary>
    Private Sub PopulateLvIpfilter()
        Dim Counter, HeapVar As Integer
        Dim BlockedTmp As Long
        Dim BlockedFiltered As Long
        Dim BlockedTotal As Long
        Dim ThisPosition As Single
        Dim TmpStr As String
        Dim DataLineItem As New ListViewItem

        ' Clearing first means every item, and every Tag, comes fresh from the database. Rows
        ' removed with "remove selected" come back after any load or append.
        LvIpFilter.Items.Clear()

        HeapVar = IpFilterDataBase.ListCount

        ProgressBar.InitProgressBar(Nothing)

        'Load from linked list to listview
        For Counter = 0 To HeapVar
            ' ThisPosition reaches 1 on the last index, since Counter runs up to HeapVar.
            ThisPosition = 1 / HeapVar * Counter
            ProgressBar.UpdateProgressBar(ThisPosition)

            'Add this new entry to a report on how many ips are blocked.
            LvIpFilter.Items.Add(IpFilterDataBase.GetListViewItem(Counter))
            ' BlockedTotal counts all ranges. BlockedFiltered only counts those below the
            ' threshold.
            BlockedTmp = IpFilterDataBase.IpsBlocked(Counter)
            BlockedTotal = BlockedTotal + BlockedTmp
            If IpFilterDataBase.Item(Counter).Block < Prefs.IpFilterBlockThreshold Then
                BlockedFiltered = BlockedFiltered + BlockedTmp
            End If
        Next

        ' The first percentage is BlockedFiltered as a share of BlockedTotal: 250 of 1000 gives
        ' 25.0.
        TmpStr = "FrmMain.vb.PopulateLvIpfilter: " & _
                                           BlockedFiltered.ToString & " IpsBlocked. " & _
                                           Format_Number(100 / BlockedTotal * BlockedFiltered, 1) & "% of the ips accounted for. " & _
                                           Format_Number(2.3283064376228985E-08 * BlockedFiltered, 1) & "% of ip address space"
        LogEntry(TmpStr, True, False, "Alert..")

    End Sub

    ''' <summary>
    ''' Each click on a column flips LvIpFilterSortOrder between Descending and Ascending, starting
    ''' from Descending, and sorts with a ListViewSorter built for that column.
    ''' </summary>
    Private Sub LvIpFilter_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles LvIpFilter.ColumnClick
        'handle listview sort parameters

        Dim auxSorter As Object

        ' IsProcessing is set for the sort, so selection changes during it do not call
        ' UpdateSelCount.
        If IsProcessing Then Exit Sub

        'Set the column number that is to be sorted; default to descending.
        auxSorter = New ListViewSorter(e.Column, 5)
        IsProcessing = True

        'Set the SortOrderProcessTypes based on toggle-button behaviour:
        Select Case LvIpFilterSortOrder
            ' The order toggles on each click regardless of which column was clicked.
            Case SortOrder.Ascending
                LvIpFilterSortOrder = SortOrder.Descending
            Case SortOrder.Descending
                LvIpFilterSortOrder = SortOrder.Ascending
            Case SortOrder.None 'This always was my least favorite part of MS visual development. They invented a new function
                LvIpFilterSortOrder = SortOrder.Descending 'just cos they felt like it.. Not so.. Slap across the ole wrist.. Bad MS.. Bad!
        End Select

        'Perform the sort with these new sort options.
        Me.LvIpFilter.ListViewItemSorter = auxSorter

        ' The sorter was just assigned, so this branch goes to Sort().
        If LvIpFilter.ListViewItemSorter Is Nothing Then
            LvIpFilter.ListViewItemSorter = auxSorter
        Else
            LvIpFilter.Sort()
        End If
        IsProcessing = False

    End Sub

    ''' <summary>
    ''' Recounts the selection only when no bulk operation is running. Loops that change many
    ''' selections call UpdateSelCount once at their end instead.
    ''' </summary>
    Private Sub LvIpFilter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvIpFilter.SelectedIndexChanged
        If Not IsProcessing Then UpdateSelCount()
    End Sub

    ''' <summary>
    ''' Rows are removed only from LvIpFilter. Because saving walks the list view, removed ranges
    ''' are left out of the next save, but they reappear on a repopulate.
    ''' </summary>
    Private Sub MnuIpFilterRemoveSelected_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuIpFilterRemoveSelected.Click
        'Remove selected items from the listview, but not from the linked list.
        Dim i As Integer = 0
        If IsProcessing Then Exit Sub
        IsProcessing = True

        ' The upper bound is read once, so the loop runs for the original selection count even
        ' though the selection shrinks.
        For i = 1 To LvIpFilter.SelectedItems.Count
            ' Index 0 of the selection is always removed, since each removal shifts the remaining
            ' selected indices down.
            LvIpFilter.Items.RemoveAt(LvIpFilter.SelectedIndices(0))
        Next

        UpdateCount()
        IsProcessing = False
        ' After For i = 1 To n, i is n + 1, so i − 1 is the number removed. With nothing selected
        ' the loop does not run and this logs 0.
        LogEntry("IpFilter: " & CType(i - 1, String) & " items removed.", True, False, "Alert..")
    End Sub

    ''' <summary>
    ''' Opens the add dialog modally, then appends the database entry at ListCount, the last index,
    ''' to the list view.
    ''' </summary>
    Private Sub MnuIpFilterEnterNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuIpFilterEnterNew.Click
        If IpFilterDataBase Is Nothing Then IpFilterDataBase = New ClsIpFilter()
        FormIpFilterAdd = New clsFrmIpFilterAdd()
        FormIpFilterAdd.ShowDialog(DefInstance)
        FormIpFilterAdd.Dispose()
        ' This line runs whether or not the dialog added anything.
        LvIpFilter.Items.Add(IpFilterDataBase.GetListViewItem(IpFilterDataBase.ListCount))
        UpdateCount()
    End Sub

    ''' <summary>
    ''' Writes the stored Line of each range still in LvIpFilter, in list view order, to a file the
    ''' user chooses, after BackupFile has handled any existing copy.
    ''' </summary>
    Private Sub MnuIpFilterSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuIpFilterSaveAsIPf.Click
        'overwrite ipfilter.dat with a new shiny ipfilter, and me be happy..
        Dim ItemCount, Counter As Integer
        Dim FileString As String
        Dim IpFilterfile As StreamWriter
        Dim ThisPosition As Single

        ' An empty list stops the save before IsProcessing is set.
        If LvIpFilter.Items.Count = 0 Then Exit Sub
        If IsProcessing Then Exit Sub
        IsProcessing = True

        Try
            'Present save file dialog
            With SaveFileDialog1
                .Title = "Choose a name for this IpFilter.dat file."
                .Filter = "Dat Files (*.Dat)|*.dat|All Files (*.*)|*.*"
                .FileName = "ipfilter.dat"
                .InitialDirectory = Prefs.PathLastUsedDir
                ' The dialog does not warn about overwriting. Replacement is handled by the
                ' BackupFile call instead.
                SaveFileDialog1.OverwritePrompt = False
                If Not .ShowDialog = DialogResult.OK Then
                    LogEntry("Save IpFilter: Save Canceled", True, False, "Alert..")
                    Exit Sub
                Else
                    FileString = SaveFileDialog1.FileName
                    Prefs.PathLastUsedDir = StripDirFromString(SaveFileDialog1.FileName)
                End If
            End With

            'Backup if file already exists
            If Not BackupFile(FileString) Then
                ' A failed or cancelled backup stops the save before the file is opened for
                ' writing.
                LogEntry("Save IpFilter: Backup and consequently Save Process failed or cancelled.", True, False, "Alert..")
                Exit Sub
            End If

            'Write the IpFilter.dat file
            IpFilterfile = New StreamWriter(FileString)
            ItemCount = LvIpFilter.Items.Count
            ProgressBar.InitProgressBar(Nothing)

            For Counter = 0 To ItemCount - 1
                ' Each row's Tag picks the database record, so the current sort order and any
                ' removed rows shape the file.
                IpFilterfile.WriteLine(IpFilterDataBase.Item(LvIpFilter.Items(Counter).Tag).Line)
                ThisPosition = Counter / ItemCount
                ProgressBar.UpdateProgressBar(ThisPosition)
            Next

        Catch
            LogEntry("Save IpFilter: An error occured during the save process. It hurt too.", True, False, "Alert..")
        Finally
            ' Finally also runs on the Exit Sub paths inside the Try, so the writer is closed and
            ' IsProcessing reset in every case.
            If Not IpFilterfile Is Nothing Then IpFilterfile.Close()
            IsProcessing = False
            LogEntry("Save IpFilter: IpFilter.Dat file saved! It contained " & ItemCount & " entries.", True, False, "Alert..")
        End Try

    End Sub

    ''' <summary>
    ''' Selects every row whose range contains the entered IP and scrolls the first match into view.
    ''' Every other row is deselected in the same pass.
    ''' </summary>
    Private Sub MnuIpFilterSelectIp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuIpFilterSelectIp.Click
        'ask for ip to scan for, populate MnuIpFilterCount with results.
        Dim TmpStr As String
        Dim SearchResults As Boolean
        Dim Counter, DataIndex, ItemCount, Results As Integer
        Dim ip As Long
        Dim ThisPosition As Single

        If IsProcessing Then Exit Sub

        TmpStr = InputBox("Enter the ip to scan for:", "Select entries housing this Ip", "")
        IsProcessing = True

        ' CheckIP must accept the text. Otherwise IsProcessing is reset and nothing changes.
        If CheckIP(TmpStr) Then
            LogEntry("IpFilter, Select by Ip: Scanning..", True, False, "Alert..")
            ProgressBar.InitProgressBar(Nothing)
            ' The IP is converted through SwitchIp64 to a Long, so it compares numerically against
            ' each record's IpStart and IpEnd.
            ip = SwitchIp64(TmpStr)
            ItemCount = LvIpFilter.Items.Count - 1

            ' ItemCount here is the last index, not the number of items.
            For Counter = 0 To ItemCount
                LvIpFilter.Items(Counter).Selected = False
                DataIndex = LvIpFilter.Items(Counter).Tag
                ' Both ends are inclusive. An IP equal to IpStart or IpEnd matches.
                If ip >= IpFilterDataBase.Item(DataIndex).IpStart And ip <= IpFilterDataBase.Item(DataIndex).IpEnd Then
                    ' SearchResults only records that a match was found, so only the first match
                    ' is scrolled into view.
                    If SearchResults = False Then
                        SearchResults = True
                        LvIpFilter.EnsureVisible(Counter)
                    End If
                    LvIpFilter.Items(Counter).Selected = True
                    Results = Results + 1
                End If
                ThisPosition = 1 / ItemCount * Counter
                ProgressBar.UpdateProgressBar(ThisPosition)
            Next Counter
        Else
            LogEntry("IpFilter, Select by Ip: Bad Ip Entered.", True, False, "Alert..")
            IsProcessing = False
            Exit Sub
        End If

        LogEntry("IpFilter, Select by Ip: " & Results.ToString & " Entries selected.", True, False, "Alert..")
        ' Called once, after IsProcessing has suppressed the per-row selection events.
        UpdateSelCount()
        IsProcessing = False
    End Sub

    ''' <summary>
    ''' Append (CMenuIpFilterAppend) and Append PeerGuardian (CMenuIpFilterAppendPG): the load of
    ''' BtnIpFilterProcess on a picked file, into the list as it stands.
    ''' </summary>
    Private Sub MnuIpFilterAppend_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuIpFilterAppend.Click, CMenuIpFilterAppendPG.Click
        ' Lines are added after the existing entries without clearing the database, unlike
        ' BtnIpFilterProcess.
        Dim TmpStr As String
        ' The format is chosen by which menu item raised the event.
        Dim PeerGuardian As Boolean = sender Is CMenuIpFilterAppendPG
        Dim IpFilterfile As StreamReader

        If IsProcessing Then Exit Sub
        With OpenFileDialog1
            .Title = If(PeerGuardian, "Locate a PeerGuardian file to Append..", "Locate an IpFilter file to Append..")
            .Filter = If(PeerGuardian, "PeerGuardian Files (*.P2p;*.Txt)|*.p2p;*.txt", "IpFilter Files (*.Dat;*.Txt)|*.dat;*.txt") & "|All Files (*.*)|*.*"
            .InitialDirectory = Prefs.PathLastUsedDir
            .CheckFileExists = True
            If Not .ShowDialog = DialogResult.OK Then
                LogEntry("IpFilter: Append Cancelled.", True, False, "Alert..")
                Exit Sub
            End If
            Prefs.PathLastUsedDir = StripDirFromString(.FileName)
        End With
        IsProcessing = True

        Try
            ' The database is created if no load has happened yet.
            If IpFilterDataBase Is Nothing Then IpFilterDataBase = New ClsIpFilter()
            IpFilterfile = New StreamReader(OpenFileDialog1.FileName)
            Do
                TmpStr = IpFilterfile.ReadLine
                If TmpStr Is Nothing Then Exit Do
                ' PeerGuardian lines go through AddPeerGuardianItem, and all other lines through
                ' AddItem.
                If PeerGuardian Then IpFilterDataBase.AddPeerGuardianItem(TmpStr) Else IpFilterDataBase.AddItem(TmpStr)
            Loop
            ' The whole list view is rebuilt, so rows removed earlier reappear along with the new
            ' ones.
            PopulateLvIpfilter()
        Catch
            LogEntry("IpFilter: Error occured during append.", True, False, "Alert..")
        End Try

        If Not IpFilterfile Is Nothing Then IpFilterfile.Close()
        UpdateCount()
        IsProcessing = False
    End Sub

    ''' <summary>The first selected range as "IpStart - IpEnd" (CMenuIpFilterClipboardIp) or as its line.</summary>
    Private Sub MnuIpFilterClipboard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuIpFilterClipboardIp.Click, CMenuIpFilterClipboardLine.Click
        ' Acts only on the first selected row. With no selection it does nothing.
        Dim TmpStr As String
        Dim Record As clsIpFilterRecord

        If LvIpFilter.SelectedItems.Count = 0 Then Exit Sub
        ' The row's Tag gives the database index of the range.
        Record = IpFilterDataBase.Item(LvIpFilter.SelectedItems(0).Tag)
        If sender Is CMenuIpFilterClipboardIp Then
            ' Each end of the range is passed through SwitchIp64 to produce text.
            TmpStr = SwitchIp64(Record.IpStart) & " - " & SwitchIp64(Record.IpEnd)
        Else
            TmpStr = Record.Line
        End If

        Clipboard.SetDataObject(New DataObject(DataFormats.Text, TmpStr))
        LogEntry(TmpStr & " copied to clipboard.", True, False, "Alert..")
    End Sub

    ''' <summary>
    ''' Flips the selection of every row under IsProcessing, then recounts once at the end.
    ''' </summary>
    Private Sub MnuIpFilterInvertSelection_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuIpFilterInvertSelection.Click
        Dim Counter As Integer
        If IsProcessing Then Exit Sub
        IsProcessing = True
        ' Each row is visited once, so rows selected before become unselected and the reverse.
        For Counter = 0 To LvIpFilter.Items.Count - 1
            LvIpFilter.Items(Counter).Selected = Not LvIpFilter.Items(Counter).Selected
        Next
        UpdateSelCount()
        IsProcessing = False
    End Sub

    ''' <summary>
    ''' Writes the listed ranges in PeerGuardian form. LinePeerGuardian gives Nothing for a range
    ''' that is not blocked, and such a range is left out.
    ''' </summary>
    Private Sub MnuIpFilterSaveAsPG_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuIpFilterSaveAsPG.Click
        ' ItemCount counts only the lines written, which can be fewer than the rows in the list
        ' view.
        Dim ItemCount, Counter As Integer
        Dim FileString, TmpStr As String
        Dim IpFilterfile As StreamWriter

        If LvIpFilter.Items.Count = 0 Then Exit Sub
        If IsProcessing Then Exit Sub
        IsProcessing = True

        Try
            With SaveFileDialog1
                .Title = "Choose a name for this Guardian.p2p file."
                .Filter = "P2p Files (*.P2p)|*.p2p|All Files (*.*)|*.*"
                .FileName = "guardian.p2p"
                .InitialDirectory = Prefs.PathLastUsedDir
                .OverwritePrompt = False
                If Not .ShowDialog = DialogResult.OK Then
                    LogEntry("Save Guardian.p2p: Save Canceled", True, False, "Alert..")
                    Exit Sub
                End If
                FileString = .FileName
                Prefs.PathLastUsedDir = StripDirFromString(.FileName)
            End With

            If Not BackupFile(FileString) Then
                LogEntry("Save Guardian.p2p: Backup and consequently Save Process failed or cancelled.", True, False, "Alert..")
                Exit Sub
            End If

            IpFilterfile = New StreamWriter(FileString)
            ProgressBar.InitProgressBar(Nothing)
            ' Walks rows in list view order, using each Tag as the database index, as the .dat
            ' save does.
            For Counter = 0 To LvIpFilter.Items.Count - 1
                TmpStr = IpFilterDataBase.Item(LvIpFilter.Items(Counter).Tag).LinePeerGuardian
                ' A Nothing from LinePeerGuardian skips the row and leaves ItemCount unchanged,
                ' but progress still moves on.
                If Not TmpStr Is Nothing Then
                    IpFilterfile.WriteLine(TmpStr)
                    ItemCount = ItemCount + 1
                End If
                ProgressBar.UpdateProgressBar(Counter / LvIpFilter.Items.Count)
            Next
            LogEntry("Save Guardian.p2p: File saved! It contained " & ItemCount & " entries.", True, False, "Alert..")

        Catch
            LogEntry("Save Guardian.p2p: An error occured during the save process.", True, False, "Alert..")
        Finally
            If Not IpFilterfile Is Nothing Then IpFilterfile.Close()
            IsProcessing = False
        End Try

    End Sub

#End Region

End Class
