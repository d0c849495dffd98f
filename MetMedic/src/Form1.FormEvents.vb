Option Compare Text

''' <summary>
''' Form1's start and layout: the status bar counts, the colour panel spring and the handlers of
''' the form's own events.
''' </summary>
Partial Friend Class Form1

    ''' <summary>The list view of the visible frame, or Nothing for the repair frame.</summary>
    Private Function VisibleList() As ListView
        If FrameKnown.Visible Then Return LvKnownFiles
        If FrmClients.Visible Then Return LvClients
        If FrmDownloads.Visible Then Return LvDownLoads
        If FrmServer.Visible Then Return LvServer
        If FrmFriends.Visible Then Return LvFriends
        If FrmIpFilter.Visible Then Return LvIpFilter
        If FrmLog.Visible Then Return LvLog
        Return Nothing
    End Function

    ''' <summary>Item and selection counts of the visible list into the status bar.</summary>
    Public Sub UpdateCount()
        Dim Lv As ListView = VisibleList()
        PanelCount.Text = If(Lv Is Nothing, "0", Lv.Items.Count.ToString)
        UpdateSelCount()
    End Sub

    Public Sub UpdateSelCount()
        Dim Lv As ListView = VisibleList()
        PanelSelCount.Text = If(Lv Is Nothing, "0", Lv.SelectedIndices.Count.ToString)
    End Sub

    ''' <summary>
    ''' True springs the info panel up so the whole colour key shows; False puts it back where it
    ''' was.
    ''' </summary>
    Public Property GrpColoursSpring() As Boolean
        Get
            Return varGrpColoursSpring
        End Get
        Set(ByVal Value As Boolean)
            If Value = varGrpColoursSpring Then Exit Property
            varGrpColoursSpring = Value
            If Value Then
                varGrpColoursSize = TbcInfoPanel.Size
                varGrpColoursLoc = TbcInfoPanel.Location
                TbcInfoPanel.SetBounds(varGrpColoursLoc.X, varGrpColoursLoc.Y - 52, varGrpColoursSize.Width, varGrpColoursSize.Height + 52)
            Else
                TbcInfoPanel.Bounds = New Rectangle(varGrpColoursLoc, varGrpColoursSize)
            End If
        End Set
    End Property

    ''' <summary>
    ''' What every job expects to exist: the settings (Prefs before IniFile, which logs through
    ''' it), the status icons, the empty databases, the menu-mirrored flags and the path history.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Prefs = New clsPreferences
        IniFile = New ClsIniFile
        ' The hidden frames are shown while the settings size the window, so that they take
        ' its size as the shown one does.
        Dim Frames() As Control = {FrmClients, FrmDownloads, FrmServer, FrmFriends, FrmIpFilter, FrmRepair, FrmLog}
        For Each Frame As Control In Frames : Frame.Visible = True : Next
        Prefs.LoadPrefs()
        For Each Frame As Control In Frames : Frame.Visible = False : Next

        IconArray(0) = SystemIcons.Information
        For IconCounter = 1 To 4
            IconArray(IconCounter) = If(IconCounter Mod 2 = 1, SystemIcons.Exclamation, SystemIcons.Warning)
        Next
        IconCounter = 0
        IconArray(5) = SystemIcons.Error
        StatusBar1.Panels(0).Icon = IconArray(0)

        ReDim ServerBase(0)
        ReDim FriendList(0)
        ReDim ClientFriends(0)
        ReDim ClientDatabase.List(0)
        ReDim HashSet(0)

        IniServerStripND = CMenuServerSaveStripND.Checked
        IniFriendsDupe = CMenuFriendsDupes.Checked

        ProgressBar.ProgressWidth = PicMainProgBar.Width
        CmbMainPath_Used(False)
        UpdateCount()
    End Sub

    ''' <summary>Keeps the path in the box and saves the settings into MetMedic.ini.</summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        CmbMainPath_Used()
        Prefs.SavePrefs()
    End Sub

    ''' <summary>
    ''' A sprung colour panel keeps its spring at the panel's new place, and the progress bar
    ''' draws over the bar's new width.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If PicMainProgBar Is Nothing Then Exit Sub
        If GrpColoursSpring Then
            varGrpColoursSize.Width = TbcInfoPanel.Width
            varGrpColoursLoc = New Point(TbcInfoPanel.Left, TbcInfoPanel.Bottom - varGrpColoursSize.Height)
        End If
        ProgressBar.ProgressWidth = PicMainProgBar.Width
    End Sub

    ''' <summary>
    ''' Picks the file for the visible frame into the path box; for Downloads the folder of the
    ''' picked file.
    ''' </summary>
    Private Sub BtnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBrowse.Click
        If IsProcessing Then Exit Sub
        With OpenFileDialog1
            .FileName = ""
            .CheckFileExists = True
            .InitialDirectory = Prefs.PathLastUsedDir
            .Filter = "Met Files (*.Met)|*.met|All Files (*.*)|*.*"
            If FrameKnown.Visible Then
                .Title = "Locate a Known.Met file"
            ElseIf FrmClients.Visible Then
                .Title = "Locate a Clients.Met file"
            ElseIf FrmFriends.Visible Then
                .Title = "Locate an EmFriends.Met file"
            ElseIf FrmServer.Visible Then
                .Title = "Locate a Server.Met file"
            ElseIf FrmIpFilter.Visible Then
                .Title = "Locate an IpFilter file"
                .Filter = "IpFilter Files (*.Dat;*.Txt)|*.dat;*.txt|All Files (*.*)|*.*"
            ElseIf FrmDownloads.Visible Then
                .Title = "Locate any file in the Temp folder"
                .Filter = "All Files (*.*)|*.*"
            Else
                Exit Sub
            End If
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Prefs.PathLastUsedDir = StripDirFromString(.FileName)
            CmbMainPath.Text = If(FrmDownloads.Visible, Prefs.PathLastUsedDir, .FileName)
        End With
        CmbMainPath_Used()
    End Sub

    ''' <summary>Opens the About box as the global FormAbout.</summary>
    Private Sub BtnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        FormAbout = New clsfrmAbout
        FormAbout.ShowDialog(Me)
        FormAbout.Dispose()
    End Sub

End Class
