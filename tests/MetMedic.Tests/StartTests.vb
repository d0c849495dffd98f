Imports System.IO

''' <summary>Form1's start, its toolbar, and the settings kept in MetMedic.ini across a restart.</summary>
Public Class StartTests

    ''' <summary>
    ''' Tests a first start, with MetMedic.ini and log.txt deleted beforehand.
    ''' </summary>
    <Fact>
    Public Sub Start_BuildsWhatTheJobsNeedBesideTheProgram()
        ResetSettings()
        OnUiThread(Sub()
                       Dim Main As Form1 = StartForm1()
                       ' StartForm1 clears DefInstance and then reads it, so the Form1 that is
                       ' built must become the default instance.
                       Assert.Same(Main, Form1.DefInstance)
                       Assert.True(Main.FrameKnown.Visible)
                       Assert.NotNull(Prefs)
                       Assert.NotNull(IniFile)
                       ' An upper bound of 0 means the array has a single slot, index 0, which is
                       ' its state on a fresh start.
                       Assert.Equal(0, ServerBase.GetUpperBound(0))
                       Assert.Equal(0, FriendList.GetUpperBound(0))
                       Assert.Equal(0, ClientFriends.GetUpperBound(0))
                       Assert.Equal(0, ClientDatabase.List.GetUpperBound(0))
                       Assert.Equal(0, HashSet.GetUpperBound(0))
                       ' The menu check mark must match the loaded IniFriendsDupe setting.
                       Assert.Equal(Main.CMenuFriendsDupes.Checked, IniFriendsDupe)
                       Assert.All(IconArray, Sub(i) Assert.NotNull(i))
                   End Sub)
        ' ResetSettings deleted MetMedic.ini, and OnUiThread disposes forms without closing them,
        ' so an ini found here must have been written during the start itself.
        For Each Beside As String In {"MetMedic.ini", "MetMedic.exe.config", "libwinapi.so"}
            Assert.True(File.Exists(Path.Combine(ProgramDir, Beside)), Beside)
        Next
    End Sub

    ''' <summary>
    ''' Tests that settings survive a restart, checked on disk between the two starts.
    ''' </summary>
    <Fact>
    Public Sub Restart_KeepsAnOptionAndTheTypedPath()
        ResetSettings()
        ' The known file lives in a TempDir, so it is deleted when the Using block ends.
        Using Temp As New TempDir
            Dim Known As String = Temp.Item("known.met")
            File.WriteAllBytes(Known, New Byte() {14})
            OnUiThread(Sub()
                           Dim Main As Form1 = StartForm1()
                           ' The button is found by its Tag rather than its position on the
                           ' toolbar.
                           Dim Options As ToolBarButton = Main.MainToolBar.Buttons.Cast(Of ToolBarButton)().First(Function(b) "options".Equals(b.Tag))
                           ' Respond picks backup option 2 and presses OK, then returns True so
                           ' the helper does not close the dialog a second time.
                           Dim Seen As List(Of String) = WithModalsDismissed(
                               Sub() CallHandler(Main, "MainToolBar_ButtonClick", New ToolBarButtonClickEventArgs(Options)),
                               Function(Dialog)
                                   Dim Opt As FrmOptions = DirectCast(Dialog, FrmOptions)
                                   Opt.RdoBackupOption2.Checked = True
                                   Opt.BtnOk.PerformClick()
                                   Return True
                               End Function)
                           ' The options click must raise exactly one modal dialog.
                           Assert.Single(Seen)
                           Main.CmbMainPath.Text = Known
                           ' Close, unlike the disposal in OnUiThread, runs the form's closing,
                           ' which is where the option and the typed path get saved.
                           Main.Close()
                       End Sub)
            Assert.Contains("BackupMethod=2", File.ReadAllText(Path.Combine(ProgramDir, "MetMedic.ini")))
            OnUiThread(Sub()
                           ' A second start must read back what the first start saved.
                           Dim Main As Form1 = StartForm1()
                           Assert.Equal(2, Prefs.BackupMethod)
                           Assert.Equal(Known, Main.CmbMainPath.Text)
                       End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' Tests that each frame button shows only its own frame.
    ''' </summary>
    <Fact>
    Public Sub Toolbar_ShowsEachFrameAndLogsToLogTxt()
        ResetSettings()
        OnUiThread(Sub()
                       Dim Main As Form1 = StartForm1()
                       Dim Frames As New Dictionary(Of String, Control) From {
                           {"known", Main.FrameKnown}, {"clients", Main.FrmClients}, {"downloads", Main.FrmDownloads},
                           {"friends", Main.FrmFriends}, {"server", Main.FrmServer}, {"ipfilter", Main.FrmIpFilter},
                           {"repair", Main.FrmRepair}, {"log", Main.FrmLog}}
                       For Each Button As ToolBarButton In Main.MainToolBar.Buttons
                           ' Buttons with no Tag, or with a Tag that is not a frame (such as
                           ' options or news), are skipped.
                           If Button.Tag Is Nothing OrElse Not Frames.ContainsKey(CStr(Button.Tag)) Then Continue For
                           CallHandler(Main, "MainToolBar_ButtonClick", New ToolBarButtonClickEventArgs(Button))
                           For Each Frame As KeyValuePair(Of String, Control) In Frames
                               ' After each click, exactly one frame is visible: the one whose key
                               ' matches the button's Tag.
                               Assert.True(Frame.Value.Visible = (Frame.Key = CStr(Button.Tag)), Button.Tag & " shows " & Frame.Key)
                           Next
                           Assert.True(Button.Pushed)
                       Next
                       Dim News As ToolBarButton = Main.MainToolBar.Buttons.Cast(Of ToolBarButton)().First(Function(b) "news".Equals(b.Tag))
                       ' This is called without WithModalsDismissed, so the release list is
                       ' expected to open without blocking.
                       CallHandler(Main, "MainToolBar_ButtonClick", New ToolBarButtonClickEventArgs(News))
                       Assert.Contains(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is frmReleases)
                   End Sub)
        ' log.txt was deleted by ResetSettings, so this entry must come from the Log button click
        ' in this run.
        Assert.Contains("MainToolbar: Log button pressed", File.ReadAllText(Path.Combine(ProgramDir, "log.txt")))
    End Sub

    <Fact>
    Public Sub HelpButton_OpensTheAboutBoxAsFormAbout()
        OnUiThread(Sub()
                       Dim Main As Form1 = StartForm1()
                       Dim Opened As clsfrmAbout = Nothing
                       Dim Seen As List(Of String) = WithModalsDismissed(Sub() CallHandler(Main, "BtnHelp_Click"),
                           Function(Dialog)
                               Opened = TryCast(Dialog, clsfrmAbout)
                               Return False
                           End Function)
                       ' The dialog that was shown must be the very object held in the global
                       ' FormAbout.
                       Assert.Same(FormAbout, Opened)
                   End Sub)
    End Sub

End Class
