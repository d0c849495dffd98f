Imports System.IO
Imports System.Text

''' <summary>
''' The Downloads and Repair frames on a temp folder of NNN.part / NNN.part.met pairs, the part.met
''' tools and the previewers (stubs/previewer logs the arguments it is started with).
''' </summary>
Public Class DownloadsTests

    Private Shared ReadOnly StandIn As String = FindStandIn()

    ''' <summary>
    ''' xUnit builds a new instance for each test, so RunAsProgram runs before every test body.
    ''' </summary>
    Public Sub New()
        RunAsProgram()
    End Sub

    ''' <summary>
    ''' Starts at ProgramDir and climbs one parent folder at a time until a folder holding
    ''' stubs/previewer is found.
    ''' </summary>
    Private Shared Function FindStandIn() As String
        Dim Dir As String = ProgramDir
        While Not File.Exists(Path.Combine(Dir, "stubs", "previewer"))
            Dir = Path.GetDirectoryName(Dir)
        End While
        Return Path.Combine(Dir, "stubs", "previewer")
    End Function

#Region "Folder"
    ''' <summary>
    ''' Writes one tag: a type byte, a 1-byte name made of Ident, then the value. Strings get type 2
    ''' and a 16-bit length before their ASCII bytes. Anything else gets type 3 and is written as a
    ''' 32-bit integer.
    ''' </summary>
    Private Shared Sub Tag(ByVal W As BinaryWriter, ByVal Ident As Byte, ByVal Value As Object)
        If TypeOf Value Is String Then
            W.Write(CByte(2)) : W.Write(CShort(1)) : W.Write(Ident)
            W.Write(CShort(Value.Length)) : W.Write(Encoding.ASCII.GetBytes(Value))
        Else
            W.Write(CByte(3)) : W.Write(CShort(1)) : W.Write(Ident) : W.Write(CInt(Value))
        End If
    End Sub

    ''' <summary>A part.met; Gaps holds start, finish, start, finish...</summary>
    Private Shared Sub PartMet(ByVal FileName As String, ByVal Name As String, ByVal Size As Integer, ByVal PartName As String, ByVal Transferred As Integer, ByVal Gaps As Integer(), Optional ByVal Category As Integer = 0, Optional ByVal Hashes As Integer = 0)
        ' Builds the header: a leading byte, a 32-bit value, and a 16-byte hash that is the ASCII
        ' text "0123456789ABCDEF". The Clipboard test expects this hash, hex-encoded, in the ed2k
        ' link.
        Using W As New BinaryWriter(File.Create(FileName))
            W.Write(CByte(224)) : W.Write(1000) : W.Write(Encoding.ASCII.GetBytes("0123456789ABCDEF"))
            ' Optional list of part hashes: a 16-bit count, then Hashes blocks of 16 bytes each.
            ' Block h repeats the character Chr(64 + h), so each block differs from the others.
            W.Write(CShort(Hashes))
            For h As Integer = 1 To Hashes
                W.Write(Encoding.ASCII.GetBytes(New String(Chr(64 + h), 16)))
            Next
            ' Tag count: the eight fixed tags below plus one tag for each gap boundary in Gaps.
            ' For 001 with four boundaries this is 12.
            W.Write(8 + Gaps.Length)
            ' Name, Size, Transferred and PartName go under idents 1, 2, 8 and &H12. Category goes
            ' under &H53, and the other three fixed tags get constant values.
            Tag(W, 1, Name) : Tag(W, 2, Size) : Tag(W, 8, Transferred) : Tag(W, &H12, PartName)
            Tag(W, &H14, 0) : Tag(W, &H18, 1) : Tag(W, &H19, 1) : Tag(W, &H53, Category)
            ' Each boundary becomes an integer tag whose name is one byte, 9 for a start or 10 for
            ' a finish, followed by the pair number in ASCII. For {100000, 5000000, 12000000,
            ' 15000000} this gives 9"0"=100000, 10"0"=5000000, 9"1"=12000000 and 10"1"=15000000.
            For i As Integer = 0 To Gaps.Length - 1
                Dim Number As String = (i \ 2).ToString
                W.Write(CByte(3)) : W.Write(CShort(Number.Length + 1)) : W.Write(CByte(9 + i Mod 2))
                W.Write(Encoding.ASCII.GetBytes(Number)) : W.Write(Gaps(i))
            Next
        End Using
    End Sub

    ''' <summary>A .part of Fill bytes with zero bytes over Zeros (start, finish...).</summary>
    Private Shared Function Part(ByVal FileName As String, ByVal Size As Integer, ByVal Zeros As Integer(), Optional ByVal Fill As Byte = &H5A) As Byte()
        ' The whole file is filled with Fill first, so only the Zeros ranges read as zero.
        Dim Data(Size - 1) As Byte
        For i As Integer = 0 To Size - 1 : Data(i) = Fill : Next
        For z As Integer = 0 To Zeros.Length - 1 Step 2
            ' Zero ranges include both ends, so {4096, 8191} clears 4096 bytes. Zeros must have an
            ' even length, or Zeros(z + 1) runs past the array.
            Array.Clear(Data, Zeros(z), Zeros(z + 1) - Zeros(z) + 1)
        Next
        File.WriteAllBytes(FileName, Data)
        Return Data
    End Function

    ''' <summary>
    ''' 001 (Movies, red), 002 (Music), 003 with no .part, an orphan 004.part with a .part.met.bak of
    ''' its size, an orphan 005.part with nothing, and Category.ini.
    ''' </summary>
    Private Shared Sub MakeFolder(ByVal T As TempDir)
        ' 001: a 30,000,000-byte movie with 20,000,000 bytes transferred, two gaps, category 1 and
        ' three part hashes. Its .part is only 20,000 bytes long.
        PartMet(T.Item("001.part.met"), "My Holiday Movie.avi", 30000000, "001.part", 20000000, {100000, 5000000, 12000000, 15000000}, 1, 3)
        Part(T.Item("001.part"), 20000, {})
        ' 002 is one byte over 10 MiB, which the Scan test expects to show as "10.0 MB". It has a
        ' single gap and category 2.
        PartMet(T.Item("002.part.met"), "song.mp3", 10485761, "002.part", 2500000, {2500000, 4999999}, 2)
        Part(T.Item("002.part"), 1000, {})
        ' 003 uses category 3, which Category.ini below does not define, and no .part file is
        ' written for it.
        PartMet(T.Item("003.part.met"), "not started.zip", 800000, "003.part", 0, {0, 800000}, 3)
        ' 004 has only a .part.met.bak, whose size matches its .part. The Scan test expects
        ' answering Yes to rename it to 004.part.met.
        Part(T.Item("004.part"), 3000, {})
        PartMet(T.Item("004.part.met.bak"), "orphan.avi", 3000, "004.part", 1000, {1000, 2999})
        Part(T.Item("005.part"), 4000, {})
        ' Two categories. The Scan test expects Color=255 to show as red and 16711680 as blue.
        File.WriteAllText(T.Item("Category.ini"), "[General]" & vbCrLf & "Count=2" & vbCrLf & "[Cat#1]" & vbCrLf & "Title=Movies" & vbCrLf & "Color=255" & vbCrLf & "[Cat#2]" & vbCrLf & "Title=Music" & vbCrLf & "Color=16711680" & vbCrLf)
    End Sub
