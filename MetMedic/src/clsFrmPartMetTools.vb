' Shows the part.met records held in the shared PartMetDatabase on four tabs: hash lists, a gap
' editor and a download merge. Load fills every combo box and both merge list views in database
' order, so a combo SelectedIndex or a list item's Tag is also the database index the other
' handlers use. The gap editor changes the selected record's gaps in memory through its GapEdit
' methods and writes them to disk only when BtnGapsSave is clicked. MoveData finds the source data
' that falls inside the destination's gaps, draws both bars and, after the user confirms, copies
' those byte ranges into the destination part file and rewrites its gap list. Window size and
' position are kept in MainModule.FrmDetailsPartInfo: Load restores them and Closing stores them.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Math
Imports System.Collections.ArrayList
Public Class clsFrmPartMetTools
    ''' <summary>
    ''' Copied from Form1's SelDownload when the form loads.
    ''' </summary>
    Public SelDownload As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Restores the saved geometry, builds the database if no other code has built it yet, then
    ''' adds one entry per record to the three combo boxes and the two merge list views.
    ''' </summary>
    Private Sub FrmPartInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A zero Size or Point means no geometry has been stored yet, so the designer's default is
        ' kept.
        If MainModule.FrmDetailsPartInfo.Size.Equals(New Size(0, 0)) = False Then
            Me.Size = MainModule.FrmDetailsPartInfo.Size
        End If
        If MainModule.FrmDetailsPartInfo.Location.Equals(New Point(0, 0)) = False Then
            Me.Location = MainModule.FrmDetailsPartInfo.Location
        End If
        Me.SelDownload = Form1.DefInstance.SelDownload

        Dim i As Integer
        ' PartMetDatabase is shared state; it is created here with False only when it is Nothing,
        ' so an existing instance and its in-memory edits are reused.
        If PartMetDatabase Is Nothing Then
            PartMetDatabase = New ClsPartMet(False)
        End If

        Dim Li As ListViewItem, Li2 As ListViewItem
        Dim tStr As String
        ' The loop includes ListCount, so ListCount serves as the highest index; the other
        ' handlers accept that same bound and reject only indx > ListCount.
        For i = 0 To PartMetDatabase.ListCount
            ' Entry text is the part file name in brackets followed by the file name, e.g.
            ' "(3.part) film.avi".
            tStr = "(" & PartMetDatabase(i).PartFileName & ") " & PartMetDatabase(i).FileName
            CmbFileList1.Items.Add(tStr)
            CmbFileList2.Items.Add(tStr)
            CmbFileListGapEditor.Items.Add(tStr)

            Li = New ListViewItem
            Li.Text = PartMetDatabase(i).FileName
            Li.SubItems.Add(NumberOperations.FormatFileSize(PartMetDatabase(i).FileSize))
            ' The database index is stored as a string; the merge handlers convert it back with
            ' CInt to pick the source and destination records.
            Li.Tag = i.ToString
            LvMergeLeft.Items.Add(Li)

            Li2 = New ListViewItem
            Li2.Text = PartMetDatabase(i).FileName
            Li2.SubItems.Add(NumberOperations.FormatFileSize(PartMetDatabase(i).FileSize))
            Li2.Tag = i.ToString
            LvMergeRight.Items.Add(Li2)

        Next i

    End Sub

    ''' <summary>
    ''' Builds all rows in an array first, with the final hash as row 0 and the part hashes as rows
    ''' 1 to Count, then swaps them into LvHashSet1 in a single AddRange and redraws ProgBar1 for
    ''' the record.
    ''' </summary>
    Private Sub CmbFileList1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbFileList1.SelectedIndexChanged
        'displays the hash codes in the part.met file.
        Dim i As Integer
        Dim gfx As System.Drawing.Graphics
        gfx = ProgBar1.CreateGraphics
        Dim indx As Integer = CmbFileList1.SelectedIndex

        ' SelectedIndex is -1 when nothing is selected, which this check rejects.
        If indx < 0 Or indx > PartMetDatabase.ListCount Then Exit Sub
        Dim LiAr(-1) As ListViewItem
        ' 0 To Count gives Count + 1 slots, for example four rows for three part hashes, because
        ' slot 0 holds the final hash.
        ReDim LiAr(0 To PartMetDatabase(indx).HashSet.Count)
        ' i is still at its default of 0 here, so this first item is the "Final" row.
        LiAr(i) = New ListViewItem

        LiAr(i).Text = "Final"
        LiAr(i).SubItems.Add(MetFile.BytestoString(PartMetDatabase(indx).Hash))
        LiAr(i).ForeColor = System.Drawing.Color.Blue
        For i = 1 To PartMetDatabase(indx).HashSet.Count
            LiAr(i) = New ListViewItem
            LiAr(i).Text = i.ToString
            ' HashSet is a 1-based collection, so item i lines up with row i; each item is passed
            ' through CStr before BytestoString.
            LiAr(i).SubItems.Add(MetFile.BytestoString(CStr(PartMetDatabase(indx).HashSet.Item(i))))
            LiAr(i).ForeColor = System.Drawing.Color.DarkBlue
        Next i

        ' Layout is suspended while the list is cleared and refilled, so it is redrawn once rather
        ' than once per item.
        LvHashSet1.SuspendLayout()
        LvHashSet1.Items.Clear()
        LvHashSet1.Items.AddRange(LiAr)
        LvHashSet1.ResumeLayout()
        LiAr = Nothing
        ' A gap number of -1 draws the bar with no gap chosen; LvGaps_SelectedIndexChanged passes
        ' the selected gap number in its place.
        Form1.DefInstance.PaintProgressBar(gfx, indx, -1)
    End Sub

    ''' <summary>
    ''' Same as CmbFileList1_SelectedIndexChanged, but fills LvHashSet2 and ProgBar2 so two records
    ''' can be compared side by side.
    ''' </summary>
    Private Sub CmbFileList2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbFileList2.SelectedIndexChanged
        'displays the hash codes in the part.met file.
        Dim i As Integer
        Dim gfx As System.Drawing.Graphics
        gfx = ProgBar2.CreateGraphics
        Dim indx As Integer = CmbFileList2.SelectedIndex
        If indx < 0 Or indx > PartMetDatabase.ListCount Then Exit Sub

        Dim LiAr(-1) As ListViewItem
        ReDim LiAr(0 To PartMetDatabase(indx).HashSet.Count)
        ' Writes the selected file name to the log before the rows are built.
        Form1.DefInstance.LogEntry(PartMetDatabase(indx).FileName, True, False, "Alert..")
        LiAr(i) = New ListViewItem

        LiAr(i).Text = "Final"
        LiAr(i).SubItems.Add(MetFile.BytestoString(PartMetDatabase(indx).Hash))
        LiAr(i).ForeColor = System.Drawing.Color.Blue
        For i = 1 To PartMetDatabase(indx).HashSet.Count
            LiAr(i) = New ListViewItem
            LiAr(i).Text = i.ToString
            LiAr(i).SubItems.Add(MetFile.BytestoString(CStr(PartMetDatabase(indx).HashSet.Item(i))))
            LiAr(i).ForeColor = System.Drawing.Color.DarkBlue
        Next i

        LvHashSet2.SuspendLayout()
        LvHashSet2.Items.Clear()
        LvHashSet2.Items.AddRange(LiAr)
        LvHashSet2.ResumeLayout()
        LiAr = Nothing
        Form1.DefInstance.PaintProgressBar(gfx, indx, -1)

    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Uses the OpenFileDialog shared on Form1 and starts in the last used folder; the chosen path
    ''' only goes into TxtPath and nothing is loaded here.
    ''' </summary>
    Private Sub BtnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowse.Click
        Dim str As String
        Form1.DefInstance.OpenFileDialog1.Title = "Locate the eDonkey part.met file."
        Form1.DefInstance.OpenFileDialog1.Filter = "Met Files (*.Met)|*.met|All Files (*.*)|*.*"
        Form1.DefInstance.OpenFileDialog1.InitialDirectory = MainModule.Prefs.PathLastUsedDir
        Form1.DefInstance.OpenFileDialog1.CheckFileExists = True
        Result = Form1.DefInstance.OpenFileDialog1.ShowDialog
        If Result <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        str = Form1.DefInstance.OpenFileDialog1.FileName
        ' The chosen file's folder becomes the start folder for the next browse.
        Prefs.PathLastUsedDir = MetFile.StripDirFromString(str)

        ' A path that is empty or a single null character is ignored and TxtPath stays as it was.
        If str.Length <> 0 And Not str.Equals(Chr(0)) Then
            TxtPath.Text = str
        End If

    End Sub

    ''' <summary>
    ''' Pumps pending messages each time the text changes, so the update shows while other work is
    ''' running.
    ''' </summary>
    Private Sub TxtInfo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtInfo.TextChanged
        DoEventsLoop.DoEvnts()
    End Sub

    Private Sub CmbFileListGapEditor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbFileListGapEditor.SelectedIndexChanged
        RefreshGapList()
    End Sub
    ''' <summary>
    ''' Rebuilds LvGaps from the selected record's 1-based Gaps collection, with the position,
    ''' start, finish and size of each gap, and redraws ProgBar3.
    ''' </summary>
    Private Sub RefreshGapList()
        'redraw the gap collection and add them to the gap LV.
        Dim i As Integer, Li As ListViewItem
        Dim gfx As Graphics = ProgBar3.CreateGraphics
        Dim indx As Integer = CmbFileListGapEditor.SelectedIndex

        ' Exits before Clear, so with no valid selection the rows already in LvGaps stay.
        If indx < 0 Or indx > PartMetDatabase.ListCount Then Exit Sub

        LvGaps.SuspendLayout()
        LvGaps.Items.Clear()

        For i = 1 To PartMetDatabase(indx).Gaps.Count
            Li = New ListViewItem
            Li.Text = CStr(i)
            Li.SubItems.Add(PartMetDatabase(indx).Gaps.Item(i).Start)
            Li.SubItems.Add(PartMetDatabase(indx).Gaps.Item(i).Finish)
            ' Size is Finish minus Start; a gap from 100 to 199 shows as 99 bytes.
            Li.SubItems.Add(NumberOperations.FormatFileSize(PartMetDatabase(indx).Gaps.Item(i).Finish - _
                PartMetDatabase(indx).Gaps.Item(i).Start))
            ' The Tag and Text both hold the gap's position in the collection; remove and edit
            ' read the Tag and the selection handler reads the Text.
            Li.Tag = i
            LvGaps.Items.Add(Li)
        Next i

        LvGaps.ResumeLayout()
        Li = Nothing
        Form1.DefInstance.PaintProgressBar(gfx, indx, -1)
    End Sub
    ''' <summary>
    ''' Redraws ProgBar3 with the selected gap marked.
    ''' </summary>
    Private Sub LvGaps_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LvGaps.SelectedIndexChanged
        Dim gfx As Graphics = ProgBar3.CreateGraphics
        Dim indx As Integer
        Dim GapNum As Integer

        Try
            indx = CmbFileListGapEditor.SelectedIndex
            ' SelectedIndexChanged also fires when an item is deselected, so SelectedItems can be
            ' empty here; the empty Catch drops that exception and the bar is left as it was.
            GapNum = CInt(LvGaps.SelectedItems(0).Text)
            Form1.DefInstance.PaintProgressBar(gfx, indx, GapNum)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Splits TabControl1's width between the two panels: with a width of 600 and PnlLeft.Left at
    ''' 0, PnlLeft gets 296, PnlRight starts at 298 and is 298 wide.
    ''' </summary>
    Private Sub FrmPartInfo_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim tmp As Integer
        ' Under Option Strict Off the Double from / is rounded into the Integer on assignment.
        tmp = (TabControl1.Width / 2) - 4
        PnlLeft.Width = tmp
        PnlRight.Left = PnlLeft.Left + PnlLeft.Width + 2
        PnlRight.Width = TabControl1.Width - PnlRight.Left - 4
    End Sub

    ''' <summary>
    ''' Stores the geometry that FrmPartInfo_Load restores the next time the form opens.
    ''' </summary>
    Private Sub clsFrmPartMetTools_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        MainModule.FrmDetailsPartInfo.Size = Me.Size
        MainModule.FrmDetailsPartInfo.Location = Me.Location
    End Sub

