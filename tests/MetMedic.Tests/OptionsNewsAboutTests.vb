Imports System.Diagnostics
Imports System.IO

''' <summary>
''' Options, News and About with its version check, through the forms' own handlers; then the
''' feed parsing and the settings that survive a save and a load.
''' </summary>
Public Class OptionsNewsAboutTests

    ''' <summary>stubs/servefile.py serving File on 127.0.0.1; Port is the one it took.</summary>
    Private NotInheritable Class PageServer
        Implements IDisposable
        ''' <summary>
        ''' Filled from the first line the helper script writes to standard output, so it is known
        ''' as soon as the constructor returns.
        ''' </summary>
        Public ReadOnly Port As Integer
        Private ReadOnly Server As Process

        Public Sub New(ByVal File As String)
            ' The script is found by climbing five directories up from ProgramDir, so the path
            ' depends on how deep the test output folder sits under the repository.
            Dim Script As String = Path.GetFullPath(Path.Combine(ProgramDir, "../../../../../stubs/servefile.py"))
            ' The script gets "0" and the file path as its arguments, each quoted so that paths
            ' with spaces stay whole. UseShellExecute must be False so that standard output can be
            ' redirected and read.
            Server = Process.Start(New ProcessStartInfo("python3", """" & Script & """ 0 """ & File & """") With {
                .UseShellExecute = False, .RedirectStandardOutput = True})
            ' ReadLine blocks until the script prints its first line, and that line is taken as
            ' the port. CInt throws if the line is not a number.
            Port = CInt(Server.StandardOutput.ReadLine())
        End Sub

        ''' <summary>
        ''' The Using blocks nest this server inside the TempDir, so the server is disposed first.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Server.Kill()
            ' Waiting after Kill makes sure the child process is gone before the temporary folder
            ' around it is removed.
            Server.WaitForExit()
        End Sub
    End Class

    ''' <summary>
    ''' Builds the click arguments the main form's toolbar handler expects. The button is matched by
    ''' comparing the given string with each button's Tag, and First throws if no button has that
    ''' tag.
    ''' </summary>
    Private Shared Function Button(ByVal Main As Form1, ByVal Tag As String) As ToolBarButtonClickEventArgs
        Return New ToolBarButtonClickEventArgs(Main.MainToolBar.Buttons.Cast(Of ToolBarButton)().First(Function(b) Tag.Equals(b.Tag)))
    End Function

    Private Shared Function LogText() As String
        ' The program's log sits beside it in ProgramDir and is read whole, so checks match text
        ' from anywhere in the file.
        Return File.ReadAllText(Path.Combine(ProgramDir, "log.txt"))
    End Function

    ''' <summary>Pumps the UI thread's messages until Done or 20 seconds.</summary>
    Private Shared Sub PumpUntil(ByVal Done As Func(Of Boolean))
        ' The deadline is fixed once, so the loop runs at most about 20 seconds. It returns
        ' quietly on timeout, and the caller's assertions then report the failure.
        Dim Until As Date = Date.Now.AddSeconds(20)
        While Not Done() AndAlso Date.Now < Until
            ' DoEvents lets results that background work posts to the UI thread be handled while
            ' the test waits on that same thread.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    <Fact>
    Public Sub Options_PagesShowTheSettings_PreviewerAdded_FolderFillsPaths_KeptAtNextStart()
        ' Starts from fresh settings so that the checks below can rely on the default values.
        ResetSettings()
        Using Temp As New TempDir
            For Each Met As String In {"known.met", "clients.met", "server.met", "emfriends.met", "ipfilter.dat"}
                ' Each file only has to exist, so a single byte is enough. Choosing the folder
                ' should then fill the .met and ipfilter paths from it.
                File.WriteAllBytes(Temp.Item(Met), New Byte() {14})
            Next
            Directory.CreateDirectory(Temp.Item("Temp"))
            ' TempDir points at the Temp subfolder, which is why IniPartMet is later expected to
            ' start with that folder.
            File.WriteAllText(Temp.Item("preferences.ini"), "[eMule]" & vbCrLf & "TempDir=" & Temp.Item("Temp") & vbCrLf)
            OnUiThread(Sub()
                           Previewer = New clsPreviewer
                           Dim Main As Form1 = StartForm1()
                           ' Both formats are set to 1 before the dialog opens, so its radio
                           ' buttons show 1 and the later change to 2 can be seen.
                           Prefs.FormatFileSize = 1
                           Prefs.FormatTime = 1
                           Dim Pages As New List(Of String)
                           ' The callback runs against the modal Options dialog. Seen must end up
                           ' with exactly one entry, so no other modal may appear.
                           Dim Seen As List(Of String) = WithModalsDismissed(
                               Sub() CallHandler(Main, "MainToolBar_ButtonClick", Button(Main, "options")),
                               Function(Dialog)
                                   Dim Opt As FrmOptions = DirectCast(Dialog, FrmOptions)
                                   ' Entries match the LvOptions items by index. The Nothing at
                                   ' index 3 skips that item, which is why only seven page names
                                   ' are expected.
                                   Dim Panels As Control() = {Opt.PnlKnownMet, Opt.PnlDownloads, Opt.PnlIpFilter, Nothing, Opt.PnlGeneral, Opt.PnlFormatting, Opt.PnlLog, Opt.PnlBackup}
                                   For i As Integer = 0 To 7
                                       If Panels(i) Is Nothing Then Continue For
                                       Opt.LvOptions.Items(i).Selected = True
                                       Application.DoEvents()
                                       Dim Shown As Control = Panels(i)
                                       ' A page counts only when its panel is the single visible
                                       ' one among all non-Nothing panels. For example, selecting
                                       ' item 1 must show PnlDownloads and hide the other six.
                                       If Panels.All(Function(p) p Is Nothing OrElse p.Visible = (p Is Shown)) Then Pages.Add(Opt.LvOptions.Items(i).Text)
                                   Next
                                   ' These checks read the defaults left by ResetSettings, plus
                                   ' the two format values of 1 set above.
                                   Assert.True(Opt.ChkPartHistory.Checked)
                                   Assert.True(Opt.ChkOrphaned.Checked)
                                   Assert.Equal("127", Opt.TxtIpBlock.Text)
                                   Assert.True(Opt.ChkColouredKnownMet.Checked)
                                   Assert.True(Opt.OptFileSize1.Checked)
                                   Assert.True(Opt.RdoTimeCustom.Checked)
                                   Assert.Equal("50", Opt.TxtOptionsLogSize.Text)
                                   Assert.True(Opt.RdoBackupOption1.Checked)
                                   ' The dialog's watcher does not tick while this runs, so a timer of its own fills frmAddPreviewer.
                                   Dim Preset As String = Nothing
                                   ' The timer ticks on the UI thread, so it still fires while the
                                   ' modal frmAddPreviewer runs its own message loop. It polls
                                   ' every 100 ms until that form is visible.
                                   Dim FillIn As New System.Windows.Forms.Timer With {.Interval = 100}
                                   AddHandler FillIn.Tick, Sub()
                                                               Dim Add As frmAddPreviewer = Application.OpenForms.OfType(Of frmAddPreviewer)().FirstOrDefault()
                                                               If Add Is Nothing OrElse Not Add.Visible Then Exit Sub
                                                               ' The timer stops first so that a later tick cannot
                                                               ' fill in the dialog a second time.
                                                               FillIn.Stop()
                                                               Add.CmbPreset.SelectedIndex = 0
                                                               ' The preset's path is captured before it is
                                                               ' overwritten, so Preset records what choosing
                                                               ' preset 0 filled in.
                                                               Preset = Add.TxtProgramPath.Text
                                                               ' known.met stands in as the program path only
                                                               ' because it is a file that exists.
                                                               Add.TxtProgramPath.Text = Temp.Item("known.met")
                                                               Add.BtnOk.PerformClick()
                                                           End Sub
                                   FillIn.Start()
                                   ' The call returns only after the add dialog has closed, so the
                                   ' timer can be disposed right away.
                                   CallHandler(Opt, "cMenuPreviewerAdd_Click")
                                   FillIn.Dispose()
                                   Assert.Equal("vlc.exe", Preset)
                                   Assert.Equal("VideoLan Client", Opt.LvPreviewers.Items(0).Text)
                                   ' These three changes are what the second start must find
                                   ' again.
                                   Opt.OptFileSize2.Checked = True
                                   Opt.ChkOrphaned.Checked = False
                                   ' The trailing separator is part of the path that must survive
                                   ' to PathEmulesConfigFolder.
                                   Opt.TxtEmuleFolder.Text = Temp.Folder & Path.DirectorySeparatorChar
                                   Opt.BtnOk.PerformClick()
                                   Return True
                               End Function)
                           ' Each assertion here runs after OK has applied the choices to Prefs
                           ' and the main form.
                           Assert.Single(Seen)
                           Assert.Equal({"Known.Met", "Downloads", "IpFilter", "General", "Formatting", "Log", "Backup System"}, Pages)
                           Assert.Equal(2, Prefs.FormatFileSize)
                           Assert.Equal(1, Prefs.FormatTime)
                           Assert.Equal(Temp.Item("known.met"), Main.CmbMainPath.Text)
                           Assert.Equal(Temp.Item("server.met"), Prefs.IniServerMet(0))
                           Assert.StartsWith(Temp.Item("Temp"), Prefs.IniPartMet(0))
                           Main.Close()
                       End Sub)
            OnUiThread(Sub()
                           ' A new previewer list and a new main form reload from disk, so every
                           ' value checked here has to have been saved.
                           Previewer = New clsPreviewer
                           StartForm1()
                           Assert.Equal(Temp.Folder & Path.DirectorySeparatorChar, Prefs.PathEmulesConfigFolder)
                           Assert.Equal(2, Prefs.FormatFileSize)
                           Assert.False(Prefs.DownloadsCheckForOrphaned)
                           Assert.Equal(Temp.Item("clients.met"), Prefs.IniClientMet(0))
                           Assert.Equal(1, Previewer.ItemCount)
                           Assert.Equal(Temp.Item("known.met"), Previewer(0).ProgramPath)
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub News_TypedFeedIsFetchedShownAndCachedUnderNews()
        ResetSettings()
        Using Temp As New TempDir
            File.WriteAllText(Temp.Item("feed.rss"), "<rss><channel><title>Local</title><link>http://127.0.0.1/n</link><description>d</description>" &
                              "<item><title>One</title><link>http://127.0.0.1/n/1</link></item></channel></rss>")
            Using Server As New PageServer(Temp.Item("feed.rss"))
                Dim Url As String = "http://127.0.0.1:" & Server.Port & "/feed.rss"
                Dim Cache As String = Path.Combine(ProgramDir, "News", Url.Replace(":", "_").Replace("/", "_"))
                File.Delete(Cache)
                OnUiThread(Sub()
                               Dim Main As Form1 = StartForm1()
                               CallHandler(Main, "MainToolBar_ButtonClick", Button(Main, "news"))
                               Dim News As frmReleases = Application.OpenForms.OfType(Of frmReleases)().Single()
                               ' The window already lists a built-in feed whose text starts with a
                               ' quote and Slashdot.
                               Assert.Contains(News.TreeView1.Nodes.Cast(Of TreeNode)(), Function(n) n.Text.StartsWith("""Slashdot"))
                               News.TxtPath.Text = Url
                               CallHandler(News, "Button1_Click")
                               ' The download happens off the UI thread. Button1 being enabled
                               ' again is taken as the sign that it has finished.
                               PumpUntil(Function() News.Button1.Enabled)
                               Assert.Equal("Local", News.LblTitle.Text)
                               Assert.Equal("http://127.0.0.1/n/1", News.ListView1.Items(0).SubItems(1).Text)
                               Assert.True(File.Exists(Cache))
                           End Sub)
                ' The log is checked after the UI work has ended, when the download line must
                ' already be written.
                Assert.Contains("clsThread: Downloading " & Url, LogText())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub About_ShowsVersionAndReadme_LogsMissingGpl_PlaysTheMule_LetsTheBugOut()
        ResetSettings()
        ' A readme is placed but no gpl.txt, so the About box can show one file and must log that
        ' the other is missing.
        Dim ReadMe As String = Path.Combine(ProgramDir, "readme.txt")
        File.WriteAllText(ReadMe, "Local readme")
        Try
            OnUiThread(Sub()
                           Dim Main As Form1 = StartForm1()
                           ' Searches seeds 1 to 100 for one whose first Rnd() is below 0.2.
                           ' Rnd(-1) before each Randomize resets the generator, so a given seed
                           ' always gives the same sequence.
                           Dim Seed As Integer = Enumerable.Range(1, 100).First(Function(s)
                                                                                    Rnd(-1) : Randomize(s)
                                                                                    Return Rnd() < 0.2
                                                                                End Function)
                           ' Reseeding with the found seed makes the About box's next Rnd() draw
                           ' that same value. The FormBug visibility check depends on it.
                           Rnd(-1) : Randomize(Seed)
                           WithModalsDismissed(Sub() CallHandler(Main, "BtnHelp_Click"),
                               Function(Dialog)
                                   Dim About As clsfrmAbout = DirectCast(Dialog, clsfrmAbout)
                                   Assert.Equal("About.. MetMedic v" & Application.ProductVersion, About.Text)
                                   Assert.Equal("Local readme", About.TxtReadMe.Text)
                                   Assert.True(About.FormBug IsNot Nothing AndAlso About.FormBug.Visible)
                                   ' Opening the licence link is what writes the missing gpl.txt
                                   ' line checked at the end.
                                   CallHandler(About, "LinkLabel1_LinkClicked", New LinkLabelLinkClickedEventArgs(About.LinkLabel1.Links(0)))
                                   ' Panel2_Click is handed a cursor inside the form at (150,
                                   ' 150). "Hee Haw!!" in the log is the expected result.
                                   Cursor.Position = About.PointToScreen(New Point(150, 150))
                                   CallHandler(About, "Panel2_Click")
                                   Return False
                               End Function)
                       End Sub)
        Finally
            ' The readme is removed even if an assertion inside fails, so other tests do not see
            ' it.
            File.Delete(ReadMe)
        End Try
        Assert.Contains("FrmAbout: Could not find the gpl.txt file.", LogText())
        Assert.Contains("Hee Haw!!", LogText())
    End Sub

    <Fact>
    Public Sub VersionCheck_OlderSameNewerPageAndNoAnswer_EachGiveTheirMessage()
        ResetSettings()
        Using Temp As New TempDir
            Dim Page As String = Temp.Item("versioncheck.php")
            File.WriteAllText(Page, "")
            Using Server As New PageServer(Page)
                Dim Dead As Integer
                ' Port 0 lets the system choose a free port. Stopping the listener right away
                ' leaves that port with nothing answering, which is used for the no-answer case.
                Dim Probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
                Probe.Start() : Dead = CType(Probe.LocalEndpoint, Net.IPEndPoint).Port : Probe.Stop()
                ' Keys are the version the page will state and values are the expected log text.
                ' ProductVersion with ".0" added must still count as the latest. The empty key
                ' selects the dead port.
                Dim Cases As New Dictionary(Of String, String) From {
                    {"0.1", "Youre probably a beta tester"}, {Application.ProductVersion, "You have the latest version."}, {Application.ProductVersion & ".0", "You have the latest version."},
                    {"9.9", "This program is out of date"}, {"", "There was an internet error"}}
                For Each Entry As KeyValuePair(Of String, String) In Cases
                    ' The page is rewritten for each case before the program starts and asks for
                    ' it.
                    File.WriteAllText(Page, "<html>MetMedic v" & Entry.Key & "<br></html>")
                    ' Each run gets its own ini, pointing the check address at either the live
                    ' server or the dead port.
                    File.WriteAllText(Path.Combine(ProgramDir, "MetMedic.ini"), "[Options]" & vbLf & "VerboseLogOutput=0" & vbLf & "VersionCheckAddress=http://127.0.0.1:" &
                                      If(Entry.Key.Length = 0, Dead, Server.Port) & "/versioncheck.php" & vbLf)
                    ' The log is cleared so that this case's assertions see only this run.
                    File.Delete(Path.Combine(ProgramDir, "log.txt"))
                    Dim Boxes As New List(Of String)
                    OnUiThread(Sub()
                                   Dim Main As Form1 = StartForm1()
                                   WithModalsDismissed(Sub() CallHandler(Main, "BtnHelp_Click"),
                                       Function(Dialog)
                                           ' The About box refuses to close until the check has ended.
                                           If TypeOf Dialog Is clsfrmAbout Then
                                               ' The check starts from inside the About callback,
                                               ' so the message boxes it raises reach this same
                                               ' callback later.
                                               CallHandler(Dialog, "BtnVersionCheck_Click")
                                               Return True
                                           End If
                                           Boxes.Add(Dialog.Text)
                                           ' Closing through BeginInvoke runs after the callback
                                           ' returns, from the message loop.
                                           Dialog.BeginInvoke(New MethodInvoker(AddressOf Dialog.Close))
                                           Return True
                                       End Function)
                               End Sub)
                    ' With no answer there is no version to report, so only the
                    ' "CheckVersionThread: " prefix is required.
                    Assert.Contains("CheckVersionThread: " & If(Entry.Key.Length = 0, "", "Latest version detected on the webpage is v" & Entry.Key), LogText())
                    Assert.Contains(Entry.Value, LogText())
                    ' The dead-port case must raise no message box. Every other case must raise
                    ' exactly one.
                    Assert.Equal(If(Entry.Key.Length = 0, 0, 1), Boxes.Count)
                Next
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FeedParsing_ChannelThenTitleLinkPairs_EntitiesDecoded_EmptyPageKeepsTheList()
        RunAsProgram()
        OnUiThread(Sub()
                       StartForm1()
                       Using News As New frmReleases
                           ' PopulateWindow is private, so it is reached by reflection. It is
                           ' called with "u" as the address, the feed text, and False.
                           Dim Populate As Action(Of String) = Sub(Data) News.GetType().GetMethod("PopulateWindow", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(News, New Object() {"u", Data, False})
                           ' The feed mixes named entities, decimal character references and one
                           ' hex reference. Its third item has a title but no link.
                           Populate("<?xml?><rss><channel><title>Chan &amp; co</title><link>http://c/</link><description>A &#8211; B &quot;q&quot; &#67;&#68; &#x45;</description>" &
                                    "<item><title>T1</title><link>http://c/1</link></item><item><title>T2</title><link>http://c/2</link></item>" &
                                    "<item><title>No link</title></item></channel></rss>")
                           Assert.Equal("Chan & co", News.LblTitle.Text)
                           Assert.Equal("http://c/", News.LnkLink.Text)
                           ' &amp;, &quot; and decimal references such as &#67; are decoded, but
                           ' the hex &#x45; is left as written.
                           Assert.Equal("A " & ChrW(8211) & " B ""q"" CD &#x45;", News.LblDescription.Text)
                           ' Titles are paired with links, so the item without a link adds no row.
                           Assert.Equal({"T1|http://c/1", "T2|http://c/2"}, News.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & "|" & i.SubItems(1).Text))
                           ' An empty page keeps the two rows already shown and leaves Button1
                           ' enabled. It logs a download error that names the address "u".
                           Populate("")
                           Assert.Equal(2, News.ListView1.Items.Count)
                           Assert.True(News.Button1.Enabled)
                       End Using
                   End Sub)
        Assert.Contains("FrmRelease: Error downloading u", LogText())
    End Sub

    <Fact>
    Public Sub Options_HexButtonAddsTheCharacterAndAnEmptyBoxNothing()
        ResetSettings()
        OnUiThread(Sub()
                       StartForm1()
                       Using Opt As New FrmOptions
                           Opt.Show()
                           ' The delimiter box starts empty, so the result shows exactly what the
                           ' two clicks added.
                           Opt.TxtDelim.Text = ""
                           Opt.TxtHexDelim.Text = "2C"
                           ' Hex 2C is the comma character, which is appended to TxtDelim.
                           CallHandler(Opt, "BtnAddHex1_Click")
                           Opt.TxtHexDelim.Text = ""
                           ' With the hex box empty, the second click must add nothing, leaving
                           ' just ",".
                           CallHandler(Opt, "BtnAddHex1_Click")
                           Assert.Equal(",", Opt.TxtDelim.Text)
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub Settings_SurviveASaveAndALoad()
        ResetSettings()
        OnUiThread(Sub()
                       Previewer = New clsPreviewer
                       StartForm1()
                       With Prefs
                           ' Each value is set here so that it can be checked after the save and
                           ' the reload below.
                           .DownloadsCheckForOrphaned = True : .BackupMethod = 2 : .BackupShowNag = False : .LogFileSize = 77
                           .FormatCsvDelimiter = ";" : .FormatCsvNewLine = vbLf : .FormatFileSize = 2 : .FormatTime = 1
                           .FormatTimeTemplate = "%year%/%month%" : .KnownMetWritePartHistory = False : .IpFilterBlockThreshold = 200
                           .ProgressColourStart = Color.FromArgb(255, 1, 2, 3).ToArgb : .ListColourDownloads = False
                       End With
                       ' The verbose flag is saved with the preferences and must still read False
                       ' after the reload.
                       IniVerbose = False
                       Previewer.Add(New clsPreviewer.structPreviewer With {.ProgramName = "P", .ProgramPath = "/p", .Command = "%filename%", .Extensions = {"avi", "ogm"}, .Comment = "c"})
                       Prefs.SavePrefs()
                       ' Replacing the previewer list and starting the form again reloads
                       ' preferences and previewers from what SavePrefs wrote.
                       Previewer = New clsPreviewer
                       StartForm1()
                       With Prefs
                           Assert.True(.DownloadsCheckForOrphaned)
                           ' CInt gives the threshold the same element type as the other values,
                           ' so the two arrays can be compared whole.
                           Assert.Equal({2, 77, 2, 1, 200}, {.BackupMethod, .LogFileSize, .FormatFileSize, .FormatTime, CInt(.IpFilterBlockThreshold)})
                           Assert.Equal({";", vbLf, "%year%/%month%"}, {.FormatCsvDelimiter, .FormatCsvNewLine, .FormatTimeTemplate})
                           ' Or over the four flags is False only if every one of them came back
                           ' False.
                           Assert.False(.BackupShowNag Or .KnownMetWritePartHistory Or .ListColourDownloads Or IniVerbose)
                           Assert.Equal(Color.FromArgb(255, 1, 2, 3).ToArgb, .ProgressColourStart)
                       End With
                       Assert.Equal({"avi", "ogm"}, Previewer(0).Extensions)
                       ' The previewer must be findable by its name after the reload, with its
                       ' comment kept.
                       Assert.Equal("c", Previewer.GetStructByName("P").Comment)
                   End Sub)
    End Sub

End Class