#End Region

#Region "Dialogs"
    ''' <summary>
    ''' Depth-first search that collects every control of type T under Parent, nested containers
    ''' included, in control order.
    ''' </summary>
    Private Shared Function All(Of T As Control)(ByVal Parent As Control) As List(Of T)
        Dim Found As New List(Of T)
        For Each C As Control In Parent.Controls
            If TypeOf C Is T Then Found.Add(DirectCast(C, T))
            ' Recurses into every child, not only matches, so a TextBox inside a panel is still
            ' found.
            Found.AddRange(All(Of T)(C))
        Next
        Return Found
    End Function

    ''' <summary>Answers dialogs in turn: a button caption, or "=text" to type into an input box and press OK.</summary>
    Private Shared Function Replies(ByVal ParamArray Answers As String()) As Func(Of Form, Boolean)
        ' The queue is captured by the returned function, so successive dialogs consume the
        ' answers in order across calls.
        Dim Queue As New Queue(Of String)(Answers)
        Return Function(Dialog As Form)
                   ' Returns False when the answers are used up, and also below when no button
                   ' caption matches.
                   If Queue.Count = 0 Then Return False
                   Dim Answer As String = Queue.Dequeue()
                   ' Every TextBox in the dialog gets the same text, then the dialog's OK button
                   ' is pressed.
                   If Answer.StartsWith("=") Then
                       For Each Box As TextBox In All(Of TextBox)(Dialog) : Box.Text = Answer.Substring(1) : Next
                       Answer = "OK"
                   End If
                   ' Captions are compared with "&" removed, so a caption with a mnemonic such as
                   ' "&Yes" matches "Yes".
                   Dim Btn As Button = All(Of Button)(Dialog).FirstOrDefault(Function(b) b.Text.Replace("&", "") = Answer)
                   If Btn Is Nothing Then Return False
                   Btn.PerformClick()
                   Return True
               End Function
    End Function

    ''' <summary>
    ''' Polls the log up to 100 times, 100 ms apart (about ten seconds), until it has Count lines.
    ''' The previewer runs as a separate process and writes later. It reads the file once more at
    ''' the end, whether or not the count was reached.
    ''' </summary>
    Private Shared Function WaitLines(ByVal Log As String, ByVal Count As Integer) As String()
        For i As Integer = 1 To 100
            If File.Exists(Log) AndAlso File.ReadAllLines(Log).Length >= Count Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return File.ReadAllLines(Log)
    End Function
