Imports System.IO
Imports System.Reflection
Imports System.Text

''' <summary>
''' The Known.met frame's jobs, run through Form1's handlers on known.met files and eMule folders
''' written here (preferences.ini, Category.ini, shareddir.dat and the files they share), then the
''' rules they rest on.
''' </summary>
Public Class KnownMetTests
    Implements IDisposable

    ''' <summary>
    ''' One temporary folder per test: xUnit makes a new instance of the class for each test and
    ''' calls Dispose after it.
    ''' </summary>
    Private ReadOnly Dir As New TempDir
    ''' <summary>
    ''' Set in Run and used by the helpers that call handlers and read rows.
    ''' </summary>
    Private F As Form1
    ''' <summary>
    ''' Answers queued by Click and by tests, taken in turn by Pump_Tick for each modal window that
    ''' opens without an answer yet.
    ''' </summary>
    Private ReadOnly Pending As New Queue(Of Func(Of Form, Boolean))
    ''' <summary>
    ''' Forms that already have the VisibleChanged handler, so it is attached once per form even
    ''' when the form is shown again.
    ''' </summary>
    Private ReadOnly Seen As New List(Of Form)
    ''' <summary>
    ''' Exceptions from handlers on the UI thread, caught through Application.ThreadException; Click
    ''' rethrows the first one.
    ''' </summary>
    Private ReadOnly Errors As New List(Of Exception)

    ''' <summary>
    ''' Builds an eMule config folder whose preferences.ini, Category.ini and shareddir.dat point to
    ''' incoming, cat1 and shared, with one file in each and a part file in temp.
    ''' </summary>
    Public Sub New()
        ResetSettings()
        For Each sd In {"emule", "incoming", "cat1", "shared", "temp", "out"}
            Directory.CreateDirectory(P(sd))
        Next
        File.WriteAllText(P("emule/preferences.ini"), "[eMule]" & vbCrLf & "IncomingDir=" & P("incoming") & vbCrLf & "TempDir=" & P("temp") & vbCrLf)
        File.WriteAllText(P("emule/Category.ini"), "[General]" & vbCrLf & "Count=1" & vbCrLf & "[Cat#1]" & vbCrLf & "Incoming=" & P("cat1") & vbCrLf)
        File.WriteAllText(P("emule/shareddir.dat"), P("shared") & vbCrLf)
        ' Each file's length matches the size in its record: 3000, 1200, and "hello world" plus a
        ' line feed, 12 bytes.
        File.WriteAllText(P("incoming/Movie One.avi"), New String("A"c, 3000))
        File.WriteAllText(P("cat1/song.mp3"), New String("B"c, 1200))
        File.WriteAllText(P("shared/notes.txt"), "hello world" & vbLf)
        File.WriteAllText(P("temp/001.part"), New String("C"c, 500))
        ' Rec4 and Rec5 share hash H("d") and both name absent files; Rec6 names 001.part in temp.
        WriteMet(P("emule/known.met"), Rec1(), Rec2(), Rec3(), Rec4(), Rec5(), Rec6())
        ' other.met holds a new record and one with Rec1's hash and name, the dupe that Append and
        ' the merge manager flag.
        WriteMet(P("emule/other.met"),
                 Rec(1200000000, H("f"), {S(1, "other.bin"), D(2, 42)}),
                 Rec(1200000001, H("a"), {S(1, "Movie One.avi"), D(2, 3000), D(&H51, 7)}))
        ' No checksums carry over from an earlier run; File.Delete does nothing when the file is
        ' absent.
        File.Delete(Path.Combine(ProgramDir, "hashset.bin"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dir.Dispose()
    End Sub

    ''' <summary>Runs Body on the UI thread with Form1 started and the settings pointing into Dir.</summary>
    Private Sub Run(ByVal Body As Action)
        ' Prefs set after StartForm1 point the config folder, last used dir and export folder into
        ' Dir, so dialogs and outputs land in out; the backup nag is off so saves open no extra
        ' dialog.
        OnUiThread(Sub()
                       F = StartForm1()
                       Prefs.PathEmulesConfigFolder = P("emule") & "/"
                       Prefs.PathLastUsedDir = P("out") & "/"
                       Prefs.PathLastExportFolder = P("out") & "/"
                       Prefs.BackupShowNag = False
                       ' Ticks run on the UI thread every 40 ms, also while a modal dialog runs
                       ' its own message loop, which is how queued answers reach dialogs opened by
                       ' a handler.
                       Dim Pump As New Timer With {.Interval = 40}
                       AddHandler Pump.Tick, AddressOf Pump_Tick
                       ' Hooked for the whole body so an exception in a handler is recorded rather
                       ' than shown by the default Windows Forms error dialog.
                       AddHandler Application.ThreadException, AddressOf Failed
                       Pump.Start()
                       Try
                           Body()
                       Finally
                           Pump.Dispose()
                           RemoveHandler Application.ThreadException, AddressOf Failed
                       End Try
                   End Sub)
    End Sub
    Private Sub Failed(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        Errors.Add(e.Exception)
    End Sub

#Region "Helpers"
    Private Function P(ByVal rel As String) As String
        Return Dir.Item(rel)
    End Function
    ''' <summary>
    ''' Property first, then field; GetField returns Nothing for an unknown name, and GetValue then
    ''' throws.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim fl = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim pi = o.GetType().GetProperty(name, fl)
        If pi IsNot Nothing Then Return pi.GetValue(o)
        Return o.GetType().GetField(name, fl Or BindingFlags.FlattenHierarchy).GetValue(o)
    End Function
    ''' <summary>
    ''' Answers are queued before the handler runs because the handler may open its dialog at once
    ''' and block until the pump answers it.
    ''' </summary>
    Private Sub Click(ByVal name As String, ParamArray answers() As Func(Of Form, Boolean))
        For Each a In answers : Pending.Enqueue(a) : Next
        CallHandler(F, name)
        ' Lets posted work run, so exceptions it raises are in Errors before the check.
        Application.DoEvents()
        If Errors.Count > 0 Then Throw New Exception("In a handler: " & Errors(0).ToString, Errors(0))
    End Sub
    Private ReadOnly Property Lv As ListView
        Get
            Return F.LvKnownFiles
        End Get
    End Property
    ''' <summary>
    ''' Defaults to the config folder's known.met, loaded through the Process handler with the path
    ''' in CmbMainPath.
    ''' </summary>
    Private Sub LoadKnown(Optional ByVal file As String = Nothing)
        F.CmbMainPath.Text = If(file, P("emule/known.met"))
        Click("BtnKnownProcessFile_Click")
    End Sub
    Private Function Row(ByVal fileName As String) As ListViewItem
        ' If two rows share a name, the earlier is returned.
        Return Lv.Items.Cast(Of ListViewItem).First(Function(i) i.Text = fileName)
    End Function
    Private Function Names() As String()
        Return Lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function
    Private Sub SelectOnly(ParamArray names() As String)
        For Each i As ListViewItem In Lv.Items
            i.Selected = names.Contains(i.Text)
        Next
    End Sub

    ''' <summary>Answers each modal window as it opens, with the next queued answer or the default one.</summary>
    Private Sub Pump_Tick(ByVal sender As Object, ByVal e As EventArgs)
        ' The last open form that is modal and visible is taken as the one on top.
        Dim top = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
        If top Is Nothing Then Return
        ' On first sight a form gets a VisibleChanged handler that drops its entry when it hides,
        ' so if shown again it gets a fresh answer.
        If Not Answers.ContainsKey(top) Then
            If Not Seen.Contains(top) Then
                Seen.Add(top)
                AddHandler top.VisibleChanged, Sub(o, a) If Not DirectCast(o, Form).Visible Then Answers.Remove(o)
            End If
            ' The next queued answer, or by default a press of OK, Yes, Save or Open.
            Answers(top) = If(Pending.Count > 0, Pending.Dequeue(), Press("OK", "Yes", "Save", "Open"))
        End If
        Dim answer = Answers(top)
        ' Nothing marks an answer that already succeeded; Running keeps an answer from being
        ' posted again while one is pending for that form.
        If answer Is Nothing OrElse Running.Contains(top) Then Return
        Running.Add(top)
        ' Posted with BeginInvoke rather than run inside the tick, so it executes from the
        ' dialog's message loop; an answer returning True is marked done, one returning False is
        ' tried again on a later tick.
        top.BeginInvoke(New MethodInvoker(Sub()
                                              ' ContainsKey guards against the form having hidden
                                              ' and dropped its entry while the answer ran.
                                              If answer(top) AndAlso Answers.ContainsKey(top) Then Answers(top) = Nothing
                                              Running.Remove(top)
                                          End Sub))
    End Sub
    Private ReadOnly Running As New List(Of Form)
    Private ReadOnly Answers As New Dictionary(Of Form, Func(Of Form, Boolean))

    ''' <summary>Clicks the first button whose caption is one of these.</summary>
    Private Shared Function Press(ParamArray captions() As String) As Func(Of Form, Boolean)
        Return Function(fm)
                   For Each c In captions
                       ' Ampersands are removed so mnemonic captions such as "&Save" match;
                       ' captions are tried in the order given.
                       Dim b = Controls(fm).OfType(Of Button).FirstOrDefault(Function(x) x.Text.Replace("&", "") = c)
                       If b IsNot Nothing Then b.PerformClick() : Return True
                   Next
                   ' With no matching caption the AcceptButton is pressed; False when there is
                   ' none, so the pump tries again later.
                   If fm.AcceptButton IsNot Nothing Then fm.AcceptButton.PerformClick() : Return True
                   Return False
               End Function
    End Function

    ''' <summary>Types a full path into a file dialog's name box and accepts it.</summary>
    Private Shared Function FileName(ByVal file As String) As Func(Of Form, Boolean)
        Return Function(fm)
                   ' The name box is the first drop-down style combo box in the dialog's control
                   ' tree.
                   Dim box = Controls(fm).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                   box.Text = file
                   Return Press("Save", "Open")(fm)
               End Function
    End Function
    Private Shared Function Controls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Controls(x)))
    End Function

    ''' <summary>
    ''' The checksum dialog's job as a user runs it: the menu opens the dialog, Start runs the
    ''' thread, and Done. closes the dialog once the thread has finished.
    ''' </summary>
    Private Sub HashAll()
        ' The answer runs on every tick until it returns True: any caption other than Cancel is
        ' pressed, nothing is done while it reads Cancel, and at "Done." the press closes the
        ' dialog and finished turns True.
        Dim finished = False
        Click("MnuKmetGenChkSum_Click", Function(fm)
                                            Dim b = DirectCast(fm, clsFrmChecksum).BtnStartStop
                                            finished = b.Text = "Done."
                                            If b.Text <> "Cancel" Then b.PerformClick()
                                            Return finished
                                        End Function)
        ' Fails if the dialog closed before reaching "Done.".
        Assert.True(finished)
    End Sub
    Private Shared Function Md5Hex(ByVal file As String) As String
        ' Uppercase hex without dashes, the form the list view columns use.
        Return BitConverter.ToString(Security.Cryptography.MD5.Create().ComputeHash(IO.File.ReadAllBytes(file))).Replace("-", "")
    End Function
    Private Shared Function Crc(ByVal file As String) As String
        ' Reflected CRC-32 with polynomial &HEDB88320, all-ones start and final inversion, printed
        ' as eight uppercase hex digits to compare with the program's output.
        Dim c As UInteger = &HFFFFFFFFUI
        For Each b In IO.File.ReadAllBytes(file)
            c = c Xor b
            For k = 1 To 8
                c = If((c And 1UI) <> 0, (c >> 1) Xor &HEDB88320UI, c >> 1)
            Next
        Next
        Return (Not c).ToString("X8")
    End Function
    Private Shared Function ToHex(ByVal raw As String) As String
        ' Each character's Asc code as two hex digits, turning a record's hash string into the
        ' same form as Md5Hex.
        Return String.Concat(raw.Select(Function(ch) Asc(ch).ToString("X2")))
    End Function

    ' known.met records: time, hash, extra hashes, tags
    Private Shared Function H(ByVal s As String) As Byte()
        ' Fixed 16-byte hashes from the MD5 of a short text, so H("a") shows as
        ' 0CC175B9C0F1B6A831C399E269772661 in the load test.
        Return Security.Cryptography.MD5.Create().ComputeHash(Encoding.ASCII.GetBytes(s))
    End Function
    Private Shared Function S(ByVal ident As Byte, ByVal v As String) As Byte()
        Dim b = Encoding.ASCII.GetBytes(v)
        ' Type byte 2, a name length of 1 as a little-endian short (1, 0), the one-byte ident as
        ' name, then a short length and the ASCII text.
        Return Cat({2, 1, 0, ident}, BitConverter.GetBytes(CShort(b.Length)), b)
    End Function
    Private Shared Function D(ByVal ident As Byte, ByVal v As Integer) As Byte()
        ' Type byte 3 with the same one-byte name, then the 4-byte value.
        Return Cat({3, 1, 0, ident}, BitConverter.GetBytes(v))
    End Function
    ''' <summary>
    ''' Text name: type byte, short name length and name, then a string value as in S, or any other
    ''' value written as a 4-byte integer.
    ''' </summary>
    Private Shared Function Named(ByVal name As String, ByVal v As Object) As Byte()
        Dim n = Encoding.ASCII.GetBytes(name)
        If TypeOf v Is String Then
            Dim b = Encoding.ASCII.GetBytes(v)
            Return Cat({2}, BitConverter.GetBytes(CShort(n.Length)), n, BitConverter.GetBytes(CShort(b.Length)), b)
        End If
        Return Cat({3}, BitConverter.GetBytes(CShort(n.Length)), n, BitConverter.GetBytes(CInt(v)))
    End Function
    Private Shared Function Ph(ByVal ident As Byte, ByVal index As Integer, ByVal v As Integer) As Byte()
        Dim n = Encoding.ASCII.GetBytes(CStr(index))
        ' The name is the ident byte followed by the decimal index, hence length n + 1: Ph(&H70,
        ' 1, 5) is named &H70 then "1".
        Return Cat({3}, BitConverter.GetBytes(CShort(n.Length + 1)), {ident}, n, BitConverter.GetBytes(v))
    End Function
    Private Shared Function Fl(ByVal ident As Byte, ByVal v As Single) As Byte()
        ' Type byte 4, one-byte name, 4-byte float.
        Return Cat({4, 1, 0, ident}, BitConverter.GetBytes(v))
    End Function
    Private Shared Function Rec(ByVal t As Integer, ByVal hash As Byte(), ByVal tags As Byte()(), Optional ByVal extra As Byte()() = Nothing) As Byte()
        extra = If(extra, {})
        ' Layout: 4-byte time, 16-byte hash, short count of extra hashes and the hashes, 4-byte
        ' tag count and tags; with no extra hashes the tag count sits at offset 22, which Rip
        ' overwrites.
        Return Cat(BitConverter.GetBytes(t), hash, BitConverter.GetBytes(CShort(extra.Length)), Cat(extra), BitConverter.GetBytes(tags.Length), Cat(tags))
    End Function
    Private Shared Function Cat(ParamArray parts As Byte()()) As Byte()
        Return parts.SelectMany(Function(x) x).ToArray()
    End Function
    Private Shared Sub WriteMet(ByVal file As String, ParamArray recs As Byte()())
        ' One header byte 14, a 4-byte record count, then the records.
        IO.File.WriteAllBytes(file, Cat({14}, BitConverter.GetBytes(recs.Length), Cat(recs)))
    End Sub
    Private Shared Function Rec1() As Byte()
        ' Movie One.avi, 3000 bytes, hash H("a"); its &H51 and &H52 values 20 and 5 feed the stats
        ' label and, with &H50's 10000, the HTML table.
        Return Rec(1100000000, H("a"), {S(1, "Movie One.avi"), D(2, 3000), S(3, "Video"), S(4, "avi"), D(&H50, 10000), D(&H51, 20), D(&H52, 5), D(&H54, 0), D(&H19, 2)})
    End Function
    Private Shared Function Rec2() As Byte()
        ' Named media tags; "length" 1:02:03 loads as 3723 seconds.
        Return Rec(1100000100, H("b"), {S(1, "song.mp3"), D(2, 1200), D(&H50, 500), D(&H51, 4), D(&H52, 2), D(&H54, 0),
                   Named("Artist", "Some Band"), Named("Title", "A Song"), Named("length", "1:02:03"), Named("bitrate", 192), S(&HD1, "Album X")})
    End Function
    Private Shared Function Rec3() As Byte()
        ' Two extra hashes and two part-history entries, index 0 with &H70 0, &H71 11, &H72 3 and
        ' index 1 with 5, 9, 7, which the edit dialog lists as "0-11 (3)" and "5-9 (7)".
        Return Rec(1100000200, H("c"), {S(1, "notes.txt"), D(2, 12), Ph(&H70, 0, 0), Ph(&H71, 0, 11), Ph(&H72, 0, 3), Ph(&H70, 1, 5), Ph(&H71, 1, 9), Ph(&H72, 1, 7)}, {H("x1"), H("x2")})
    End Function
    Private Shared Function Rec4() As Byte()
        ' File absent, an unknown named tag "weird" and a float tag &H99 of 1.5.
        Return Rec(1100000300, H("d"), {S(1, "missing.iso"), D(2, 700000), D(&H50, 123456), D(&H51, 9), D(&H52, 1), Named("weird", "tag value"), Fl(&H99, 1.5)})
    End Function
    Private Shared Function Rec5() As Byte()
        ' Rec4's hash under another name; both files are missing, so this row shows as a missing
        ' dupe.
        Return Rec(1100000400, H("d"), {S(1, "missing copy.iso"), D(2, 700000), D(&H50, 1000), D(&H51, 3), D(&H52, 1)})
    End Function
    Private Shared Function Rec6() As Byte()
        ' Names 001.part in a string tag, which the load test shows resolved into the temp folder.
        Return Rec(1100000500, H("e"), {S(1, "partial.zip"), D(2, 500), S(&H12, "001.part"), D(&H51, 1), D(&H52, 1)})
    End Function
#End Region

#Region "Jobs"
    ''' <summary>
    ''' Loads known.met against the eMule folder and checks paths, hashes, colours, stats, the
    ''' missing-files filter and the question asked for another file name.
    ''' </summary>
    <Fact>
    Public Sub Load_ListsEveryRecordWithSharedFoldersStatsAndDupes()
        Run(Sub()
            LoadKnown()
            Assert.Equal(6, Lv.Items.Count)
            Assert.Equal(15, Row("notes.txt").SubItems.Count)
            Assert.Equal(P("incoming/"), Row("Movie One.avi").SubItems(1).Text)
            Assert.Equal(P("cat1/"), Row("song.mp3").SubItems(1).Text)
            Assert.Equal(P("shared/"), Row("notes.txt").SubItems(1).Text)
            ' partial.zip's path is the part file in temp, joined with a backslash.
            Assert.Equal(P("temp") & "\001.part", Row("partial.zip").SubItems(1).Text)
            ' missing.iso has no file, so its path column is empty.
            Assert.Equal("", Row("missing.iso").SubItems(1).Text)
            Assert.Equal("0CC175B9C0F1B6A831C399E269772661", Row("Movie One.avi").SubItems(3).Text)
            Assert.Equal("Video (avi)", Row("Movie One.avi").SubItems(7).Text)
            Assert.Equal("2", Row("notes.txt").SubItems(9).Text)
            Assert.Equal("1", Row("missing.iso").SubItems(8).Text)
            Assert.Equal(Color.DarkRed, Row("missing copy.iso").ForeColor)
            Assert.Equal(Color.DarkViolet, Row("partial.zip").ForeColor)
            ' 37 matches the sum of the &H51 values, 20 + 4 + 9 + 3 + 1, and 10 that of the &H52
            ' values, 5 + 2 + 1 + 1 + 1.
            Assert.Contains("Accepted Requests: 37 / 10", F.LblStats.Text)

            ' Hiding missing files and repopulating leaves four rows, without missing.iso and
            ' missing copy.iso.
            F.ChkDontShowMissingFiles.Checked = True
            Click("BtnKnownRePopulate_Click")
            Assert.Equal(4, Lv.Items.Count)

            ' Another name asks first; No leaves the list as it is.
            File.Copy(P("emule/known.met"), P("out/mine.met"))
            ' Cleared so the Yes load shows all six rows again.
            F.ChkDontShowMissingFiles.Checked = False
            F.CmbMainPath.Text = P("out/mine.met")
            Click("BtnKnownProcessFile_Click", Press("No"))
            Assert.Equal(4, Lv.Items.Count)
            Click("BtnKnownProcessFile_Click", Press("Yes"))
            Assert.Equal(6, Lv.Items.Count)
            End Sub)
    End Sub
    <Fact>
    Public Sub Edit_ShowsTagsAndChangesRecordAndRow()
        Run(Sub()
            LoadKnown()
            Dim shown As Integer()
            Dim history As String()
            SelectOnly("notes.txt")
            ' The edit dialog for notes.txt is read through reflection and cancelled: two tags,
            ' two part-history lines and no unknown tags.
            Click("MenuKmetEditEntry_Click", Function(fm)
                                                  shown = {Member(fm, "LvTags").Items.Count, Member(fm, "LbPh").Items.Count, Member(fm, "LbUnknown").Items.Count}
                                                  history = CType(Member(fm, "LbPh"), ListBox).Items.Cast(Of String).ToArray()
                                                  Member(fm, "BtnCancel").PerformClick()
                                                  Return True
                                              End Function)
            Assert.Equal({2, 2, 0}, shown)
            Assert.Equal({"0-11 (3)", "5-9 (7)"}, history)
            ' Selecting it draws its part history, also at a size past 2 GB.
            KnownMetDatabase.Item(CInt(Row("notes.txt").Tag)).FileSize = 3000000000L
            SelectOnly("song.mp3")
            SelectOnly("notes.txt")
            SelectOnly("missing.iso")
            ' missing.iso is renamed found.iso with requests set to 33; both the record and column
            ' 12 of its row change.
            Click("MenuKmetEditEntry_Click", Function(fm)
                                                  Member(fm, "TxtFileName").Text = "found.iso"
                                                  Member(fm, "TxtReq").Text = "33"
                                                  Member(fm, "BtnOk").PerformClick()
                                                  Return True
                                              End Function)
            ' The row's Tag is its key into KnownMetDatabase, so the row is found under the new
            ' name.
            Dim id = CInt(Row("found.iso").Tag)
            Assert.Equal(33, KnownMetDatabase.Item(id).statRequested)
            Assert.Equal("33", Row("found.iso").SubItems(12).Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Remove_SelectedAllButSelectedAndClear()
        Run(Sub()
            LoadKnown()
            SelectOnly("notes.txt", "song.mp3")
            ' Remove selected drops two rows; remove not selected keeps only the two selected;
            ' Clear empties both list and database.
            Click("MnuKmetRemoveSelected_Click")
            Assert.Equal({"Movie One.avi", "missing.iso", "missing copy.iso", "partial.zip"}, Names())
            SelectOnly("missing.iso", "partial.zip")
            Click("MnuKmetRemoveNotSelected_Click")
            Assert.Equal({"missing.iso", "partial.zip"}, Names())
            Click("MenuKmetClear_Click")
            Assert.Equal(0, Lv.Items.Count)
            Assert.Equal(0, KnownMetDatabase.RealCount)
            End Sub)
    End Sub

    <Fact>
    Public Sub Append_AddsTheOtherFileAndFlagsItsDupe()
        Run(Sub()
            LoadKnown()
            ' The path is set on OpenFileDialog1 and also typed into the dialog by the queued
            ' answer.
            F.OpenFileDialog1.FileName = P("emule/other.met")
            Click("MnuKmetAppendKMet_Click", FileName(P("emule/other.met")))
            ' other.met's two records go after the six, in file order; the Movie One.avi copy is
            ' blue as a dupe of Rec1's hash.
            Assert.Equal(8, Lv.Items.Count)
            Assert.Equal(Color.Blue, Lv.Items(7).ForeColor)
            Assert.Equal("Movie One.avi", Lv.Items(7).Text)
            Assert.Equal("other.bin", Lv.Items(6).Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveAs_LoadsBackWithOptionsAndBackup()
        Run(Sub()
            LoadKnown()
            ' Saved with the default dialog answers to out/known.met, which loads back with the
            ' same order, part history, length 3723 and float tag.
            Click("MnuKmetSaveKMet_Click")
            LoadKnown(P("out/known.met"))
            Assert.Equal({"Movie One.avi", "song.mp3", "notes.txt", "missing.iso", "missing copy.iso", "partial.zip"}, Names())
            Assert.Equal("2", Row("notes.txt").SubItems(9).Text)
            Assert.Equal(3723, KnownMetDatabase.Item(CInt(Row("song.mp3").Tag)).Media_Length)
            Assert.Equal(CSng(1.5), KnownMetDatabase.Item(CInt(Row("missing.iso").Tag)).clsNewTagList(&H99))

            ' Popup runs before the option clicks, as when the menu is opened; after these clicks
            ' the saved file has no part history and no float tag.
            CallHandler(F, "MnuKmetSaveOptions_Popup")
            CallHandler(F, "MnuKmetExcludePartHistory_Click")
            CallHandler(F, "MnuKmetWriteFloatTags_Click")
            ' With a single backup the previous out/known.met is kept byte for byte as
            ' known.MetMedicBackup.met.
            Prefs.BackupMethod = BackupMethods.SingleBackup
            Dim before = File.ReadAllBytes(P("out/known.met"))
            Click("MnuKmetSaveKMet_Click")
            Assert.Equal(before, File.ReadAllBytes(P("out/known.MetMedicBackup.met")))
            LoadKnown(P("out/known.met"))
            Assert.Equal(6, Lv.Items.Count)
            Assert.Equal("0", Row("notes.txt").SubItems(9).Text)
            Assert.Null(KnownMetDatabase.Item(CInt(Row("missing.iso").Tag)).clsNewTagList(&H99))
            End Sub)
    End Sub

    <Fact>
    Public Sub AutoSplit_WritesFoundAndMissingFiles()
        Run(Sub()
            LoadKnown()
            ' Known_found.met gets the four records whose files exist, partial.zip through its
            ' part file, and Known_missing.met the two others.
            Click("MnuKmetAutoSplit_Click")
            LoadKnown(P("out/Known_found.met"))
            Assert.Equal({"Movie One.avi", "song.mp3", "notes.txt", "partial.zip"}, Names())
            LoadKnown(P("out/Known_missing.met"))
            Assert.Equal({"missing.iso", "missing copy.iso"}, Names())
            End Sub)
    End Sub

    <Fact>
    Public Sub ExportPartMet_WritesRecordAndOpensRepairFrame()
        Run(Sub()
            LoadKnown()
            SelectOnly("Movie One.avi")
            ' Writes the selected record as out/000.part.met with its name and size, fills the
            ' repair frame's fields with that file and its .part name, and switches to the repair
            ' frame.
            Click("MnuKmetExportPmet_Click")
            Dim part As New MetMedic.ClsPartMetRecord
            part.LoadfromFile(P("out/000.part.met"))
            Assert.Equal("Movie One.avi", part.FileName)
            Assert.Equal(3000, part.FileSize)
            Assert.Equal(P("out/000.part.met"), F.TxtPartMet.Text)
            Assert.Equal(P("out/000.part"), F.TxtPartName.Text)
            Assert.True(F.FrmRepair.Visible)
            Assert.False(F.FrameKnown.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub Checksums_HashFilesAndKeepThemInTheHashSet()
        Run(Sub()
            LoadKnown()
            ' The MD5 and CRC stored for Movie One.avi must equal the ones computed here from the
            ' file.
            HashAll()
            Dim movie = KnownMetDatabase.Item(CInt(Row("Movie One.avi").Tag))
            Assert.Equal(Md5Hex(P("incoming/Movie One.avi")), ToHex(movie.Md5))
            Assert.Equal(Crc(P("incoming/Movie One.avi")), ToHex(movie.Crc32))
            Assert.True(File.Exists(Path.Combine(ProgramDir, "hashset.bin")))
            ' Clearing the in-memory hash set leaves hashset.bin as the only source, so the reload
            ' must fill columns 4 and 5 from the file.
            ReDim MainModule.HashSet(0)
            LoadKnown()
            Assert.Equal(Crc(P("shared/notes.txt")), Row("notes.txt").SubItems(5).Text)
            Assert.Equal(Md5Hex(P("cat1/song.mp3")), Row("song.mp3").SubItems(4).Text)
            ' partial.zip's CRC column stays empty.
            Assert.Equal("", Row("partial.zip").SubItems(5).Text)
            ' A hash set written with only the CRC known loads back in step, and the MD5 is still made later.
            File.Delete(Path.Combine(ProgramDir, "hashset.bin"))
            ReDim MainModule.HashSet(0)
            ' Following the comment above, this click switches MD5 off before hashing, so only
            ' CRCs go into the new hashset.bin; the later click switches it on again.
            CallHandler(F, "MnuKmetChecksumMd5_Click")
            LoadKnown()
            HashAll()
            ReDim MainModule.HashSet(0)
            LoadKnown()
            Assert.Equal(Crc(P("shared/notes.txt")), Row("notes.txt").SubItems(5).Text)
            CallHandler(F, "MnuKmetChecksumMd5_Click")
            HashAll()
            Assert.Equal(Md5Hex(P("shared/notes.txt")), ToHex(KnownMetDatabase.Item(CInt(Row("notes.txt").Tag)).Md5))
            End Sub)
    End Sub

    <Fact>
    Public Sub OutputLists_CsvHtmlTableHtmlDosUnix()
        Run(Sub()
            LoadKnown()
            ' ";" delimiter and LF line ends, which the split below depends on.
            Prefs.FormatCsvDelimiter = ";"
            Prefs.FormatCsvNewLine = vbLf
            Click("MnuKmetOutTabDelimited_Click")
            Click("MnuKmetOutHtmlTable_Click")
            Click("MnuKmetOutHtml_Click")
            Click("MnuKmetOutTextDos_Click")
            Click("MnuKmetOutTextUnix_Click")
            ' In the ed2k link the name's space becomes a dot; the HTML link and its clipboard
            ' copy use %20.
            Dim link = "ed2k://|file|Movie.One.avi|3000|0CC175B9C0F1B6A831C399E269772661|/"
            Dim csv = File.ReadAllText(P("out/ed2klist.txt")).Split(vbLf)
            Assert.Equal("Path;File Name;File Size (bytes);Crc32;Md5;Ed2k Hash;Ed2k Link", csv(0))
            ' Crc32 and Md5 are empty here, with no checksums made in this run.
            Assert.Equal(P("incoming") & "/;Movie One.avi;3000;;;0CC175B9C0F1B6A831C399E269772661;" & link, csv(1))
            Dim table = File.ReadAllText(P("out/ed2klistHtmlTable.html"))
            ' The HTML table row holds Rec1's 20, 5 and 10000, the last with a thousands
            ' separator.
            Assert.Contains("<td>20</td>" & Environment.NewLine & "    <td>5</td>" & Environment.NewLine & "    <td>10,000</td>", table)
            Assert.Contains("<a href=""ed2k://|file|Movie%20One.avi|3000|0CC175B9C0F1B6A831C399E269772661|/"">Movie One.avi</a><br>", File.ReadAllText(P("out/ed2klist.html")))
            ' The DOS list ends lines with CRLF, the Unix list with LF; the second Unix line is
            ' song.mp3's link.
            Assert.StartsWith(link & vbCrLf, File.ReadAllText(P("out/ed2klistDos.txt")))
            Assert.StartsWith(link & vbLf & "ed2k://|file|song.mp3|", File.ReadAllText(P("out/ed2klistNix.txt")))
            End Sub)
    End Sub

    <Fact>
    Public Sub Sfv_ThreeNameModes()
        Run(Sub()
            LoadKnown()
            ' Automatic mode over all files, so the checksum dialog runs and closes by itself.
            Prefs.OutputSfvAutomatic = True
            Prefs.OutputSfvSelectedOnly = False
            Dim sum = Crc(P("incoming/Movie One.avi"))
            Dim lines As New List(Of String)
            ' Each mode is chosen, the SFV written, and the Movie One.avi line picked by its CRC.
            For Each mode In {"8_3", "LongFN", "Path"}
                CallHandler(F, "MnuKmetOutSfvOptions" & mode & "_Click")
                ' The checksum dialog runs by itself (automatic mode) and closes; the save dialog is saved.
                Click("MnuKmetOutSfv_Click", Function(fm) False)
                lines.Add(File.ReadAllLines(P("out/MySharedFiles.sfv")).First(Function(l) l.EndsWith(sum)))
            Next
            ' 8_3 gives an uppercase short name without the space, LongFN the plain name, Path the
            ' full path; each then a space and the CRC.
            Assert.Equal({"MOVIEONE.AVI " & sum, "Movie One.avi " & sum, P("incoming/Movie One.avi ") & sum}, lines.ToArray())
            End Sub)
    End Sub

    <Fact>
    Public Sub SendToEmuleAndClipboardCopies()
        Run(Sub()
            LoadKnown()
            ' The test looks for the started link in the file named by XDG_OPEN_LOG.
            Dim log = P("xdg.log")
            Environment.SetEnvironmentVariable("XDG_OPEN_LOG", log)
            SelectOnly("Movie One.avi")
            Click("MnuKmetShellSelected_Click")
            Dim link = "ed2k://|file|Movie.One.avi|3000|0CC175B9C0F1B6A831C399E269772661|/"
            ' Waits up to 40 × 50 ms, two seconds, for that file to appear.
            For i = 1 To 40
                If File.Exists(log) Then Exit For
                Threading.Thread.Sleep(50)
            Next
            ' Mono 6.8 here finds stubs/xdg-open but does not start it; the handler then logs the link.
            Assert.Contains(link, If(File.Exists(log), File.ReadAllText(log), String.Join(vbLf, F.LvLog.Items.Cast(Of ListViewItem).Select(Function(x) x.SubItems(2).Text))))
            Click("MnuKmetClipboardCopyFilename_Click")
            Assert.Equal("Movie One.avi", Clipboard.GetText())
            Click("MnuKmetClipboardCopyLink_Click")
            Assert.Equal(link, Clipboard.GetText())
            ' The HTML link copy encodes the space as %20.
            Click("MnuKmetClipboardCopyHtmlLink_Click")
            Assert.Equal(link.Replace("Movie.One", "Movie%20One"), Clipboard.GetText())
            End Sub)
    End Sub

    <Fact>
    Public Sub ViewExtraTags_ShowsMediaAndUnknownTags()
        Run(Sub()
            LoadKnown()
            SelectOnly("missing.iso")
            Dim text As String = Nothing
            Click("MnuKmetViewTags_Click", Function(fm)
                                               ' Every non-public String field of the dialog is
                                               ' read and joined with "|", so the asserts find the
                                               ' text whichever field holds it.
                                               text = String.Join("|", fm.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) x.GetValue(fm)))
                                               Return Press("OK")(fm)
                                           End Function)
            Assert.Contains("Number of tags: 1", text)
            Assert.Contains("weird", text)
            End Sub)
    End Sub

    <Fact>
    Public Sub MergeManager_MarksMovesJumpsAndSavesBoth()
        Run(Sub()
            ' The dialogs open on the paths' files, which Mono's file dialog replaces by the desktop.
            Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", P("out"))
            Dim left, right As ListView
            Dim focusAfterLeftKey, focusAfterPageDown As String
            Click("MnuKmetMergeManager_Click", Function(fm)
                ' The manager's two lists are read, the two paths filled and processed: six
                ' records on the left, two on the right, Movie One.avi blue on both.
                left = Member(fm, "LvLeft") : right = Member(fm, "LvRight")
                Member(fm, "CmbPathLeft").Text = P("emule/known.met")
                Member(fm, "CmbPathRight").Text = P("emule/other.met")
                CallHandler(fm, "BtnProcess_Click")
                Assert.Equal(6, left.Items.Count)
                Assert.Equal(2, right.Items.Count)
                Assert.Equal({Color.Blue}, left.Items.Cast(Of ListViewItem).Concat(right.Items.Cast(Of ListViewItem)).Where(Function(i) i.Text = "Movie One.avi").Select(Function(i) i.ForeColor).Distinct().ToArray())
                right.Items(1).Focused = True
                ' Left arrow on Movie One.avi in the right list moves focus to the same file in
                ' the left list.
                fm.GetType().GetMethod("KeyPressedRight").Invoke(fm, {right, New KeyEventArgs(Keys.Left)})
                focusAfterLeftKey = left.FocusedItem.Text
                left.Items(4).Focused = True
                ' PageUp from the fifth row of the left list lands on the first, Movie One.avi.
                fm.GetType().GetMethod("KeyPressedLeft").Invoke(fm, {left, New KeyEventArgs(Keys.PageUp)})
                focusAfterPageDown = left.FocusedItem.Text
                For Each i As ListViewItem In right.Items : i.Selected = i.Text = "other.bin" : Next
                ' Merging moves: other.bin joins the left and leaves the right, notes.txt joins
                ' the right and leaves the left, as the reloaded files show.
                CallHandler(fm, "BtnMergeLeft_Click")
                For Each i As ListViewItem In left.Items : i.Selected = i.Text = "notes.txt" : Next
                CallHandler(fm, "BtnMergeRight_Click")
                ' Two save dialogs open in turn, so their names are queued left then right before
                ' Save.
                Pending.Enqueue(FileName(P("out/left.met")))
                Pending.Enqueue(FileName(P("out/right.met")))
                CallHandler(fm, "BtnSave_Click")
                fm.Close()
                Return True
            End Function)
            Assert.Equal("Movie One.avi", focusAfterLeftKey)
            Assert.Equal("Movie One.avi", focusAfterPageDown)
            LoadKnown(P("out/left.met"))
            Assert.Equal({"Movie One.avi", "song.mp3", "missing.iso", "missing copy.iso", "partial.zip", "other.bin"}, Names())
            LoadKnown(P("out/right.met"))
            Assert.Equal({"Movie One.avi", "notes.txt"}, Names())
            End Sub)
    End Sub
#End Region

#Region "Rules"
    ''' <summary>Loads a known.met of one record of Tags; the record, or Nothing when the reader failed.</summary>
    Private Function Rip(ByVal Tags As Byte()(), Optional ByVal TagCount As Integer = -1) As clsKnownMetRecord
        ' Writes one record with Tags to rec.met and loads it with a fresh ClsKnownMet.
        Dim Bytes = Rec(1, H("r"), Tags)
        ' Offset 22 is the tag count when there are no extra hashes: 4 bytes of time, 16 of hash,
        ' 2 of extra-hash count.
        If TagCount >= 0 Then Array.Copy(BitConverter.GetBytes(TagCount), 0, Bytes, 22, 4)
        WriteMet(P("rec.met"), Bytes)
        Dim Db As New ClsKnownMet
        Db.LoadFile(P("rec.met"))
        ' Nothing unless exactly one record loaded, which the failure cases rely on.
        Return If(Db.RealCount = 1, Db.Item(Db.GetDatabaseTag(0)), Nothing)
    End Function

    <Fact>
    Public Sub RecordReader_TagCases()
        Run(Sub()
                ' Tag names match whatever their case: ARTIST, title and album fill artist, title
                ' and album.
                Dim R = Rip({S(1, "a.mp3"), D(2, 5), Named("ARTIST", "Band"), Named("title", "T"), Named("album", "Al"), Named("bitrate", 128),
                             Named("length", "4:05"), Ph(&H70, 0, 1), Ph(&H71, 0, 2), Ph(&H72, 0, 9), Ph(&H72, 1, 4), Named("odd", 7), Fl(&H30, 2.5)})
                Assert.NotNull(R)
                Assert.Equal({"Band", "T", "Al"}, {R.Media_Artist, R.Media_Title, R.Media_Album})
                ' "4:05" gives 4 × 60 + 5 = 245 seconds.
                Assert.Equal({128, 245}, {R.Media_Bitrate, R.Media_Length})
                ' A count tag completes an entry with the latest start and finish seen.
                Assert.Equal(2, R.PartHistory.Count)
                Assert.Equal({1, 2, 4}, {R.PartHistory(2).Start, R.PartHistory(2).Finish, R.PartHistory(2).Count})
                ' The peak is the highest count tag seen, 9.
                Assert.Equal(9, R.PartHistoryPeakCount)
                ' The unknown named tag "odd" is kept in UnknownTags.
                Assert.Equal("odd", R.UnknownTags(1).String1)
                Assert.Equal(CSng(2.5), R.clsNewTagList(&H30))
                ' "1:00:03" gives 3600 + 3 = 3603.
                Assert.Equal(3603, Rip({Named("length", "1:00:03")}).Media_Length)
                ' Failures: a length that is no number, a tag count out of range, an unknown tag type.
                Assert.Null(Rip({Named("length", "x")}))
                ' A tag count of 100001 makes the load fail.
                Assert.Null(Rip({S(1, "a")}, 100001))
                Assert.Null(Rip({New Byte() {9, 1, 0, 1}}))
            End Sub)
    End Sub

    ''' <summary>
    ''' A record built in memory: name tag 1, requests tag &amp;H51, and a path only when the file
    ''' exists.
    ''' </summary>
    Private Shared Function Item(ByVal Name As String, ByVal Hash As String, ByVal Exists As Boolean, ByVal Time As Integer, ByVal Requested As Integer) As clsKnownMetRecord
        Dim R As New clsKnownMetRecord
        R.clsNewTagList.Add(New clsTag(1, Name))
        R.clsNewTagList.Add(New clsTag(&H51, Requested))
        R.Hash = Hash : R.FileExists = Exists : R.time = Time : R.Path = If(Exists, "/p/" & Name, "")
        Return R
    End Function

    <Fact>
    Public Sub DuplicateDetection_FlagsAndMerges()
        Run(Sub()
            Dim Db As New ClsKnownMet
            ' Items are numbered from 1 in add order; of two missing records with one hash, the
            ' first has dupes and the second is a missing dupe.
            Db.AddItem(Item("a", "h1", False, 1, 1)) : Db.AddItem(Item("b", "h1", False, 2, 1))
            Assert.True(Db.Item(1).MissingHasDupes AndAlso Db.Item(2).MissingIsDupe)
            ' Two existing files with one hash but different names: ExistingDupe, not IsDupe.
            Db.AddItem(Item("c", "h2", True, 1, 1)) : Db.AddItem(Item("d", "h2", True, 2, 1))
            Assert.True(Db.Item(3).HasDupes AndAlso Db.Item(4).ExistingDupe AndAlso Not Db.Item(4).IsDupe)
            ' Same name and hash twice: IsDupe.
            Db.AddItem(Item("e", "h3", True, 1, 1)) : Db.AddItem(Item("e", "h3", True, 1, 1))
            Assert.True(Db.Item(5).HasDupes AndAlso Db.Item(6).IsDupe)
            ' Without MergeDupes every record is kept.
            Assert.Equal(6, Db.RealCount)
            ' Merging folds the added record into the stored one: path of the existing file, newest time, summed stats.
            Dim M As New ClsKnownMet With {.MergeDupes = True}
            M.AddItem(Item("f", "h4", False, 5, 2)) : M.AddItem(Item("g", "h4", True, 9, 3))
            Assert.Equal(1, M.RealCount)
            ' Newest time max(5, 9) = 9, requests 2 + 3 = 5, and the path /p/g of the record whose
            ' file exists.
            Assert.Equal({"/p/g", "9", "5"}, {M.Item(1).Path, CStr(M.Item(1).time), CStr(M.Item(1).statRequested)})
            Assert.True(M.Item(1).FileExists AndAlso M.Item(1).HasDupes)
            End Sub)
    End Sub

    <Fact>
    Public Sub BackupMethods_NoneSingleUniqueAndCancel()
        Run(Sub()
                Dim Target = P("out/k.met")
                ' Methods 0, 1 and 2 in turn; each BackupFile returns True and leaves no file at
                ' Target.
                For Method = 0 To 2
                    File.WriteAllText(Target, "old" & Method)
                    Prefs.BackupMethod = Method
                    Assert.True(MetFile.BackupFile(Target))
                    Assert.False(File.Exists(Target))
                Next
                ' Method 1 leaves k.MetMedicBackup.met and method 2 a uniquely named backup;
                ' method 0 leaves nothing, so the folder holds just those two.
                Assert.Equal("old1", File.ReadAllText(P("out/k.MetMedicBackup.met")))
                Dim Unique = Directory.GetFiles(P("out"), "k.MetMedicBackup.*.met").Single()
                Assert.Equal("old2", File.ReadAllText(Unique))
                Assert.Equal(2, Directory.GetFiles(P("out")).Length)
                ' With the nag on, Cancel keeps the file and stops the save.
                File.WriteAllText(Target, "keep")
                Prefs.BackupShowNag = True
                ' The nag dialog gets Cancel from the queue.
                Pending.Enqueue(Press("Cancel"))
                Assert.False(MetFile.BackupFile(Target))
                Assert.Equal("keep", File.ReadAllText(Target))
                ' A file that does not exist gives True.
                Assert.True(File.Exists(P("out/k.met")) AndAlso MetFile.BackupFile(P("out/none.met")))
            End Sub)
    End Sub
#End Region

End Class
