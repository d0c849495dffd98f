' Dialog that builds or edits one previewer entry (a program name, executable path, command text,
' comment and a list of file extensions) and hands it to the shared Previewer collection. The
' constructor loads an existing entry by name when one is given and sets EditMode; BtnOk_Click
' then reads every field back into a new structPreviewer and either replaces or adds it. The
' extension list is filled by hand through BtnAddExtension_Click, or wholesale by a preset choice
' that also probes the registry and Program Files for the executable. Locating a file records its
' folder in Prefs for the next dialog.
Imports Microsoft.Win32

Public Class frmAddPreviewer
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' An empty ProgramNameEdit opens the form blank in add mode; any other value is looked up in
    ''' Previewer and, if found, its fields are copied into the controls so the user edits them.
    ''' </summary>
    Public Sub New(Optional ByVal ProgramNameEdit As String = "")
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        If (ProgramNameEdit.Length > 0) Then
            ' We're Editing an existing entry, not adding a new empty one
            Dim Entry As Integer
            Entry = Previewer.GetIndexfromName(ProgramNameEdit)
            ' GetIndexfromName returns -1 when no entry has this name; the constructor then stops
            ' before filling any control, so the form shows empty and EditMode stays False.
            If (Entry = -1) Then
                ' This will happen once if the form is called in EditMode (by passing a ProgramName) but then the user edits it to something else inadvertently (its bound to happen, a tooltip will say which column to edit to gain access to this form)
                ' So we will stop the call, after informing the user, the the item name has been edited.
                MsgBox("The item you want to Edit has been changed. Click the Add button and an empty form will appear, thanks", , "Item Edited")
                EditMode = False
                Exit Sub
            End If
            With Previewer(Entry)
                EditMode = True
                TxtProgramName.Text = .ProgramName
                TxtProgramPath.Text = .ProgramPath
                TxtCommand.Text = .Command
                TxtComments.Text = .Comment
                Dim Counter As Integer
                ' Only non-Nothing slots of the stored Extensions array are listed, so gaps in the
                ' array never appear as blank rows.
                For Counter = 0 To .Extensions.GetUpperBound(0)
                    If Not .Extensions(Counter) Is Nothing Then
                        LbExtensions.Items.Add(.Extensions(Counter))
                    End If
                Next
            End With
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The initializer runs before the constructor body, so the True set while loading an entry
    ''' survives and decides later whether OK replaces or adds.
    ''' </summary>
    Dim EditMode As Boolean = False

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        Dim AllOk As Boolean = True
        Dim Counter As Integer

        Dim AddMe As New clsPreviewer.structPreviewer
        With AddMe
            .ProgramName = TxtProgramName.Text
            .ProgramPath = TxtProgramPath.Text
            ' The path is checked before anything is stored; a bare name like "vlc.exe" from a
            ' preset only passes if it resolves from the current directory, so the user may need
            ' Locate first.
            If Not IO.File.Exists(.ProgramPath) Then
                Result = MsgBox("Cannot find the program. Check path" & vbCrLf & .ProgramPath, MsgBoxStyle.Exclamation, "Do it once, do it right")
                Exit Sub
            End If
            .Command = TxtCommand.Text
            .Comment = TxtComments.Text
            ' Sizing to Count - 1 gives an exact fit, e.g. 3 list items give indices 0 to 2, and
            ' an empty list gives a zero-length array rather than Nothing.
            ReDim .Extensions(LbExtensions.Items.Count - 1)
            For Counter = 0 To LbExtensions.Items.Count - 1
                .Extensions(Counter) = CStr(LbExtensions.Items.Item(Counter))
            Next
            .Comment = TxtComments.Text
        End With

        ' In edit mode the entry is handed to Replace and the form always closes; in add mode it
        ' closes only when Add returns True, otherwise it stays open so the user can change the
        ' name.
        If EditMode Then
            Previewer.Replace(AddMe)
            Me.Close()
        Else
            If Previewer.Add(AddMe) Then
                Me.Close()
            Else
                Result = MsgBox("Entry already exists with this Program Name. Must be unique. Choose another name.", MsgBoxStyle.Exclamation, "Beep!")
            End If
        End If
    End Sub

    Private Sub BtnRemoveExtension_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRemoveExtension.Click
        If LbExtensions.SelectedIndices.Count > 0 Then
            ' SelectedIndex is the lowest selected row, so with several rows selected only that
            ' one is removed per click.
            LbExtensions.Items.RemoveAt(LbExtensions.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Splits the typed text on "|", cleans each piece and adds it unless it is empty or already
    ''' listed; e.g. " .AVI|mpg||avi" adds "avi" and "mpg", skips the empty piece and skips the
    ''' second "avi".
    ''' </summary>
    Private Sub BtnAddExtension_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddExtension.Click
        ' Break string up by delimeter, default to "|"
        Dim Checking As String = TxtExtension.Text
        Dim Separators() As Char
        Dim Counter As Integer
        Dim FoundMatch As Boolean
        Dim tempStr As String
        ReDim Separators(0)
        Separators(0) = "|"
        Dim Words() As String = Checking.Split(Separators)
        For Counter = 0 To Words.GetUpperBound(0)
            tempStr = CStr(Words.GetValue(Counter))
            ReDim Separators(0)
            ' Trim spaces and dot's
            Separators(0) = "."
            ' Spaces are trimmed before the leading dots, so " .avi" becomes "avi"; lower-casing
            ' keeps stored extensions in one form.
            tempStr = tempStr.Trim.TrimStart(Separators).ToLower
            ' FindStringExact returns -1 when no item matches, so a piece is added only if it is
            ' non-empty and not already present.
            FoundMatch = (tempStr.Length = 0) OrElse (LbExtensions.FindStringExact(tempStr) <> -1)
            If Not FoundMatch Then LbExtensions.Items.Add(tempStr)
        Next

    End Sub

    Private Sub BtnLocateFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLocateFile.Click
        OpenFileDialog1.Title = "Locate the Program you want to preview with.."
        OpenFileDialog1.Filter = "All Executables|*.exe;*.bat;*.com;*.scr;*.pif|All Files (*.*)|*.*"
        ' Starting in the folder saved last time, and saving the new folder below, lets repeated
        ' lookups open where the user last was.
        OpenFileDialog1.InitialDirectory = Prefs.PathLastUsedDir
        OpenFileDialog1.CheckFileExists = True
        Dim Result As DialogResult
        Result = OpenFileDialog1.ShowDialog
        If Result = DialogResult.OK Then
            TxtProgramPath.Text = OpenFileDialog1.FileName
            Prefs.PathLastUsedDir = MetFile.StripDirFromString(OpenFileDialog1.FileName)
            ' We should extract the filename, and if an extension is there, lets strip it off for the below Name field..
            If TxtProgramName.Text.Length = 0 Then TxtProgramName.Text = System.IO.Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each preset overwrites all fields and replaces the whole extension list, so anything typed
    ''' before choosing a preset is lost.
    ''' </summary>
    Private Sub CmbPreset_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPreset.SelectedIndexChanged

        Dim Reg As RegistryKey
        Dim loc As String
        Dim version As String

        Select Case Me.CmbPreset.SelectedIndex
            Case 0
                TxtProgramName.Text = "VideoLan Client"

                ' A missing key leaves loc empty so File.Exists fails; an existing key without
                ' InstallDir gives "\Vlc.exe", which also normally fails and falls through to the
                ' Program Files guesses.
                Reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\VideoLAN\VLC")
                If Reg Is Nothing Then
                    loc = ""
                    version = ""
                Else
                    ' GetValue's second argument is returned when the value is absent, so the
                    ' concatenation never meets Nothing.
                    loc = Reg.GetValue("InstallDir", "") + "\Vlc.exe"
                    version = Reg.GetValue("Version", "")
                    Reg.Close()
                End If

                If IO.File.Exists(loc) Then
                    TxtProgramPath.Text = loc
                    ' The version is appended only when the registry path was used and actually
                    ' exists, e.g. Version "0.7" turns the name into "VideoLan Client v0.7".
                    If version.Length > 0 Then
                        TxtProgramName.Text &= " v" & version
                    End If
                Else
                    ' Two Program Files layouts are tried in turn before falling back to the bare
                    ' executable name.
                    If IO.File.Exists(System.Environment.GetEnvironmentVariable("programfiles") & "\VideoLan\Vlc\Vlc.exe") Then
                        TxtProgramPath.Text = System.Environment.GetEnvironmentVariable("programfiles") & "\VideoLan\Vlc\Vlc.exe"
                    Else
                        If IO.File.Exists(System.Environment.GetEnvironmentVariable("programfiles") & "\VideoLan\Vlc.exe") Then
                            TxtProgramPath.Text = System.Environment.GetEnvironmentVariable("programfiles") & "\VideoLan\Vlc.exe"
                        Else
                            TxtProgramPath.Text = "vlc.exe"
                        End If
                    End If
                End If

                ' Every preset uses "%filename%" as the command text.
                TxtCommand.Text = "%filename%"

                TxtComments.Text = "Great Program, make sure you get the partfile plugin from emules download page."
                LbExtensions.Items.Clear()
                LbExtensions.Items.Add("avi")
                LbExtensions.Items.Add("mpg")
                LbExtensions.Items.Add("mpeg")
                LbExtensions.Items.Add("ogm")
                LbExtensions.Items.Add("dat")
            Case 1
                TxtProgramName.Text = "AviPreview"
                TxtProgramPath.Text = "avipreview.exe"
                TxtCommand.Text = "%filename%"
                TxtComments.Text = "Cant seek past gaps, may not support newer codecs."
                LbExtensions.Items.Clear()
                LbExtensions.Items.Add("avi")
                LbExtensions.Items.Add("mpg")
                LbExtensions.Items.Add("mpeg")
            Case 2
                TxtProgramName.Text = "WinAmp"

                ' The default (unnamed) value of this key is read as the install folder, and the
                ' executable name is appended to it.
                Reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\WinAmp")
                If Reg Is Nothing Then
                    loc = ""
                Else
                    loc = Reg.GetValue("", "") + "\WinAmp.exe"
                    Reg.Close()
                End If

                If IO.File.Exists(loc) Then
                    TxtProgramPath.Text = loc
                Else
                    TxtProgramPath.Text = "winamp.exe"
                End If

                TxtCommand.Text = "%filename%"
                TxtComments.Text = "Previews most media types."
                LbExtensions.Items.Clear()
                LbExtensions.Items.Add("cda")
                LbExtensions.Items.Add("mpg")
                LbExtensions.Items.Add("mpeg")
                LbExtensions.Items.Add("m2v")
                LbExtensions.Items.Add("avi")
                LbExtensions.Items.Add("asf")
                LbExtensions.Items.Add("wmv")
                LbExtensions.Items.Add("mid")
                LbExtensions.Items.Add("midi")
                LbExtensions.Items.Add("rmi")
                LbExtensions.Items.Add("kar")
                LbExtensions.Items.Add("miz")
                LbExtensions.Items.Add("mp3")
                LbExtensions.Items.Add("mp2")
                LbExtensions.Items.Add("mp1")
                LbExtensions.Items.Add("aac")
                LbExtensions.Items.Add("nsv")
                LbExtensions.Items.Add("nsa")
                LbExtensions.Items.Add("ogg")
                LbExtensions.Items.Add("wav")
                LbExtensions.Items.Add("voc")
                LbExtensions.Items.Add("au")
                LbExtensions.Items.Add("snd")
                LbExtensions.Items.Add("aif")
                LbExtensions.Items.Add("aiff")
                LbExtensions.Items.Add("wma")
            Case 3
                TxtProgramName.Text = "WinIso"
                ' This preset has no registry lookup and only checks one fixed folder under
                ' Program Files.
                If IO.File.Exists(System.Environment.GetEnvironmentVariable("programfiles") & "\WinIso\WinIso.exe") Then
                    TxtProgramPath.Text = System.Environment.GetEnvironmentVariable("programfiles") & "\WinIso\WinIso.exe"
                Else
                    TxtProgramPath.Text = "winiso.exe"
                End If
                TxtCommand.Text = "%filename%"
                TxtComments.Text = "Previews pretty much any cd image, while eMule is running."
                LbExtensions.Items.Clear()
                LbExtensions.Items.Add("iso")
                LbExtensions.Items.Add("bin")
                LbExtensions.Items.Add("cif")
                LbExtensions.Items.Add("img")
                LbExtensions.Items.Add("nrg")
                LbExtensions.Items.Add("fcd")
                LbExtensions.Items.Add("vcd")
            Case 4
                TxtProgramName.Text = "IsoBuster"

                ' Same pattern as the other registry presets: the key is closed after reading, and
                ' a missing key or value falls back to the bare executable name.
                Reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Smart Projects\IsoBuster")
                If Reg Is Nothing Then
                    loc = ""
                Else
                    loc = Reg.GetValue("InstallPath", "") + "\IsoBuster.exe"
                    Reg.Close()
                End If

                If IO.File.Exists(loc) Then
                    TxtProgramPath.Text = loc
                Else
                    TxtProgramPath.Text = "isobuster.exe"
                End If

                TxtCommand.Text = "%filename%"
                TxtComments.Text = "Opens pretty much any cd image, probably not suitable for previewing with eMule though."
                ' Clearing first makes the list exactly this preset's extensions rather than a mix
                ' with earlier ones.
                LbExtensions.Items.Clear()
                LbExtensions.Items.Add("iso")
                LbExtensions.Items.Add("bin")
                LbExtensions.Items.Add("img")
                LbExtensions.Items.Add("cif")
                LbExtensions.Items.Add("fcd")
                LbExtensions.Items.Add("nrg")
                LbExtensions.Items.Add("gcd")
                LbExtensions.Items.Add("p01")
                LbExtensions.Items.Add("c2d")
                LbExtensions.Items.Add("tao")
                LbExtensions.Items.Add("dao")
                LbExtensions.Items.Add("cdi")
                LbExtensions.Items.Add("cue")
                LbExtensions.Items.Add("cd")
                LbExtensions.Items.Add("gi")
                LbExtensions.Items.Add("pxi")
                LbExtensions.Items.Add("pdi")
                LbExtensions.Items.Add("cdi")
                LbExtensions.Items.Add("mds")
                LbExtensions.Items.Add("mdf")
                LbExtensions.Items.Add("ccd")
        End Select
    End Sub


End Class