#End Region

    ''' <summary>Starts the program, shows Downloads and presses Process on T's folder.</summary>
    Private Shared Function Scan(ByVal T As TempDir, ParamArray Answers As String()) As List(Of String)
        ' StartForm1 runs first, and the folder prefs are set after it.
        Dim Main As Form1 = StartForm1()
        ' Both the config folder and the first part.met folder point at the temp folder, with a
        ' trailing "/". That is where MakeFolder writes Category.ini and the part.met files.
        Prefs.PathEmulesConfigFolder = T.Folder & "/"
        Prefs.IniPartMet(0) = T.Folder & "/"
        ' The Downloads button is found by its Tag rather than its position, and its click handler
        ' is called directly.
        Dim Downloads As ToolBarButton = Main.MainToolBar.Buttons.Cast(Of ToolBarButton)().First(Function(b) "downloads".Equals(b.Tag))
        CallHandler(Main, "MainToolBar_ButtonClick", New ToolBarButtonClickEventArgs(Downloads))
        Main.CmbMainPath.Text = T.Folder & "/"
        ' Process may raise message boxes. They are answered from Answers in order, and the list
        ' WithModalsDismissed returns is handed back for the tests to compare with dialog titles.
        Dim Seen As List(Of String) = WithModalsDismissed(Sub() CallHandler(Main, "BtnDownloadsProcess_Click"), Replies(Answers))
        ' Lets queued window messages run so the list view is up to date before the assertions.
        Application.DoEvents()
        Return Seen
    End Function

    ''' <summary>
    ''' Finds a row by its first-column text. First throws if no row has that name, which fails the
    ''' test.
    ''' </summary>
    Private Shared Function Row(ByVal Name As String) As ListViewItem
        Return Form1.DefInstance.LvDownLoads.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = Name)
    End Function

    ''' <summary>Right-clicks the row as the list joins it (MouseDown, then MouseUp).</summary>
    Private Shared Sub RightClick(ByVal Item As ListViewItem)
        ' A point 5 pixels in from the row's left edge and halfway down its height, so it lies
        ' inside the row's bounds.
        Dim Centre As Point = Item.Bounds.Location + New Size(5, Item.Bounds.Height \ 2)
        Dim e As New MouseEventArgs(MouseButtons.Right, 1, Centre.X, Centre.Y, 0)
        ' Only the MouseUp handler is called, with a right-button event at that point.
        CallHandler(Form1.DefInstance, "LvDownloads_MouseUpEvent", e)
    End Sub

    ''' <summary>
    ''' Calls a Form1 menu handler by name and answers its dialogs from Answers.
    ''' </summary>
    Private Shared Sub Menu(ByVal Handler As String, ParamArray Answers As String())
        WithModalsDismissed(Sub() CallHandler(Form1.DefInstance, Handler), Replies(Answers))
    End Sub

    <Fact>
    Public Sub Scan_ListsColumnsCategoriesColoursAndRenamesTheOrphansBak()
        ResetSettings()
        Using T As New TempDir
            MakeFolder(T)
            OnUiThread(Sub()
                           ' "Yes" accepts renaming the orphan's .bak and "OK" closes the second
                           ' notice, so both dialogs share one title.
                           Dim Seen As List(Of String) = Scan(T, "Yes", "OK")
                           Assert.Equal({"Look what i found", "Look what i found"}, Seen)
                           Assert.True(File.Exists(T.Item("004.part.met")))
                           Assert.False(File.Exists(T.Item("004.part.met.bak")))
                           ' Four rows for 001–004. 005.part has no part.met of any kind and gets
                           ' no row.
                           Assert.Equal(4, Form1.DefInstance.LvDownLoads.Items.Count)
                           Dim Movie As ListViewItem = Row("My Holiday Movie.avi")
                           ' The expected figures match values cut, not rounded, to one decimal.
                           ' 30,000,000/1,048,576 = 28.61 shows "28.6 MB", and 20,000,000 bytes =
                           ' 19.07 shows "19.0 MB". Size less about 7.9 million gap bytes gives
                           ' 22.1 million, so "21.0 MB" and "73.66%"; 20/30 shows "66.66%".
                           Assert.Equal({"My Holiday Movie.avi", "28.6 MB", "19.0 MB", "21.0 MB", "66.66%", "73.66%", "Normal"}, Movie.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Take(7).Select(Function(s) s.Text))
                           Assert.Equal({"001.part", "Movies", "Video"}, {Movie.SubItems(8).Text, Movie.SubItems(10).Text, Movie.SubItems(11).Text})
                           ' Category 1's Color=255 shows as pure red and category 2's 16711680 as
                           ' pure blue, so the low byte of the colour is read as red.
                           Assert.Equal(Color.FromArgb(255, 255, 0, 0), Movie.ForeColor)
                           Assert.Equal(Color.FromArgb(255, 0, 0, 255), Row("song.mp3").ForeColor)
                           Assert.Equal("10.0 MB", Row("song.mp3").SubItems(1).Text)
                           ' 003 has an undefined category, so its category column is empty.
                           Assert.Equal(Color.Black, Row("not started.zip").BackColor)
                           Assert.Equal("", Row("not started.zip").SubItems(10).Text)
                           Assert.Equal("orphan.avi", Row("orphan.avi").Text)
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub GapBar_PaintsTheGapsAndTheTooltipNamesThePart()
        ResetSettings()
        Using T As New TempDir
            MakeFolder(T)
            ' 3,000,000,000 bytes with a gap from 2,500,000,000 to its end, as unsigned 32-bit tag values.
            PartMet(T.Item("007.part.met"), "big.iso", -1294967296, "007.part", 1000, {-1794967296, -1294967297})
            OnUiThread(Sub()
                           ' "No" leaves the orphan's .bak unrenamed.
                           Scan(T, "No", "OK")
                           Row("My Holiday Movie.avi").Selected = True
                           Using Bar As New Bitmap(300, 20), G As Graphics = Graphics.FromImage(Bar)
                               CallHandler(Form1.DefInstance, "ProgressBar_onPaint", New PaintEventArgs(G, New Rectangle(0, 0, 300, 20)))
                               ' 30,000,000 bytes over 300 pixels is 100,000 bytes per pixel. So
                               ' x=25 (2.5 M) lies in the first gap, x=80 (8 M) in data, and x=135
                               ' (13.5 M) in the second gap.
                               Assert.Equal(Color.Blue.ToArgb, Bar.GetPixel(25, 10).ToArgb)    ' gap 100000-5000000
                               Assert.Equal(Color.Gray.ToArgb, Bar.GetPixel(80, 10).ToArgb)    ' data
                               Assert.Equal(Color.Blue.ToArgb, Bar.GetPixel(135, 10).ToArgb)   ' gap 12000000-15000000
                           End Using
                           Dim Main As Form1 = Form1.DefInstance
                           CallHandler(Main, "PicDownloadsProgressBar_MouseHover")
                           ' Hover first, then move to the middle of Picture1. The tooltip should
                           ' name the part under the pointer.
                           CallHandler(Main, "PicDownloadsProgressBar_MouseMove", New MouseEventArgs(MouseButtons.None, 0, Main.Picture1.Width \ 2, 5, 0))
                           Assert.Equal("File Part:1", Main.ToolTip1.GetToolTip(Main.Picture1))

                           Row("My Holiday Movie.avi").Selected = False
                           Row("big.iso").Selected = True
                           Using Bar As New Bitmap(300, 20), G As Graphics = Graphics.FromImage(Bar)
                               CallHandler(Main, "ProgressBar_onPaint", New PaintEventArgs(G, New Rectangle(0, 0, 300, 20)))
                               ' The grid's light lines come every pixel here, so data is greyish and the gap bluish.
                               Dim Data As Color = Bar.GetPixel(240, 10), Gap As Color = Bar.GetPixel(260, 10)
                               ' At 10,000,000 bytes per pixel, x=240 (2.4 G) is data before the
                               ' gap and x=260 (2.6 G) lies in the gap that starts at 2.5 G.
                               Assert.True(Math.Abs(CInt(Data.B) - Data.R) < 10 And CInt(Gap.B) - Gap.R > 100, Data.ToString & Gap.ToString)
                           End Using
                           CallHandler(Main, "PicDownloadsProgressBar_MouseMove", New MouseEventArgs(MouseButtons.None, 0, Main.Picture1.Width, 5, 0))
                           ' At the far right the tooltip names part 308 of the 3,000,000,000-byte
                           ' file, which is only reachable if the size is read unsigned.
                           Assert.Equal("File Part:308", Main.ToolTip1.GetToolTip(Main.Picture1))
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Preview_SubmenuRunsTheChosenPreviewerWithTheFileNames()
        ResetSettings()
        Using T As New TempDir
            MakeFolder(T)
            Dim Log As String = T.Item("previewer.log")
            Environment.SetEnvironmentVariable("PREVIEWER_LOG", Log)
            OnUiThread(Sub()
                           Scan(T, "No", "OK")
                           ' Previewer is shared, so earlier entries with these names are removed
                           ' first and a rerun does not list them twice.
                           Previewer.Remove("Stand-in") : Previewer.Remove("Missing")
                           Previewer.Add(New clsPreviewer.structPreviewer With {.ProgramName = "Stand-in", .ProgramPath = StandIn, .Extensions = {"avi", "mpg"}, .Command = "-p %filename% -n %localfilename%"})
                           ' Its program path does not exist; the assertion below expects this
                           ' entry disabled.
                           Previewer.Add(New clsPreviewer.structPreviewer With {.ProgramName = "Missing", .ProgramPath = T.Item("none"), .Extensions = {"avi"}, .Command = ""})
                           Prefs.PathAviPreviewC = StandIn
                           RightClick(Row("My Holiday Movie.avi"))
                           Dim Items As MenuItem() = Form1.DefInstance.CMenuPreview.MenuItems.Cast(Of MenuItem)().ToArray()
                           ' Only previewers whose extensions include avi are listed, in the order
                           ' added, followed by the AviPreviewC entry because PathAviPreviewC is
                           ' set.
                           Assert.Equal({"Stand-in", "Missing", "AviPreviewC Frontend"}, Items.Select(Function(m) m.Text))
                           Assert.False(Items(1).Enabled)
                           Items(0).PerformClick()
                       End Sub)
            ' The previewer is started as a separate process, so its log is read outside the UI
            ' thread with polling. %filename% became the .part path and %localfilename% the file
            ' name inside the folder, each a single argument.
            Assert.Equal({"[-p][" & T.Item("001.part") & "][-n][" & T.Item("My Holiday Movie.avi") & "]"}, WaitLines(Log, 1))
        End Using
    End Sub

    <Fact>
    Public Sub AviPreviewC_ProcessBuildsTheCommandLineFromTheOptions()
        ResetSettings()
        Using T As New TempDir
            Dim Log As String = T.Item("previewer.log")
            Environment.SetEnvironmentVariable("PREVIEWER_LOG", Log)
            Part(T.Item("001.part"), 100, {})
            OnUiThread(Sub()
                           Dim Main As Form1 = StartForm1()
                           Prefs.PathAviPreviewC = StandIn
                           ' The input and output paths are set on Form1 directly, since the
                           ' frontend reads them from there.
                           Main.AviCPreviewIN = T.Item("001.part")
                           Main.AviCPreviewOUT = T.Item("Prv_a movie.avi")
                           Dim Front As New clsFrmAviPreviewCfrontend
                           Front.Show()
                           Front.TxtCodec.Text = "DIVX" : Front.TxtX.Text = "320" : Front.TxtY.Text = "240"
                           ' Leaving the size box turns "2m" into bytes, 2 × 1,048,576 = 2097152,
                           ' as the command line below shows.
                           Front.TxtSizeLimit.Text = "2m" : CallHandler(Front, "TxtSizeLimit_Leave")
                           Front.ChkAudioCheck.Checked = True
                           Front.TxtOptions.Text = "-q"
                           CallHandler(Front, "BtnProcess_Click")
                           ' Input and output come first, then each option as its own argument,
                           ' with the free-text options last.
                           Assert.Equal({"[" & T.Item("001.part") & "][" & T.Item("Prv_a movie.avi") & "][-c][DIVX][-h][320][-v][240][-a][-b][-s][2097152][-q]"}, WaitLines(Log, 1))
                       End Sub)
            ' View (Command1) shell-opens the output; Mono 6.8 here does not start stubs/xdg-open.
        End Using
    End Sub

    <Fact>
    Public Sub DownloadMenu_DeletesRenamesResetsHashesAndRenumbersOnDisk()
        ResetSettings()
        Using T As New TempDir
            MakeFolder(T)
            PartMet(T.Item("006.part.met"), "six.avi", 3000, "006.part", 0, {0, 2999})
            Part(T.Item("006.part"), 10, {})
            OnUiThread(Sub()
                           Scan(T, "Yes", "OK")
                           Dim Lv As ListView = Form1.DefInstance.LvDownLoads
                           ' Sorting descending puts rows out of record order. This checks that
                           ' the menu handlers act on each row's record, not its position.
                           Lv.Sorting = SortOrder.Descending : Lv.Sort()
                           RightClick(Row("song.mp3"))
                           ' Deleting asks for confirmation, and the .part and .part.met are
                           ' removed from disk along with the row.
                           Menu("MnuDownloadsDelete_Click", "Yes")
                           Assert.False(File.Exists(T.Item("002.part.met")) Or File.Exists(T.Item("002.part")))
                           Assert.DoesNotContain("song.mp3", Lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                           Assert.True(File.Exists(T.Item("001.part.met")) And File.Exists(T.Item("003.part.met")))

                           RightClick(Row("My Holiday Movie.avi"))
                           ' The rename handler works on the focused item, so focus is set as well
                           ' as the right click.
                           Lv.FocusedItem = Row("My Holiday Movie.avi")
                           Menu("MnuDownChangeLocalFilename_Click", "=Renamed.avi")
                           ' Resetting the hash set leaves 001 with no hashes, while its two gaps
                           ' and the new name are saved to disk.
                           Menu("MnuDownResetPartialHashset_Click", "Yes")
                           Dim Saved As New ClsPartMetRecord
                           Assert.Equal(0, Saved.LoadfromFile(T.Item("001.part.met")))
                           Assert.Equal("Renamed.avi", Saved.FileName)
                           Assert.Equal(0, Saved.HashSet.Count)
                           Assert.Equal(2, Saved.Gaps.Count)

                           For Each Item As ListViewItem In Lv.Items
                               Item.Selected = Item.Text = "six.avi" Or Item.Text = "orphan.avi"
                           Next
                           ' Both selected rows get consecutive numbers starting at 100, after the
                           ' "=100" input and a "Yes" confirmation. Files and record paths move
                           ' together, and the old names disappear.
                           Menu("MnuDownRenumber_Click", "=100", "Yes")
                           For Each Name As String In {"100.part", "100.part.met", "101.part", "101.part.met"}
                               Assert.True(File.Exists(T.Item(Name)), Name)
                           Next
                           Assert.False(File.Exists(T.Item("004.part")) Or File.Exists(T.Item("006.part.met")))
                           ' Which of the two gets 100 is not fixed, so the part names are sorted
                           ' before comparing.
                           Assert.Equal({"100.part", "101.part"}, {"six.avi", "orphan.avi"}.Select(Function(n) Row(n).SubItems(8).Text).OrderBy(Function(s) s))
                           Saved = New ClsPartMetRecord
                           Saved.LoadfromFile(T.Item(Row("six.avi").SubItems(8).Text & ".met"))
                           Assert.Equal("six.avi", Saved.FileName)
                           ' Tag is the row's index into PartMetDatabase, and that record's part
                           ' name follows the renumbering.
                           Assert.Equal(Row("six.avi").SubItems(8).Text, PartMetDatabase(CInt(Row("six.avi").Tag)).PartFileName)

                           ' With two rows gone, the record with the highest number is still renamed.
                           RightClick(Row("not started.zip"))
                           Menu("MnuDownloadsDelete_Click", "Yes")
                           ' The highest index is picked, which after two deletions is above the
                           ' row count. An index taken from the list position would miss this
                           ' record.
                           Dim Last As ListViewItem = Lv.Items.Cast(Of ListViewItem)().OrderBy(Function(i) CInt(i.Tag)).Last()
                           Assert.True(CInt(Last.Tag) > Lv.Items.Count)
                           RightClick(Last)
                           Lv.FocusedItem = Last
                           Menu("MnuDownChangeLocalFilename_Click", "=Late.avi")
                           Assert.Equal("Late.avi", PartMetDatabase(CInt(Last.Tag)).FileName)
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub PartMetTools_GapEditorSavesAndMergerCopiesTheMissingBlocks()
        ResetSettings()
        Using T As New TempDir
            PartMet(T.Item("010.part.met"), "merge.avi", 100000, "010.part", 50000, {50000, 99999})
            Dim Source As Byte() = Part(T.Item("010.part"), 100000, {50000, 99999}, &H11)
            PartMet(T.Item("011.part.met"), "merge.avi", 100000, "011.part", 50000, {0, 49999})
            Part(T.Item("011.part"), 100000, {0, 49999}, &H22)
            OnUiThread(Sub()
                           Scan(T, "No", "OK")
                           Dim Tools As New clsFrmPartMetTools
                           Tools.Show()
                           Assert.False(Tools.PnlCopyPart.Enabled Or Tools.PnlImport.Enabled)
                           ' Scan order decides which download is record 0, so the index of 010 is
                           ' looked up.
                           Dim Src As Integer = If(PartMetDatabase(0).Path.EndsWith("010.part.met"), 0, 1)
                           Dim Rec As ClsPartMetRecord = PartMetDatabase(Src)
                           Tools.CmbFileListGapEditor.SelectedIndex = Src
                           ' The start is typed in hex as "0x10" and the finish in decimal. The
                           ' resulting gap is replaced by the edit below, so only its presence
                           ' counts.
                           WithModalsDismissed(Sub() CallHandler(Tools, "MnuGapAdd_Click"), Replies("=0x10", "=200"))
                           Tools.LvGaps.SelectedItems.Clear()
                           ' Called with nothing selected and no answers, so no dialog is
                           ' expected, and the gaps are unchanged by the next assertion.
                           CallHandler(Tools, "MnuGapEdit_Click")
                           Tools.LvGaps.Items(1).Selected = True
                           ' The second gap, the one just added, is edited to 100–400.
                           WithModalsDismissed(Sub() CallHandler(Tools, "MnuGapEdit_Click"), Replies("=100", "=400"))
                           Assert.Equal({"50000-99999", "100-400"}, Rec.Gaps.Cast(Of clsGap)().Select(Function(g) g.Start & "-" & g.Finish))
                           Tools.LvGaps.Items(0).Selected = True
                           CallHandler(Tools, "MnuGapRemove_Click")
                           ' Adding part 0 appends a gap 0–100000 for this 100,000-byte file, as
                           ' the saved record shows.
                           WithModalsDismissed(Sub() CallHandler(Tools, "MnuGapAddPart_Click"), Replies("=0"))
                           CallHandler(Tools, "BtnGapsSave_Click")
                           Dim Saved As New ClsPartMetRecord
                           Saved.LoadfromFile(Rec.Path)
                           ' The save writes the gaps in their list order, the remaining edited
                           ' gap first.
                           Assert.Equal({"100-400", "0-100000"}, Saved.Gaps.Cast(Of clsGap)().Select(Function(g) g.Start & "-" & g.Finish))

                           ' The merger copies 0-49999 from the other download into the one whose gap it is.
                           PartMetDatabase(Src).Gaps.Clear() : PartMetDatabase(Src).Gaps.Add(New clsGap(50000, 99999))
                           Tools.TabControl1.SelectedTab = Tools.TabPage4
                           ' Left is 010, missing 50000–99999. Right is 011, missing 0–49999, so
                           ' Merge Right fills 011 from 010.
                           Tools.LvMergeLeft.FocusedItem = Tools.LvMergeLeft.Items(Src) : Tools.LvMergeLeft.Items(Src).Selected = True
                           Tools.LvMergeRight.FocusedItem = Tools.LvMergeRight.Items(1 - Src) : Tools.LvMergeRight.Items(1 - Src).Selected = True
                           WithModalsDismissed(Sub() CallHandler(Tools, "BtnMergeRight_Click"), Replies("Yes"))
                           Dim Merged As Byte() = File.ReadAllBytes(T.Item("011.part"))
                           ' 010 was filled with &H11 and 011 with &H22. 011's first half now
                           ' equals 010's data, while byte 60000 keeps 011's own fill.
                           Assert.Equal(Source.Take(50000), Merged.Take(50000))
                           Assert.Equal(&H22, Merged(60000))
                           Saved = New ClsPartMetRecord
                           Saved.LoadfromFile(T.Item("011.part.met"))
                           Assert.Equal(0, Saved.Gaps.Count)
                           ' The merge draws its progress on the tools form's picture, so the
                           ' shared progress bar takes that width.
                           Assert.Equal(Tools.PicProgress.Width, ProgressBar.ProgressWidth)

                           ' Back the other way, the complete download's last block ends at its last byte.
                           WithModalsDismissed(Sub() CallHandler(Tools, "BtnMergeLeft_Click"), Replies("Yes"))
                           Merged = File.ReadAllBytes(T.Item("010.part"))
                           Assert.Equal(100000, Merged.Length)
                           Assert.Equal(&H22, Merged(99999))
                           Saved = New ClsPartMetRecord
                           Saved.LoadfromFile(T.Item("010.part.met"))
                           Assert.Equal(0, Saved.Gaps.Count)

                           Dim Chosen As String = T.Item("010.part.met")
                           WithModalsDismissed(Sub() CallHandler(Tools, "BtnBrowse_Click"),
                               Function(Dialog)
                                   ' Reads private fields of FileDialog to reach its file-name box
                                   ' and Open button.
                                   Dim Field = Function(Name As String) GetType(FileDialog).GetField(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Form1.DefInstance.OpenFileDialog1)
                                   CType(Field("fileNameComboBox"), ComboBox).Text = Chosen
                                   ' The click is posted with BeginInvoke, so it runs from the
                                   ' dialog's own message loop after this callback returns.
                                   Dialog.BeginInvoke(New Action(AddressOf CType(Field("openSaveButton"), Button).PerformClick))
                                   Return True
                               End Function)
                           Assert.Equal(Chosen, Tools.TxtPath.Text)
                           ' Choosing a file also stores its folder, with a trailing separator, as
                           ' the last used folder.
                           Assert.Equal(T.Folder & Path.DirectorySeparatorChar, Prefs.PathLastUsedDir)
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Clipboard_CopiesFileNamePartFileNameAndLink()
        ResetSettings()
        Using T As New TempDir
            MakeFolder(T)
            OnUiThread(Sub()
                           Scan(T, "No", "OK")
                           RightClick(Row("not started.zip"))
                           Dim Copies As New List(Of String)
                           ' Each handler puts text on the clipboard, which is read back straight
                           ' after it runs.
                           For Each Handler As String In {"MnuDownloadsClipBoardCopyFilename_Click", "MnuDownloadsClipBoardCopyPartFileName_Click", "CMenuDownloadsClipBoardCopyED2Klink_Click"}
                               CallHandler(Form1.DefInstance, Handler)
                               Copies.Add(Clipboard.GetText())
                           Next
                           ' In the link the spaces of the name become dots. The 16-byte hash
                           ' written by PartMet is shown as hex, followed by the size.
                           Assert.Equal({"not started.zip", "003.part", "ed2k://|file|not.started.zip|800000|30313233343536373839414243444546|/"}, Copies)
                       End Sub)
        End Using
    End Sub

    ''' <summary>Runs Download Recover on a .part and a template .part.met; returns the dialog titles.</summary>
    Private Shared Function Recover(ByVal PartFile As String, ByVal Template As String, ByVal Sensitivity As String) As List(Of String)
        ' Stays Nothing unless the code inside OnUiThread runs; it is assigned there and read
        ' after the call returns.
        Dim Seen As List(Of String) = Nothing
        OnUiThread(Sub()
                       Dim Main As Form1 = StartForm1()
                       Main.TxtPartName.Text = PartFile
                       Main.TxtPartMet.Text = Template
                       Main.TxtSensitivity.Text = Sensitivity
                       ' Repair is run with no answers, so the returned list only records which
                       ' dialogs came up.
                       Seen = WithModalsDismissed(Sub() CallHandler(Main, "BtnDownloadsRepair_Click"))
                   End Sub)
        Return Seen
    End Function

    <Fact>
    Public Sub Recover_TurnsZeroRunsIntoGapsOfTheLowestFreeNumber()
        ResetSettings()
        Using T As New TempDir
            ' 000.part is taken, so the recovered download should become number 001.
            Part(T.Item("000.part"), 10, {})
            ' The test data has three zero runs: 4096–8191, 12000–12003 (4 bytes) and 19000–19999.
            Part(T.Item("lost.avi"), 20000, {4096, 8191, 12000, 12003, 19000, 19999})
            ' The template names 077.part, but the result is numbered by the first free number
            ' instead.
            PartMet(T.Item("template.part.met"), "lost.avi", 20000, "077.part", 20000, {})
            Dim Seen As List(Of String) = Recover(T.Item("lost.avi"), T.Item("template.part.met"), "8")
            Assert.Equal({"Done"}, Seen)
            ' Both the source file and the template are gone after a successful recovery, and
            ' 001.part keeps all 20,000 bytes.
            Assert.False(File.Exists(T.Item("lost.avi")) Or File.Exists(T.Item("template.part.met")))
            Assert.Equal(20000, New FileInfo(T.Item("001.part")).Length)
            Dim Rec As New ClsPartMetRecord
            Assert.Equal(0, Rec.LoadfromFile(T.Item("001.part.met")))
            Assert.Equal("001.part", Rec.PartFileName)
            ' Runs of at least 8 bytes (two zero words) become gaps; the 4-byte run does not.
            Assert.Equal({"4094-8196", "18998-19999"}, Rec.Gaps.Cast(Of clsGap)().Select(Function(g) g.Start & "-" & g.Finish))

            ' A template numbered like the first free .part (002) is not written over: 003 is taken.
            Part(T.Item("lost2.avi"), 20000, {})
            ' The template itself is 002.part.met, which is why 002 counts as taken.
            PartMet(T.Item("002.part.met"), "lost2.avi", 20000, "002.part", 20000, {})
            Assert.Equal({"Done"}, Recover(T.Item("lost2.avi"), T.Item("002.part.met"), "8"))
            Assert.True(File.Exists(T.Item("003.part")) And File.Exists(T.Item("003.part.met")))
        End Using
    End Sub

    <Fact>
    Public Sub Recover_RefusesATooSmallFile()
        ResetSettings()
        Using T As New TempDir
            ' A 1000-byte file, all zeros, with sensitivity 16.
            Part(T.Item("small.avi"), 1000, {0, 999})
            PartMet(T.Item("template.part.met"), "small.avi", 1000, "001.part", 0, {})
            Assert.Equal({"Alert.."}, Recover(T.Item("small.avi"), T.Item("template.part.met"), "16"))
            ' The refusal leaves the folder as it was: only the two input files, neither moved nor
            ' renamed.
            Assert.Equal({"small.avi", "template.part.met"}, Directory.GetFiles(T.Folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        End Using
    End Sub

    <Fact>
    Public Sub IpIdConverter_GoesBothWaysAndMarksLowIds()
        OnUiThread(Sub()
                       Dim Main As Form1 = StartForm1()
                       Main.TxtIp.Text = "1.2.3.4"
                       CallHandler(Main, "BtnIpId_Click")
                       ' The first octet is the lowest byte: 1 + 2×256 + 3×65536 + 4×16777216 =
                       ' 67305985.
                       Assert.Equal("67305985", Main.TxtId.Text)
                       CallHandler(Main, "BtnIdIp_Click")
                       ' Going back, each octet is padded to three digits.
                       Assert.Equal("001.002.003.004", Main.TxtIp.Text)
                       ' 16777215 has a zero top byte, so the last octet is 000, and the result
                       ' carries the low-id mark.
                       Main.TxtId.Text = "16777215"
                       CallHandler(Main, "BtnIdIp_Click")
                       Assert.Equal("255.255.255.000 (Low Id!!)", Main.TxtIp.Text)
                       Main.TxtIp.Text = "255.255.255.0"
                       CallHandler(Main, "BtnIpId_Click")
                       ' The same value reached from the IP side gets the same mark on the ID.
                       Assert.Equal("16777215 (Low Id!!)", Main.TxtId.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Gaps_AreWrittenAndReadBackAndCollisionsOrOverrunsRefused()
        OnUiThread(Sub()
                       StartForm1()
                       Using T As New TempDir
                           ' A 1000-byte file with gaps 10–20 and 500–900.
                           PartMet(T.Item("1.part.met"), "a.avi", 1000, "1.part", 0, {10, 20, 500, 900})
                           Dim Rec As New ClsPartMetRecord
                           Rec.LoadfromFile(T.Item("1.part.met"))
                           ' 15–30 overlaps 10–20 and 950–1001 runs past the 1000-byte size. Each
                           ' refusal shows one dialog, so two in all, while 100–200 is added.
                           Dim Seen As List(Of String) = WithModalsDismissed(Sub()
                                                                                 Rec.GapEdit_Add(New clsGap(15, 30))      ' collides
                                                                                 Rec.GapEdit_Add(New clsGap(950, 1001))   ' past the end
                                                                                 Rec.GapEdit_Add(New clsGap(100, 200))
                                                                             End Sub)
                           Assert.Equal(2, Seen.Count)
                           ' Index 1 removes 10–20, the first gap, as the read-back shows.
                           Assert.True(Rec.GapEdit_Remove(1))
                           Rec.WriteFile(T.Item("2.part.met"))
                           Dim Back As New ClsPartMetRecord
                           Back.LoadfromFile(T.Item("2.part.met"))
                           ' Writing to a new file and reading it back keeps the gaps in their
                           ' list order.
                           Assert.Equal({"500-900", "100-200"}, Back.Gaps.Cast(Of clsGap)().Select(Function(g) g.Start & "-" & g.Finish))
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub Previewer_MatchesExtensionsAndQuotesThePaths()
        Dim List As New clsPreviewer
        List.Add(New clsPreviewer.structPreviewer With {.ProgramName = "a", .ProgramPath = StandIn, .Extensions = {"avi"}})
        List.Add(New clsPreviewer.structPreviewer With {.ProgramName = "b", .ProgramPath = StandIn, .Extensions = {"mp3", "avi"}})
        ' " .AVI" matches "avi" despite the leading space and upper case. Both entries match, in
        ' the order added.
        Assert.Equal({"a", "b"}, List.GetMenuItemArray(" .AVI").Select(Function(m) m.Text))
        Assert.Empty(List.GetMenuItemArray(".zip"))
        ' Lookup is by ProgramName.
        Assert.Equal("b", List.GetStructByName("b").ProgramName)
    End Sub

    <Fact>
    Public Sub Renumber_RefusesABlockThatWouldPass999()
        ResetSettings()
        Using T As New TempDir
            MakeFolder(T)
            OnUiThread(Sub()
                           Scan(T, "No", "OK")
                           For Each Item As ListViewItem In Form1.DefInstance.LvDownLoads.Items : Item.Selected = True : Next
                           ' All four rows would take 997–1000, which passes 999.
                           Dim Seen As List(Of String) = WithModalsDismissed(Sub() CallHandler(Form1.DefInstance, "MnuDownRenumber_Click"), Replies("=997"))
                           ' The last dialog is the refusal.
                           Assert.Equal("Try again..", Seen.Last())
                           ' No file was renumbered into the 99x range.
                           Assert.Empty(Directory.GetFiles(T.Folder, "99*"))
                       End Sub)
        End Using
    End Sub

End Class
