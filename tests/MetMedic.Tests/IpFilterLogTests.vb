Imports System.IO
Imports System.Reflection

''' <summary>
''' The IpFilter frame (load, select by ip, enter/remove, save, append, clipboard, invert, save as
''' PeerGuardian) and the Log frame, through Form1's handlers; then the rules of ClsIpFilter.
''' </summary>
Public Class IpFilterLogTests

    ' Overlapping ranges of equal block, a more severe range inside a milder one, neighbours, a
    ' commented range and a bad line.
    Private Const IpFilterDat As String =
        "010.000.000.000 - 010.000.000.255 , 000 , Ten" & vbCrLf &
        "010.000.000.100 - 010.000.001.050 , 000 , Ten more" & vbCrLf &
        "192.168.000.000 - 192.168.000.255 , 200 , Home" & vbCrLf &
        "192.168.000.010 - 192.168.000.020 , 050 , Inner" & vbCrLf &
        "this is a bad line" & vbCrLf &
        "" & vbCrLf &
        "# 001.001.001.001 - 001.001.001.010 , 100 , Commented" & vbCrLf &
        "172.016.000.000 - 172.016.000.099 , 010 , Left" & vbCrLf &
        "172.016.000.100 - 172.016.000.199 , 010 , Right" & vbCrLf

    ''' <summary>
    ''' Peer-guardian lines are "description:start-end"; here the first description itself holds a
    ''' colon, one line has no colon at all, one is empty, and the last range is written end before
    ''' start, which the append test expects to come back swapped.
    ''' </summary>
    Private Const GuardianP2p As String =
        "Org: one:001.002.003.000-001.002.003.255" & vbCrLf &
        "no colon here" & vbCrLf &
        "" & vbCrLf &
        "Other:005.005.006.000-005.005.005.005" & vbCrLf

    ''' <summary>
    ''' With fresh settings and the test files in a temp folder, runs Job on Form1 showing the IpFilter
    ''' frame with ipfilter.dat loaded through Process; After runs once the form is gone.
    ''' </summary>
    Private Sub WithFilter(ByVal Job As Action(Of Form1, TempDir), Optional ByVal After As Action(Of TempDir) = Nothing)
        ' Settings are reset first so Prefs switched by another test, such as the merge switches
        ' turned off in Rules_MergingOfOverlappingRanges, cannot change how this run merges or
        ' colours ranges.
        ResetSettings()
        ' Temp is disposed only after both Job and After have run, so After can still read the
        ' files the form wrote into it.
        Using Temp As New TempDir
            File.WriteAllText(Temp.Item("ipfilter.dat"), IpFilterDat)
            File.WriteAllText(Temp.Item("more.dat"), "010.000.001.051 - 010.000.001.060 , 000 , Ten")
            File.WriteAllText(Temp.Item("guardian.p2p"), GuardianP2p)
            OnUiThread(Sub()
                           ' Everything touching the form, Job included, runs on the UI thread
                           ' inside OnUiThread; the frame is shown before the path is set and
                           ' Process is called, as a user would do it.
                           Dim Main As Form1 = StartForm1()
                           ShowFrame(Main, "ipfilter")
                           ' BtnIpFilterProcess_Click reads the file named in CmbMainPath, so the
                           ' path must be in place before the handler runs; tests that reload a
                           ' saved file set it again the same way.
                           Main.CmbMainPath.Text = Temp.Item("ipfilter.dat")
                           CallHandler(Main, "BtnIpFilterProcess_Click")
                           Job(Main, Temp)
                       End Sub)
            ' After runs outside OnUiThread, once the form's session has returned, so its checks
            ' of log.txt and saved files see what the whole session wrote.
            If After IsNot Nothing Then After(Temp)
        End Using
    End Sub

    Private Sub ShowFrame(ByVal Main As Form1, ByVal Tag As String)
        ' Tag.Equals(b.Tag) is String.Equals(Object), true only for a button whose Tag is an equal
        ' string; First throws when the tool bar has no such button.
        Dim Button As ToolBarButton = Main.MainToolBar.Buttons.Cast(Of ToolBarButton)().First(Function(b) Tag.Equals(b.Tag))
        CallHandler(Main, "MainToolBar_ButtonClick", New ToolBarButtonClickEventArgs(Button))
    End Sub

    ''' <summary>Each row as "start-end block description".</summary>
    Private Function Rows(ByVal Main As Form1) As String()
        ' Columns are start, end, block and description; a merged row carries its descriptions
        ' joined with ", ", as in "Ten, Ten more".
        Return Main.LvIpFilter.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & "-" & i.SubItems(1).Text & " " & i.SubItems(2).Text & " " & i.SubItems(3).Text).ToArray()
    End Function

    Private Function Row(ByVal Main As Form1, ByVal Start As String) As ListViewItem
        ' Single throws unless exactly one row starts at Start, so every start a test looks up
        ' must be unique in the list.
        Return Main.LvIpFilter.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = Start)
    End Function

    Private Sub SelectOnly(ByVal Main As Form1, ByVal ParamArray Starts As String())
        ' Every row is set, so rows selected before the call are deselected; starts not in the
        ' list are ignored.
        For Each Item As ListViewItem In Main.LvIpFilter.Items
            Item.Selected = Starts.Contains(Item.Text)
        Next
    End Sub

    Private Function LogTxt() As String
        Return File.ReadAllText(Path.Combine(ProgramDir, "log.txt"))
    End Function

    Private Shared Function AllControls(ByVal Parent As Control) As IEnumerable(Of Control)
        ' Depth first with each parent ahead of its children, so First picks the earliest control
        ' in that order when a dialog holds several of a kind.
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>
    ''' Clicks Menu, whose file dialog opens in Folder (Prefs.PathLastUsedDir), types Name into the
    ''' dialog's file name box and presses its Open/Save button.
    ''' </summary>
    Private Function ThroughFileDialog(ByVal Main As Form1, ByVal Menu As MenuItem, ByVal Folder As String, ByVal Name As String) As List(Of String)
        ' The dialog opens in PathLastUsedDir, stored here with a trailing separator, so Name can
        ' be a bare file name inside Folder.
        Prefs.PathLastUsedDir = Folder & Path.DirectorySeparatorChar
        Return WithModalsDismissed(Sub() Menu.PerformClick(),
            Function(Dialog)
                ' The open and save dialogs are told apart by comparing OpenFileDialog1's Title
                ' with the caption of the window that came up; any other caption falls to
                ' SaveFileDialog1.
                Dim Picker As FileDialog = If(Main.OpenFileDialog1.Title = Dialog.Text, CType(Main.OpenFileDialog1, FileDialog), Main.SaveFileDialog1)
                ' fileNameComboBox and openSaveButton are non-public fields of the FileDialog
                ' class in use; if GetField finds no such field it returns Nothing and the
                ' GetValue call throws, failing the test here.
                Dim Field As FieldInfo = GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.Instance Or BindingFlags.NonPublic)
                CType(Field.GetValue(Picker), ComboBox).Text = Name
                CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Picker), Button).PerformClick()
                Return True
            End Function)
    End Function

    ''' <summary>
    ''' Loads IpFilterDat through WithFilter and checks the merged and split rows, their colours,
    ''' the row count and the coverage line written to the log.
    ''' </summary>
    <Fact>
    Public Sub Process_MergesColoursAndCountsCoverage()
        WithFilter(Sub(Main, Temp)
                       Assert.Equal({"010.000.000.000-010.000.001.050 000 Ten, Ten more",
                                     "192.168.000.000-192.168.000.009 200 Home",
                                     "192.168.000.010-192.168.000.020 050 Inner",
                                     "192.168.000.021-192.168.000.255 200 Home",
                                     "001.001.001.001-001.001.001.010 100 Commented",
                                     "172.016.000.000-172.016.000.199 010 Left, Right"}, Rows(Main))
                       ' The joined block-000 row is DarkBlue, the single blocked Inner row
                       ' DarkRed, the allowed Home part DarkGreen and the commented row Gray.
                       Assert.Equal(Color.DarkBlue, Row(Main, "010.000.000.000").ForeColor)
                       Assert.Equal(Color.DarkRed, Row(Main, "192.168.000.010").ForeColor)
                       Assert.Equal(Color.DarkGreen, Row(Main, "192.168.000.021").ForeColor)
                       Assert.Equal(Color.Gray, Row(Main, "001.001.001.001").ForeColor)
                       ' Seven valid ranges give six rows: two joins remove two and the split of
                       ' Home adds one; the coverage line checked next divides 528 blocked by 773
                       ' in all, 528 + 10 + 235, giving 68.3%.
                       Assert.Equal("6", Main.PanelCount.Text)
                       ' Blocked (below 127): 307 + 11 + 10 (the comment) + 200, of 528 + 10 + 235.
                       Assert.Contains(Main.LvLog.Items.Cast(Of ListViewItem)(), Function(i) i.SubItems(2).Text.Contains(": 528 IpsBlocked. 68.3% of the ips accounted for."))
                       ' IsProcessing must be False again by the time Job runs, after Process has
                       ' finished.
                       Assert.False(Main.IsProcessing)
                   End Sub,
                   Sub(Temp) Assert.Contains("Bad Line.. Not adding it. this is a bad line", LogTxt()))
    End Sub

    <Fact>
    Public Sub SelectByIp_SelectsTheRangesHoldingIt()
        ' The menu opens a dialog asking for an address; the answer fills its first text box and
        ' presses OK.
        WithFilter(Sub(Main, Temp)
                       WithModalsDismissed(Sub() Main.CMenuIpFilterSelectIp.PerformClick(),
                           Function(Dialog)
                               ' The address is typed unpadded while rows show zero-padded octets,
                               ' so the match cannot be a plain text comparison of the two forms.
                               AllControls(Dialog).OfType(Of TextBox)().First().Text = "192.168.0.20"
                               AllControls(Dialog).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "OK").PerformClick()
                               Return True
                           End Function)
                       Assert.Equal({"192.168.000.010"}, Main.LvIpFilter.SelectedItems.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
                       Assert.Equal("1", Main.PanelSelCount.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub EnterNew_AddsAValidRangeAndRefusesAnIncompleteOne()
        ' This test starts from an empty list rather than through WithFilter, so settings are
        ' reset and the frame shown by hand.
        ResetSettings()
        OnUiThread(Sub()
                       Dim Main As Form1 = StartForm1()
                       ShowFrame(Main, "ipfilter")
                       IpFilterDataBase = Nothing ' as at a program start, before any file was loaded
                       Dim Clamped As String = Nothing
                       WithModalsDismissed(Sub() Main.CMenuIpFilterEnterNew.PerformClick(),
                           Function(Dialog)
                               Dim Add As clsFrmIpFilterAdd = DirectCast(Dialog, clsFrmIpFilterAdd)
                               ' Typing 300 into an octet box is turned into 255 at once, read
                               ' back below as Clamped.
                               Add.TxtIpStart1.Text = "300"
                               Clamped = Add.TxtIpStart1.Text
                               Add.TxtIpStart1.Text = "10" : Add.TxtIpStart2.Text = "1" : Add.TxtIpStart3.Text = "2" : Add.TxtIpStart4.Text = "0"
                               Add.TxtIpEnd1.Text = "10" : Add.TxtIpEnd2.Text = "1" : Add.TxtIpEnd3.Text = "2" : Add.TxtIpEnd4.Text = "99"
                               Add.TxtBlock.Text = "5" : Add.TxtDescription.Text = "Typed"
                               Add.BtnOk.PerformClick()
                               Return True
                           End Function)
                       Assert.Equal("255", Clamped)
                       ' The added range shows with three-digit fields, block "5" as "005", and it
                       ' is the only row.
                       Assert.Equal({"010.001.002.000-010.001.002.099 005 Typed"}, Rows(Main))
                       Assert.Equal("1", Main.PanelCount.Text)

                       Dim StillOpen As Boolean
                       WithModalsDismissed(Sub() Main.CMenuIpFilterEnterNew.PerformClick(),
                           Function(Dialog)
                               Dim Add As clsFrmIpFilterAdd = DirectCast(Dialog, clsFrmIpFilterAdd)
                               ' The second try leaves the fourth start box and the description
                               ' empty.
                               Add.TxtIpStart1.Text = "11" : Add.TxtIpStart2.Text = "1" : Add.TxtIpStart3.Text = "2"
                               Add.TxtIpEnd1.Text = "11" : Add.TxtIpEnd2.Text = "1" : Add.TxtIpEnd3.Text = "2" : Add.TxtIpEnd4.Text = "9"
                               Add.TxtBlock.Text = "5"
                               Add.BtnOk.PerformClick()
                               ' Visible is read right after OK, so it tells whether that press
                               ' closed the dialog.
                               StillOpen = Add.Visible
                               Return False
                           End Function)
                       Assert.True(StillOpen)
                       ' RealCount stays 1, so the refused range never reached IpFilterDataBase.
                       Assert.Equal(1, IpFilterDataBase.RealCount)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RemoveSelected_TakesTheRowsAndCounts()
        WithFilter(Sub(Main, Temp)
                       ' The two Home rows left by the split are selected; removing both leaves
                       ' four of the six rows and no Home description.
                       SelectOnly(Main, "192.168.000.000", "192.168.000.021")
                       Main.CMenuIpFilterRemoveSelected.PerformClick()
                       Assert.Equal(4, Main.LvIpFilter.Items.Count)
                       Assert.DoesNotContain(Main.LvIpFilter.Items.Cast(Of ListViewItem)(), Function(i) i.SubItems(3).Text = "Home")
                       Assert.Equal("4", Main.PanelCount.Text)
                       Assert.Equal("0", Main.PanelSelCount.Text)
                       Assert.Equal("IpFilter: 2 items removed.", Main.StatusBar1.Panels(0).Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SaveIpFilterDat_LoadsBackTheSame()
        WithFilter(Sub(Main, Temp)
                       Dim Before As String() = Rows(Main)
                       ' The list is saved through the save dialog as saved.dat in Temp, then
                       ' loaded back with Process; the rows must come back identical.
                       Assert.Single(ThroughFileDialog(Main, Main.CMenuIpFilterSaveAsIPf, Temp.Folder, "saved.dat"))
                       Main.CmbMainPath.Text = Temp.Item("saved.dat")
                       CallHandler(Main, "BtnIpFilterProcess_Click")
                       Assert.Equal(Before, Rows(Main))
                   End Sub,
                   Sub(Temp) Assert.Contains("# 001.001.001.001 - 001.001.001.010 , 100 , Commented", File.ReadAllLines(Temp.Item("saved.dat"))))
    End Sub

    <Fact>
    Public Sub AppendIpFilter_MergesIntoTheLoadedList()
        WithFilter(Sub(Main, Temp)
                       ThroughFileDialog(Main, Main.CMenuIpFilterAppend, Temp.Folder, "more.dat")
                       Assert.Equal("010.000.000.000-010.000.001.060 000 Ten, Ten more", Rows(Main)(0))
                       Assert.Equal(6, Main.LvIpFilter.Items.Count)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AppendPeerGuardian_AddsItsRangesBlocked()
        WithFilter(Sub(Main, Temp)
                       ' Appended peer-guardian ranges come after the six loaded rows at block
                       ' 000; "Org: one" keeps its colon, so the split is at the last colon, and
                       ' Other's reversed range comes back start first.
                       ThroughFileDialog(Main, Main.CMenuIpFilterAppendPG, Temp.Folder, "guardian.p2p")
                       Assert.Equal({"001.002.003.000-001.002.003.255 000 Org: one", "005.005.005.005-005.005.006.000 000 Other"}, Rows(Main).Skip(6).ToArray())
                       ' Eight rows: six plus two, the line without a colon refused and logged as
                       ' a bad line.
                       Assert.Equal("8", Main.PanelCount.Text)
                   End Sub,
                   Sub(Temp) Assert.Contains("Bad Line.. Not adding it. no colon here", LogTxt()))
    End Sub

    <Fact>
    Public Sub Clipboard_CopiesTheRangeOrItsLine()
        WithFilter(Sub(Main, Temp)
                       ' ClipboardIp copies "start - end"; ClipboardLine copies the whole
                       ' ipfilter.dat line with block and description.
                       SelectOnly(Main, "192.168.000.010")
                       Main.CMenuIpFilterClipboardIp.PerformClick()
                       Assert.Equal("192.168.000.010 - 192.168.000.020", Clipboard.GetText())
                       Main.CMenuIpFilterClipboardLine.PerformClick()
                       Assert.Equal("192.168.000.010 - 192.168.000.020 , 050 , Inner", Clipboard.GetText())
                   End Sub)
    End Sub

    <Fact>
    Public Sub InvertSelection_SelectsTheOthersAndCounts()
        WithFilter(Sub(Main, Temp)
                       ' With one of six rows selected, inverting leaves the other five selected,
                       ' and the panel follows.
                       SelectOnly(Main, "192.168.000.010")
                       Main.CMenuIpFilterInvertSelection.PerformClick()
                       Assert.Equal(5, Main.LvIpFilter.SelectedItems.Count)
                       Assert.False(Row(Main, "192.168.000.010").Selected)
                       Assert.Equal("5", Main.PanelSelCount.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SaveAsPeerGuardian_WritesTheBlockedRanges()
        ' Only blocked ranges are written, in list order: both Home rows at 200 are left out, and
        ' the commented range is written without its "#".
        WithFilter(Sub(Main, Temp) ThroughFileDialog(Main, Main.CMenuIpFilterSaveAsPG, Temp.Folder, "saved.p2p"),
                   Sub(Temp) Assert.Equal({"Ten, Ten more:010.000.000.000-010.000.001.050",
                                           "Inner:192.168.000.010-192.168.000.020",
                                           "Commented:001.001.001.001-001.001.001.010",
                                           "Left, Right:172.016.000.000-172.016.000.199"}, File.ReadAllLines(Temp.Item("saved.p2p"))))
    End Sub

    <Fact>
    Public Sub Log_EntrySelectAllCopyAndClear()
        ResetSettings()
        OnUiThread(Sub()
                       Dim Main As Form1 = StartForm1()
                       ShowFrame(Main, "log")
                       ' The list is emptied first so numbering starts at 1 whatever was logged at
                       ' startup.
                       Main.LvLog.Items.Clear()
                       Main.LogEntry("First entry")
                       Main.LogEntry("Second entry")
                       ' The same text logged twice in a row makes one entry: the list gets rows 1
                       ' and 2, and log.txt gets " Second entry" once, as checked after the UI
                       ' work.
                       Main.LogEntry("Second entry")
                       Assert.Equal("Second entry", Main.StatusBar1.Panels(0).Text)
                       ' SubItems(1) holds the entry number and SubItems(2) the text.
                       Assert.Equal({"1 First entry", "2 Second entry"}, Main.LvLog.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & " " & i.SubItems(2).Text).ToArray())

                       CallHandler(Main, "mnuLogSelectAll_Click")
                       Assert.Equal(2, Main.LvLog.SelectedItems.Count)
                       CallHandler(Main, "mnuLogCopyLines_Click")
                       ' Copied lines are split on CRLF; each ends with number and text separated
                       ' by commas, as ",2,Second entry".
                       Dim Copied As String() = Clipboard.GetText().Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                       Assert.Equal(2, Copied.Length)
                       Assert.EndsWith(",2,Second entry", Copied(1))
                       CallHandler(Main, "mnuLogClear_Click")
                       ' The button-up of the right click that opened the menu reaches the emptied list.
                       CallHandler(Main, "LvLog_ItemClick")
                       Assert.Empty(Main.LvLog.Items)
                       Assert.Equal("", Main.TxtLog.Text)
                   End Sub)
        ' log.txt is read after OnUiThread returns; it also holds the note the copy made about two
        ' lines.
        Dim Lines As String() = File.ReadAllLines(Path.Combine(ProgramDir, "log.txt"))
        Assert.Single(Lines, Function(l) l.EndsWith(" Second entry"))
        Assert.Contains(Lines, Function(l) l.EndsWith(" 2 lines copied to clipboard."))
    End Sub

    ' ---- The rules ----

    Private Function Filter(ByVal ParamArray Lines As String()) As String()
        ' Each call builds a new ClsIpFilter, so Prefs are the only state shared between calls.
        Dim Db As New ClsIpFilter
        For Each Line As String In Lines
            Db.AddItem(Line)
        Next
        ' Lines are sorted so the asserts do not depend on the order in which the filter keeps
        ' split or joined records.
        Return Db.IpFilterList.Cast(Of clsIpFilterRecord)().Select(Function(r) r.Line).OrderBy(Function(l) l).ToArray()
    End Function

    <Fact>
    Public Sub Rules_LineParsingOfBothFormatsAndBadLines()
        OnUiThread(Sub()
                       StartForm1()
                       Dim Rec As New clsIpFilterRecord
                       ' Surrounding spaces are trimmed, the reversed range swapped to 1-9, octets
                       ' and block padded to three digits, and the description's own comma kept.
                       Rec.Line = "  10.0.0.9 -10.0.0.1,7,  Reversed, spaced  "
                       Assert.Equal("010.000.000.001 - 010.000.000.009 , 007 , Reversed, spaced", Rec.Line)
                       Assert.False(Rec.IsComment)
                       Rec = New clsIpFilterRecord
                       ' A "#" right before the range marks a comment; the line is rewritten with
                       ' "# " and padded fields.
                       Rec.Line = "#1.1.1.1 - 1.1.1.2 , 1 , C"
                       Assert.True(Rec.IsComment)
                       Assert.Equal("# 001.001.001.001 - 001.001.001.002 , 001 , C", Rec.Line)

                       Rec = New clsIpFilterRecord
                       ' Split at the last colon, so "a:b" stays the description; the reversed
                       ' range is swapped and the block is 0.
                       Rec.LinePeerGuardian = "a:b:1.2.3.9 - 1.2.3.4"
                       Assert.Equal("a:b:001.002.003.004-001.002.003.009", Rec.LinePeerGuardian)
                       Assert.Equal(0, Rec.Block)

                       ' Each bad line gives no record: octet 400, block 256, no description, and
                       ' a comment with no range.
                       For Each Bad As String In {"1.2.3.4 - 1.2.3.400 , 1 , ip", "1.2.3.4 - 1.2.3.5 , 256 , block", "1.2.3.4 - 1.2.3.5 , 1", "# just words"}
                           Assert.Empty(Filter(Bad))
                       Next
                       Dim Db As New ClsIpFilter
                       ' A peer-guardian line with three octets and no range adds nothing.
                       Db.AddPeerGuardianItem("x:1.2.3")
                       Assert.Equal(0, Db.RealCount)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Rules_MergingOfOverlappingRanges()
        OnUiThread(Sub()
                       StartForm1()
                       ' A more severe range takes its part of a milder one, at either end, inside or over it.
                       Assert.Equal({"001.000.000.000 - 001.000.000.099 , 050 , Old", "001.000.000.100 - 001.000.000.200 , 010 , New"},
                                    Filter("1.0.0.0 - 1.0.0.200 , 50 , Old", "1.0.0.100 - 1.0.0.200 , 10 , New"))
                       Assert.Equal({"001.000.000.000 - 001.000.000.099 , 010 , New", "001.000.000.100 - 001.000.000.200 , 050 , Old"},
                                    Filter("1.0.0.0 - 1.0.0.200 , 50 , Old", "1.0.0.0 - 1.0.0.99 , 10 , New"))
                       Assert.Equal({"000.255.000.000 - 001.000.000.050 , 010 , New", "001.000.000.051 - 001.000.000.200 , 050 , Old"},
                                    Filter("1.0.0.0 - 1.0.0.200 , 50 , Old", "0.255.0.0 - 1.0.0.50 , 10 , New"))
                       ' When the severe range covers all of Old, one row remains with New's
                       ' bounds and block and both descriptions.
                       Assert.Equal({"000.255.000.000 - 001.000.000.255 , 010 , Old, New"},
                                    Filter("1.0.0.0 - 1.0.0.200 , 50 , Old", "0.255.0.0 - 1.0.0.255 , 10 , New"))
                       ' A milder range keeps only what lies outside the severe one.
                       Assert.Equal({"001.000.000.000 - 001.000.000.200 , 010 , Old", "001.000.000.201 - 001.000.000.255 , 050 , New"},
                                    Filter("1.0.0.0 - 1.0.0.200 , 10 , Old", "1.0.0.100 - 1.0.0.255 , 50 , New"))
                       ' A milder range wholly inside a severe one keeps no part of its own, but
                       ' its description is joined to Old's.
                       Assert.Equal({"001.000.000.000 - 001.000.000.200 , 010 , Old, New"},
                                    Filter("1.0.0.0 - 1.0.0.200 , 10 , Old", "1.0.0.50 - 1.0.0.60 , 50 , New"))
                       ' Neighbours of one block join only while IpFilterMergeNeighboringDupes is on;
                       ' with IpFilterMergeDupes off every range is kept as it came.
                       Assert.Equal({"001.000.000.000 - 001.000.000.020 , 010 , A, B"}, Filter("1.0.0.0 - 1.0.0.10 , 10 , A", "1.0.0.11 - 1.0.0.20 , 10 , B"))
                       ' These Prefs stay off for the rest of this test, so the last call sees
                       ' both merges off.
                       Prefs.IpFilterMergeNeighboringDupes = False
                       Assert.Equal(2, Filter("1.0.0.0 - 1.0.0.10 , 10 , A", "1.0.0.11 - 1.0.0.20 , 10 , B").Length)
                       Prefs.IpFilterMergeDupes = False
                       ' Ranges overlapping at 5-10 with one block are kept as two records once
                       ' IpFilterMergeDupes is off.
                       Assert.Equal(2, Filter("1.0.0.0 - 1.0.0.10 , 10 , A", "1.0.0.5 - 1.0.0.20 , 10 , B").Length)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Rules_TheBlockThreshold()
        OnUiThread(Sub()
                       StartForm1()
                       ' A block below the threshold is blocked: 99 gives DarkRed and a
                       ' peer-guardian line, 100 gives DarkGreen and Nothing.
                       Prefs.IpFilterBlockThreshold = 100
                       Dim Db As New ClsIpFilter
                       Db.AddItem("1.0.0.0 - 1.0.0.9 , 99 , Blocked")
                       Db.AddItem("2.0.0.0 - 2.0.0.9 , 100 , Allowed")
                       Assert.Equal(Color.DarkRed, Db.GetListViewItem(0).ForeColor)
                       Assert.Equal(Color.DarkGreen, Db.GetListViewItem(1).ForeColor)
                       Assert.Equal("Blocked:001.000.000.000-001.000.000.009", Db.Item(0).LinePeerGuardian)
                       Assert.Null(Db.Item(1).LinePeerGuardian)
                       Assert.Equal(10, Db.IpsBlocked(0))
                   End Sub)
    End Sub

End Class