#Region "Gap Editor Code"
    ''' <summary>
    ''' Removes the selected gap from the record in memory by its Tag position, logs a message if
    ''' GapEdit_Remove returns False, and lists the gaps again; the file changes only through
    ''' BtnGapsSave.
    ''' </summary>
    Private Sub MnuGapRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGapRemove.Click
        Dim indx As Integer = CmbFileListGapEditor.SelectedIndex
        If indx < 0 Or indx > PartMetDatabase.ListCount Then Form1.DefInstance.LogEntry("frmPartInfo.MnuGapRemove: Part Met database number is out of bounds of the database.. Odd..", True, False, "Alert..") : Exit Sub
        If LvGaps.SelectedItems.Count = 0 Then Exit Sub

        ' The Tag is the 1-based collection position set in RefreshGapList.
        Dim i As Integer = CInt(LvGaps.SelectedItems(0).Tag)
        If i < 1 And i > PartMetDatabase(indx).Gaps.Count Then Form1.DefInstance.LogEntry("frmPartInfo.MnuGapRemove: Gap number is outside bounds of gap collection for the partmet entry.. Odd..", True, False, "Alert..") : Exit Sub
        If PartMetDatabase(indx).GapEdit_Remove(i) = False Then Form1.DefInstance.LogEntry("frmPartInfo.MnuGapRemove: Unable to remove item for some reason.", True, False, "Alert..")
        RefreshGapList()
    End Sub

    ''' <summary>
    ''' Asks for a start and an end offset and adds the new gap to the selected record in memory; if
    ''' either answer does not parse, the sub exits and adds nothing.
    ''' </summary>
    Private Sub MnuGapAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGapAdd.Click
        Dim indx As Integer, Gap As New clsGap
        Dim strTemp As String
        indx = CmbFileListGapEditor.SelectedIndex
        If indx < 0 Or indx > PartMetDatabase.ListCount Then Exit Sub

        ' ToLower lets "0X" match too; Cancel returns an empty string, which fails CLng and leads
        ' to the Exit Sub below.
        strTemp = InputBox("Enter Gap Start (File Offset in decimal bytes, prefix with 0x for hex):", "Add new Gap: Start", "0").ToLower.Trim
        ' "&h" is VB's hex prefix, so CLng parses "0x1f" as "&h1f", which is 31.
        If strTemp.StartsWith("0x") Then strTemp = strTemp.Replace("0x", "&h")
        Try
            Gap.Start = NumberOperations.CLngInt(CLng(strTemp))
        Catch ex As Exception
            Exit Sub
        End Try

        strTemp = InputBox("Enter Gap End (File Offset in decimal bytes, prefix with 0x for hex):", "Add new Gap: End", "0").ToLower.Trim
        If strTemp.StartsWith("0x") Then strTemp = strTemp.Replace("0x", "&h")
        Try
            Gap.Finish = NumberOperations.CLngInt(CLng(strTemp))
        Catch ex As Exception
            Exit Sub
        End Try

        ' GapEdit_Add gets the values as typed; nothing here checks that Start is at most Finish.
        PartMetDatabase(indx).GapEdit_Add(Gap)
        RefreshGapList()
    End Sub

    ''' <summary>
    ''' Same prompts as MnuGapAdd_Click, but each box is prefilled with the current value and the
    ''' result replaces the gap at the selected position; a failed parse or Cancel leaves the gap
    ''' unchanged.
    ''' </summary>
    Private Sub MnuGapEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGapEdit.Click
        Dim Gap As New clsGap, indx As Integer, GapNum As Integer
        Dim strTemp As String

        indx = CmbFileListGapEditor.SelectedIndex
        If indx < 0 Or indx > PartMetDatabase.ListCount Then Exit Sub
        If LvGaps.SelectedItems.Count = 0 Then Exit Sub
        ' The Tag is the gap's 1-based position, which is also the position given to
        ' GapEdit_Replace.
        GapNum = CInt(LvGaps.SelectedItems(0).Tag)

        ' The current values of gap GapNum are the defaults, and the values entered replace it.
        strTemp = InputBox("Enter Gap Start (File Offset in decimal bytes, prefix with 0x for hex):", "Add new Gap: Start", PartMetDatabase(indx).Gaps.Item(GapNum).start).ToLower.Trim
        If strTemp.StartsWith("0x") Then strTemp = strTemp.Replace("0x", "&h")
        Try
            Gap.Start = NumberOperations.CLngInt(CLng(strTemp))
        Catch ex As Exception
            Exit Sub
        End Try

        strTemp = InputBox("Enter Gap End (File Offset in decimal bytes, prefix with 0x for hex):", "Add new Gap: End", PartMetDatabase(indx).Gaps.Item(GapNum).finish).ToLower.Trim
        If strTemp.StartsWith("0x") Then strTemp = strTemp.Replace("0x", "&h")
        Try
            Gap.Finish = NumberOperations.CLngInt(CLng(strTemp))
        Catch ex As Exception
            Exit Sub
        End Try

        ' Replaces the whole gap with the two values just entered.
        PartMetDatabase(indx).GapEdit_Replace(GapNum, Gap)
        RefreshGapList()
    End Sub

    ''' <summary>
    ''' Writes the selected record, with any gap edits, back through the database; the "Save Ok"
    ''' entry is logged once WriteToFile returns.
    ''' </summary>
    Private Sub BtnGapsSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGapsSave.Click
        Dim indx As Integer
        indx = CmbFileListGapEditor.SelectedIndex
        If indx < 0 Or indx > PartMetDatabase.ListCount Then Exit Sub
        Form1.DefInstance.LogEntry("frmPartInfo.BtnGapsSave_Click: Saving changes to this part.met file: " & PartMetDatabase(indx).FileName & " (" & PartMetDatabase(indx).Path & ")", True, False, "Alert..")
        ' Passes the record index and an empty string.
        PartMetDatabase.WriteToFile(indx, "")
        Form1.DefInstance.LogEntry("frmPartInfo.BtnGapsSave_Click: Save Ok.", True, False, "Alert..")
    End Sub

    ''' <summary>
    ''' Adds a gap that covers one whole part. The number is used as a 0-based part index: with
    ''' PartSize 1000 and a size of 2500, number 2 gives Start 2000 and Finish 2999, which is then
    ''' cut down to 2500.
    ''' </summary>
    Private Sub MnuGapAddPart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGapAddPart.Click
        Dim indx As Integer, Gap As New clsGap, GapNum As Integer, size As Long
        Dim strTemp As String

        indx = CmbFileListGapEditor.SelectedIndex
        If indx < 0 Or indx > PartMetDatabase.ListCount Then Exit Sub
        size = NumberOperations.CIntLng(PartMetDatabase(indx).FileSize)
        ' The upper bound shown in the prompt is size / PartSize rounded to the nearest Integer by
        ' CInt.
        strTemp = InputBox("Enter Gap Number (1 - " & CInt(size / PartSize).ToString & "):", "Add new Gap: Start", "0").ToLower.Trim
        Try
            GapNum = NumberOperations.CLngInt(CLng(strTemp))
        Catch ex As Exception
            Exit Sub
        End Try
        Gap.Start = GapNum * PartSize
        Gap.Finish = (GapNum + 1) * PartSize - 1
        ' Keeps the gap's last part from running past the file size.
        If Gap.Finish > size Then Gap.Finish = NumberOperations.CLngInt(size)

        PartMetDatabase(indx).GapEdit_Add(Gap)
        RefreshGapList()
    End Sub
#End Region
    ''' <summary>
    ''' Works in steps. It sorts both gap lists by start, turns the source gaps into source data
    ''' blocks (GapSplitList) and the destination gaps into destination data blocks (GapSizeList),
    ''' cuts the source blocks at every destination block edge, and keeps the pieces that lie wholly
    ''' inside destination gaps (PartList). It then trims the destination gaps by those pieces,
    ''' copies the bytes and saves the new gap list. With DrawBarsOnly it stops once the bars are
    ''' drawn.
    ''' </summary>
    Private Sub MoveData(ByVal indxPartSrc As Integer, ByVal indxPartDest As Integer, Optional ByVal DrawBarsOnly As Boolean = False)
        'this sub takes the Parts of files from one file and uses it to fill in the gaps in another file 
        'based on file hashes. This can be used to merge together two incomplete downloads or two complete downloads that are corrupt.


        Dim cutby As Long
        Dim tmp As Long

        Dim GapSizeList As New ArrayList(1000)

        Dim PartList As New ArrayList()
        Dim tmpCol As New Collection()


        Dim SrcsplitList As New ArrayList(1000), DestsplitList As New ArrayList(1000), GapSplitList As New ArrayList(1000)

        Dim Drawgraphics_src As Graphics, Drawgraphics_dest As Graphics
        Drawgraphics_src = PartBarSource.CreateGraphics
        Drawgraphics_dest = PartBarDest.CreateGraphics
        ' Both bars start out blue, so any region not painted later shows as a gap; data blocks
        ' are then painted gray and the pieces to copy in translucent white.
        Drawgraphics_src.Clear(System.Drawing.Color.Blue)
        Drawgraphics_dest.Clear(System.Drawing.Color.Blue)

        Dim pmrSrc As New ClsPartMetRecord
        Dim pmrDest As New ClsPartMetRecord

        pmrSrc = PartMetDatabase(indxPartSrc)
        pmrDest = PartMetDatabase(indxPartDest)

        SrcsplitList.Capacity = pmrSrc.Gaps.Count
        DestsplitList.Capacity = pmrDest.Gaps.Count
        GapSplitList.Capacity = pmrSrc.Gaps.Count
        GapSizeList.Capacity = pmrDest.Gaps.Count
        Form1.DefInstance.LogEntry("DownloadMerge: Analysing part.met files...", True, False, "Alert..")

        ' Sizes must match because byte offsets are copied one for one; a preview exits quietly,
        ' while a real merge logs the reason first.
        If pmrSrc.FileSize <> pmrDest.FileSize Then
            If DrawBarsOnly = True Then Exit Sub
            Form1.DefInstance.LogEntry("DownloadMerge: The files dont match in size! I won't continue!!", True, True, "Alert..")
            Exit Sub
        End If

        ' Differing hashes only ask for confirmation, and No is the default button.
        If pmrSrc.Hash.Equals(pmrDest.Hash) = False Then
            'if the hashes dont match, ask the user if they are sure they want to continue
            MainModule.Result = MessageBox.Show("DownloadMerge: The file hash's dont match! Do you want to continue anyway?", "Warning!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
            If MainModule.Result <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If


        '*****sort Srces array*****
        Dim OldStart As Integer = -1, indx As Integer, i As Integer, j As Integer
        ' Each pass takes the smallest start greater than the last one taken, so starts of 500,
        ' 100 and 300 come out as 100, 300, 500; the pass costs Count squared comparisons.
        For i = 1 To pmrSrc.Gaps.Count
            'use an insertion method that always finds the lowest number in the source array that is
            'greater than the last one added to the final arraylist. ie. sorts in assending order.
            tmp = Integer.MaxValue
            For j = 1 To pmrSrc.Gaps.Count
                If pmrSrc.Gaps.Item(j).start < tmp And pmrSrc.Gaps.Item(j).start > OldStart Then
                    tmp = pmrSrc.Gaps.Item(j).start
                    indx = j
                End If
            Next
            SrcsplitList.Add(pmrSrc.Gaps.Item(indx))
            OldStart = pmrSrc.Gaps.Item(indx).start
        Next i

        '*****sort Destes array*****
        OldStart = -1
        For i = 1 To pmrDest.Gaps.Count
            'use an insertion method that always finds the lowest number in the source array that is
            'greater than the last one added to the final arraylist. ie. sorts in assending order.
            tmp = Integer.MaxValue
            For j = 1 To pmrDest.Gaps.Count
                If pmrDest.Gaps.Item(j).start < tmp And pmrDest.Gaps.Item(j).start > OldStart Then
                    tmp = pmrDest.Gaps.Item(j).start
                    indx = j
                End If
            Next
            DestsplitList.Add(pmrDest.Gaps.Item(indx))
            OldStart = pmrDest.Gaps.Item(indx).start
        Next i

        '*****create a gap data block collection*****
        tmp = 0
        ' The source's data blocks are the spaces between its sorted gaps. Example: gaps 100-199
        ' and 500-599 give blocks 0-99 and 200-499, plus a tail block from 600 to FileSize - 1
        ' when 600 is below FileSize.
        For i = 0 To SrcsplitList.Count - 1
            'if there is a gap between the start of the file and the next block
            If tmp < CType(SrcsplitList(i), clsGap).start Then
                'add the gap to the array
                GapSplitList.Add(New clsGap(tmp, CType(SrcsplitList(i), clsGap).start - 1, ""))
            End If
            'set the end of the last block
            tmp = CType(SrcsplitList(i), clsGap).finish + 1
        Next i
        If tmp < pmrSrc.FileSize Then
            'add any gap at the end of the file
            GapSplitList.Add(New clsGap(tmp, pmrSrc.FileSize - 1, ""))
        End If

        '*****create a gap data block collection*****
        tmp = 0
        ' As for the source above: GapSizeList gets the spaces between the destination's gaps,
        ' which are its data blocks and not its gaps.
        For i = 0 To DestsplitList.Count - 1
            'if there is a gap between the start of the file and the next block
            If tmp < CType(DestsplitList.Item(i), clsGap).start Then
                'add the gap to the array
                GapSizeList.Add(New clsGap(tmp, CType(DestsplitList.Item(i), clsGap).start - 1, ""))
            End If
            'set the end of the last block
            tmp = CType(DestsplitList.Item(i), clsGap).finish + 1
        Next i
        If tmp < pmrDest.FileSize Then
            'add any gap at the end of the file
            GapSizeList.Add(New clsGap(tmp, pmrDest.FileSize - 1, ""))
        End If
        ' Logged only when IniVerbose is set.
        If IniVerbose = True Then
            Dim logstr As String = "DownloadMerge: This is the source data block list before cutting." & vbNewLine
            For i = 0 To GapSplitList.Count - 1
                logstr = logstr & "Start: " & CType(GapSplitList.Item(i), clsGap).start.ToString & " Finish: " & CType(GapSplitList.Item(i), clsGap).finish.ToString & vbNewLine
            Next i
            Form1.DefInstance.LogEntry(logstr, True, False, "Alert..")
        End If
        '*****draw the source bar*****
        ProgressBar.RenderRangeList(GapSplitList, pmrSrc.FileSize, Drawgraphics_src, Drawing.Color.Gray)
        '*****draw the destination bar*****
        ProgressBar.RenderRangeList(GapSizeList, pmrDest.FileSize, Drawgraphics_dest, Drawing.Color.Gray)
        '*****END GRAPH*****

        '*****cut the files data blocks to fit the gaps*****
        For i = 0 To GapSizeList.Count - 1
            ' Cuts the source blocks so that none crosses an edge of this destination block. A
            ' piece inserted at j + 1 is checked on the next turn, so one block can be cut at both
            ' edges: source 0-999 against destination 300-599 becomes 0-299, 300-599 and 600-999.
            j = 0
            Do
                If (CType(GapSizeList(i), clsGap).start > CType(GapSplitList(j), clsGap).start) And (CType(GapSizeList(i), clsGap).start < CType(GapSplitList(j), clsGap).finish) Then
                    'if the start of the gap is within the source part block, then cut it
                    GapSplitList.Insert(j + 1, New clsGap(CType(GapSizeList(i), clsGap).start, CType(GapSplitList(j), clsGap).finish, ""))
                    ' The original block keeps its front part; the part from the destination
                    ' block's start onward was inserted just after it.
                    CType(GapSplitList(j), clsGap).finish = CType(GapSizeList(i), clsGap).start - 1
                ElseIf (CType(GapSizeList(i), clsGap).finish > CType(GapSplitList(j), clsGap).start) And (CType(GapSizeList(i), clsGap).finish < CType(GapSplitList(j), clsGap).finish) Then
                    'if the end of the gap is within the source part block, then cut it
                    GapSplitList.Insert(j + 1, New clsGap(CType(GapSizeList(i), clsGap).finish + 1, CType(GapSplitList(j), clsGap).finish, ""))
                    CType(GapSplitList(j), clsGap).finish = CType(GapSizeList(i), clsGap).finish
                End If
                j = j + 1
            Loop While j < GapSplitList.Count
        Next i

        If IniVerbose = True Then
            Dim logstr As String = "DownloadMerge: This is the source data block list after cutting.." & vbNewLine
            For i = 0 To GapSplitList.Count - 1
                logstr = logstr & "Start: " & CType(GapSplitList.Item(i), clsGap).start.ToString & " Finish: " & CType(GapSplitList.Item(i), clsGap).finish.ToString & vbNewLine
            Next i
            Form1.DefInstance.LogEntry(logstr, True, False, "Alert..")
            logstr = "DownloadMerge: This is the destination data block list.." & vbNewLine
            For i = 0 To GapSizeList.Count - 1
                logstr = logstr & "Start: " & CType(GapSizeList.Item(i), clsGap).start.ToString & " Finish: " & CType(GapSizeList.Item(i), clsGap).finish.ToString & vbNewLine
            Next i
            Form1.DefInstance.LogEntry(logstr, True, False, "Alert..")
        End If

        ' After cutting, a piece either lies inside a destination data block or outside all of
        ' them. A piece is kept only if both its ends fall outside every destination block; in the
        ' example above 0-299 and 600-999 are kept and 300-599 is dropped. With no destination
        ' blocks the inner loop never runs, inGap stays False and nothing is kept.
        For i = 0 To GapSplitList.Count - 1
            'checks to see if the data block is contained within a gap
            Dim inGap As Boolean = False
            For j = 0 To GapSizeList.Count - 1
                If (((CType(GapSplitList.Item(i), clsGap).start < CType(GapSizeList.Item(j), clsGap).start) Or (CType(GapSplitList.Item(i), clsGap).start > CType(GapSizeList.Item(j), clsGap).finish)) And _
                    ((CType(GapSplitList.Item(i), clsGap).finish < CType(GapSizeList.Item(j), clsGap).start) Or (CType(GapSplitList.Item(i), clsGap).finish > CType(GapSizeList.Item(j), clsGap).finish))) Then
                    inGap = True
                Else
                    inGap = False
                    Exit For
                End If
            Next j
            If inGap = True Then
                'and if it is, copy it to the CopyList.
                PartList.Add(GapSplitList.Item(i))
            End If
        Next i
        ' The total adds Finish minus Start for each piece: 0-299 and 600-999 give 299 + 399 =
        ' 698. The copy loop's cutby adds up in the same way, so the progress fraction ends at 1.
        tmp = 0
        For i = 0 To PartList.Count - 1
            tmp += CType(PartList(i), clsGap).finish - CType(PartList(i), clsGap).start
        Next i

        ' A preview, or a merge with nothing to copy, only logs the totals; otherwise the user is
        ' asked, with No as the default button.
        If DrawBarsOnly = True Or PartList.Count = 0 Then
            Form1.DefInstance.LogEntry("DownloadMerge: " & String.Format("{0} data blocks need to be copied, toatiling {1} ({2} bytes)", PartList.Count, NumberOperations.FormatFileSize(tmp), tmp), True, False, "Alert..")
        Else
            MainModule.Result = MessageBox.Show(String.Format("{0} data blocks need to be copied, toatiling {1} ({2} bytes)", PartList.Count, NumberOperations.FormatFileSize(tmp), tmp), "Proced?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        End If

        ' Exits only when the user answered No to a real merge; previews always go on to draw the
        ' bars.
        If Result = MsgBoxResult.No And Not DrawBarsOnly Then
            Exit Sub
        End If

        If IniVerbose = True Then
            Dim logstr As String = "DownloadMerge: This is the copy block list.." & vbNewLine
            For i = 0 To PartList.Count - 1
                logstr = logstr & "Start: " & CType(PartList.Item(i), clsGap).start.ToString & " Finish: " & CType(PartList.Item(i), clsGap).finish.ToString & vbNewLine
            Next i
            Form1.DefInstance.LogEntry(logstr, True, False, "Alert..")
            logstr = "DownloadMerge: This is the destination gap list before updating.." & vbNewLine
            For i = 0 To DestsplitList.Count - 1
                logstr = logstr & "Start: " & CType(DestsplitList.Item(i), clsGap).start.ToString & " Finish: " & CType(DestsplitList.Item(i), clsGap).finish.ToString & vbNewLine
            Next i
            Form1.DefInstance.LogEntry(logstr, True, False, "Alert..")
        End If

        '*****draw the source bar*****
        ProgressBar.RenderRangeList(PartList, pmrSrc.FileSize, Drawgraphics_src, Drawing.Color.FromArgb(150, Color.White))
        '*****draw the destination bar*****
        ProgressBar.RenderRangeList(PartList, pmrDest.FileSize, Drawgraphics_dest, Drawing.Color.FromArgb(150, Color.White))

        ' Trims each destination gap by the pieces that touch its start or end, in list order.
        ' With gap 600-999 and pieces 600-699 and 800-999, the start moves to 700 and then the
        ' finish to 799, leaving 700-799. A piece that covers the whole gap removes it, and i -= 1
        ' makes the next pass look at the gap that moved up into its place. A piece that touches
        ' neither end leaves the gap unchanged.
        i = 0
        Do
            'loops through to cut or remove gaps in the destinations that are covered by source part blocks
            For j = 0 To PartList.Count - 1
                If (CType(PartList(j), clsGap).start = CType(DestsplitList(i), clsGap).start) And (CType(PartList(j), clsGap).finish < CType(DestsplitList(i), clsGap).finish) Then
                    'if the part block start at the gap start and is within the gap then cut 
                    'the gap by the data block amount.
                    CType(DestsplitList(i), clsGap).start = CType(PartList(j), clsGap).finish + 1
                ElseIf (CType(PartList(j), clsGap).start > CType(DestsplitList(i), clsGap).start) And (CType(PartList(j), clsGap).finish = CType(DestsplitList(i), clsGap).finish) Then
                    'if the part block is within the gap but ends at the same place, then cut 
                    'the gap by the data block amount.
                    CType(DestsplitList(i), clsGap).finish = CType(PartList(j), clsGap).start - 1
                ElseIf (CType(PartList(j), clsGap).start = CType(DestsplitList(i), clsGap).start) And (CType(PartList(j), clsGap).finish = CType(DestsplitList(i), clsGap).finish) Then
                    'if the part block covers the whole gap then remove the gap; the gap that
                    'moves up into i is checked from the first block on the next pass
                    DestsplitList.RemoveAt(i) : i -= 1 : Exit For
                End If
            Next j
            i = i + 1
        Loop Until i >= DestsplitList.Count

        If IniVerbose = True Then
            Dim logstr As String = "DownloadMerge: This is the destination gap list after updating." & vbNewLine
            For i = 0 To DestsplitList.Count - 1
                logstr = logstr & "Start: " & CType(DestsplitList(i), clsGap).start.ToString & " Finish: " & CType(DestsplitList(i), clsGap).finish.ToString & vbNewLine
            Next i
            Form1.DefInstance.LogEntry(logstr, True, False, "Alert..")
        End If


        ' Part boundaries are drawn over both finished bars.
        ProgressBar.RenderPartBars(Drawgraphics_src, pmrSrc.FileSize)
        ProgressBar.RenderPartBars(Drawgraphics_dest, pmrDest.FileSize)

        ' Only a confirmed merge with at least one piece goes on to touch the files.
        If DrawBarsOnly = True Or PartList.Count = 0 Then
            'just exit here if we only wanted to draw the bars.
            Exit Sub
        End If

        '*****copy the data block from src to dest*******
        'I use seek instead of loading the destination into an array and then 
        'putting it back because it takes way to long to load the whole file into
        'an array.
        If File.Exists(Path.GetDirectoryName(pmrSrc.PartFilePath) & "\" & pmrSrc.PartFileName) = False Or _
            File.Exists(Path.GetDirectoryName(pmrDest.PartFilePath) & "\" & pmrDest.PartFileName) = False Then
            ' Each data file is looked up as PartFileName inside the folder of PartFilePath; if
            ' either one is missing, nothing is copied and the gaps are not saved.
            Form1.DefInstance.LogEntry("DownloadMerge: One of the part.met files cannot be found. So the merge cannot continue.", True, True, "Alert..")
            Exit Sub
        End If
        Form1.DefInstance.LogEntry("DownloadMerge: Starting to copy data now.", True, False, "Alert..")

        ' FreeFile returns the lowest unused file number, so each file is opened before the next
        ' FreeFile call; two calls in a row would return the same number.
        Dim Src As Integer = FreeFile()
        FileOpen(Src, Path.GetDirectoryName(pmrSrc.PartFilePath) & "\" & pmrSrc.PartFileName, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        Dim Dest As Integer = FreeFile()
        ' The destination is opened for read and write with a LockReadWrite share mode while its
        ' bytes are overwritten; the source is opened read-only and shared.
        FileOpen(Dest, Path.GetDirectoryName(pmrDest.PartFilePath) & "\" & pmrDest.PartFileName, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
        ProgressBar.InitProgressBar(PicProgress)
        Dim BuffArr(-1) As Byte

        ' Copies each piece through a 4096-byte buffer. VB file positions count from 1, so offset
        ' Start is read at position Start + 1. FileGet and FilePut move the file position forward,
        ' so chunks after the first need no further Seek.
        For i = 0 To PartList.Count - 1
            ReDim BuffArr(0 To 4095)
            Seek(Src, CType(PartList.Item(i), clsGap).start + 1)
            Seek(Dest, CType(PartList.Item(i), clsGap).start + 1)
            For j = CType(PartList.Item(i), clsGap).start + 1 To CType(PartList.Item(i), clsGap).finish + 1 Step 4096
                ' For piece 0-4999, j = 1 copies 4096 bytes; at j = 4097 the remainder is 903, so
                ' the buffer becomes 0 To 903, which is 904 bytes, and 5000 bytes are copied in
                ' all.
                If ((CType(PartList.Item(i), clsGap).finish + 1) - j) < 4096 Then
                    ReDim BuffArr(0 To ((CType(PartList.Item(i), clsGap).finish + 1) - j))
                    cutby += ((CType(PartList.Item(i), clsGap).finish + 1) - j)
                Else
                    cutby += 4096
                End If
                ' FileGet fills the whole buffer, so the buffer's length sets how many bytes are
                ' read and then written.
                FileGet(Src, BuffArr)
                FilePut(Dest, BuffArr)
                ' The fraction is the bytes counted so far over the total worked out before the
                ' prompt.
                ProgressBar.UpdateProgressBar(1 / tmp * (cutby))
            Next j
        Next i
        FileClose(Src)
        FileClose(Dest)

        Form1.DefInstance.LogEntry("DownloadMerge: Copying finished, updating destination part.met file.", True, False, "Alert..")

        'update the dest gap Collection 
        pmrDest.Gaps = New Collection()
        ' The trimmed list becomes the destination's new gap collection, keyed "1", "2" and so on
        ' in sorted order, before the record is written to its part.met path.
        For i = 0 To DestsplitList.Count - 1
            pmrDest.Gaps.Add(New clsGap(CType(DestsplitList.Item(i), clsGap).start, CType(DestsplitList.Item(i), clsGap).finish, CStr(i + 1)))
        Next i

        'write the updated gap data back to the destination part.met file.
        pmrDest.WriteFile(pmrDest.Path, 1)
        Form1.DefInstance.LogEntry("DownloadMerge: Process Complete.", True, False, "Alert..")

    End Sub

    ''' <summary>
    ''' The left selection is the source and the right selection the destination; the focused items'
    ''' Tags give the database indexes.
    ''' </summary>
    Private Sub BtnMergeRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMergeRight.Click
        If LvMergeLeft.SelectedItems.Count = 0 Or LvMergeRight.SelectedItems.Count = 0 Then Exit Sub
        MoveData(CInt(LvMergeLeft.FocusedItem.Tag), CInt(LvMergeRight.FocusedItem.Tag))
    End Sub

    ''' <summary>
    ''' The reverse direction: the right selection is the source and the left selection the
    ''' destination.
    ''' </summary>
    Private Sub BtnMergeLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMergeLeft.Click
        If LvMergeLeft.SelectedItems.Count = 0 Or LvMergeRight.SelectedItems.Count = 0 Then Exit Sub
        MoveData(CInt(LvMergeRight.FocusedItem.Tag), CInt(LvMergeLeft.FocusedItem.Tag))
    End Sub

    ''' <summary>
    ''' Preview only: redraws both bars with the right selection as the source and the left as the
    ''' destination, without prompting or copying.
    ''' </summary>
    Private Sub LvMergeLeft_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LvMergeLeft.SelectedIndexChanged
        If LvMergeLeft.SelectedItems.Count = 0 Or LvMergeRight.SelectedItems.Count = 0 Then Exit Sub
        MoveData(CInt(LvMergeRight.FocusedItem.Tag), CInt(LvMergeLeft.FocusedItem.Tag), True)
    End Sub

    ''' <summary>
    ''' Preview only: the left selection is the source and the right the destination.
    ''' </summary>
    Private Sub LvMergeRight_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LvMergeRight.SelectedIndexChanged
        If LvMergeLeft.SelectedItems.Count = 0 Or LvMergeRight.SelectedItems.Count = 0 Then Exit Sub
        MoveData(CInt(LvMergeLeft.FocusedItem.Tag), CInt(LvMergeRight.FocusedItem.Tag), True)
    End Sub

    ''' <summary>
    ''' The left list takes half of the page less 52 pixels for the buttons, e.g. 300 for a page 652
    ''' wide; the buttons sit 4 pixels to the right of the splitter.
    ''' </summary>
    Private Sub TabPage4_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage4.Resize
        LvMergeLeft.Width = (TabPage4.Width - 52) / 2
        BtnMergeLeft.Left = Splitter1.Left + 4
        BtnMergeRight.Left = Splitter1.Left + 4
    End Sub


    ''' <summary>
    ''' Keeps the merge buttons 4 pixels to the right of the splitter as it is dragged.
    ''' </summary>
    Private Sub Splitter1_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Splitter1.Move
        BtnMergeLeft.Left = Splitter1.Left + 4
        BtnMergeRight.Left = Splitter1.Left + 4
    End Sub
End Class
