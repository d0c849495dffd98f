' Holds the application's settings in private fields behind properties. LoadPrefs fills them from
' the ini file through IniFile read calls, each with its own default, and SavePrefs writes them
' back under the same section and key names. Both methods also handle more than plain values: the
' main form's window state, position and size, four sub-form layouts, six list view column layouts
' and a numbered list of previewers. LoadPrefs sets the main form and its list views directly, so
' it needs Form1.DefInstance and those controls to exist first. SavePrefs records whatever the
' live form shows at the moment it is called.
Option Strict On
Imports System.IO

Public Class clsPreferences
    'when you want to save/add a pref..
    '1) dim a private to store it
    '2) readini in LoadPrefs
    '3) create a property for it
    '4) writeini in SavePrefs


    'eg
    '------------------------------------------------------------
    'private
    Private clsExcludePartHistory As Boolean
    Private clsVerbose As Boolean
    Private clsAutoLocateMetPath As Boolean
    Private clsWriteFloatTags As Boolean
    ''' <summary>
    ''' Holds a colour as an ARGB integer; LoadPrefs defaults it to Color.LightSkyBlue.ToArgb when
    ''' the ini has no value.
    ''' </summary>
    Private clsLogListBackColour As Integer

    Private clsCommitLogFile As Boolean
    Private clsLogFileSize As Integer

    Private clsBackupMethod As Integer
    Private clsBackupNag As Boolean

    Private clsIpFilterHandleDupes As Boolean
    Private clsIpFilterMergeNeighboringItems As Boolean
    Private clsCheckForOrphanedDownloads As Boolean

    Private clsTimeFormat As Integer
    ''' <summary>
    ''' Holds a text template with %year%, %month%, %date%, %day%, %hour%, %minute% and %second%
    ''' placeholders; LoadPrefs supplies a full default template when the key is missing.
    ''' </summary>
    Private clsTimeTempPlate As String
    Private clsFormatFileSize As Integer

    ''' <summary>
    ''' Kept in the form returned by MetFile.StringtoBytes, not as the ini text; SavePrefs turns it
    ''' back with MetFile.BytestoString, so the two conversions must stay a matched pair.
    ''' </summary>
    Private clsCsvDelim As String
    Private clsCsvNewLine As String

    ''' <summary>
    ''' Set through PathEmulesConfigFolder from the eMules_Folder key, which defaults to an empty
    ''' string.
    ''' </summary>
    Private clsPatheMulesFolder As String
    'public
    Public IniKnownMet() As String
    Public IniClientMet() As String
    Public IniPartMet() As String
    Public IniServerMet() As String
    Public IniFriendsMet() As String
    Public IniIpFilter() As String
    'property
    Private clsPathAviPreviewPathC As String
    Private clsPathExport As String
    Private clsPathLastUsedDir As String

    ''' <summary>
    ''' A Byte, so the stored threshold is limited to 0 through 255; LoadPrefs defaults it to 127.
    ''' </summary>
    Private clsIpFilterBlockThershold As Byte
    Private clsColouredKnownMet As Boolean
    Private clsColouredClientsMet As Boolean
    Private clsColouredDownloads As Boolean

    ''' <summary>
    ''' These initialisers only hold until LoadPrefs runs, which replaces them with the ini values
    ''' or its own defaults of True, True and 1.
    ''' </summary>
    Private clsOutputSfvAutomatic As Boolean = False
    Private clsOutputSfvSelected As Boolean = False
    Private clsOutputSfvMode As Integer = 1

    ''' <summary>
    ''' Integer colour values; LoadPrefs gets them by passing the stored text through
    ''' NumberOperations.WebColour, and SavePrefs passes them back through the same function to get
    ''' text.
    ''' </summary>
    Private clsProgColourStart As Integer
    Private clsProgColourEnd As Integer
    '------------------------------------------------------------

    Public Property LogFileSize() As Integer
        Get
            Return clsLogFileSize
        End Get
        Set(ByVal Value As Integer)
            clsLogFileSize = Value
        End Set
    End Property

    Public Property LogFileWritetoDisk() As Boolean
        Get
            Return clsCommitLogFile
        End Get
        Set(ByVal Value As Boolean)
            clsCommitLogFile = Value
        End Set
    End Property

    Public Property LogListAlternateColour() As Integer
        Get
            Return clsLogListBackColour
        End Get
        Set(ByVal Value As Integer)
            clsLogListBackColour = Value
        End Set
    End Property

    Public Property ProgressColourStart() As Integer
        Get
            Return clsProgColourStart
        End Get
        Set(ByVal Value As Integer)
            clsProgColourStart = Value
        End Set
    End Property

    Public Property ProgressColourEnd() As Integer
        Get
            Return clsProgColourEnd
        End Get
        Set(ByVal Value As Integer)
            clsProgColourEnd = Value
        End Set
    End Property

    Public Property BackupMethod() As Integer
        Get
            Return clsBackupMethod
        End Get
        Set(ByVal Value As Integer)
            clsBackupMethod = Value
        End Set
    End Property

    Public Property BackupShowNag() As Boolean
        Get
            Return clsBackupNag
        End Get
        Set(ByVal Value As Boolean)
            clsBackupNag = Value
        End Set
    End Property

    'options
    Public Property OptionsAutoLocateDefaultMets() As Boolean
        Get
            Return clsAutoLocateMetPath
        End Get
        Set(ByVal Value As Boolean)
            clsAutoLocateMetPath = Value
        End Set
    End Property

    Public Property OptionsWriteFloatTags() As Boolean
        Get
            Return clsWriteFloatTags
        End Get
        Set(ByVal Value As Boolean)
            clsWriteFloatTags = Value
        End Set
    End Property

    Public Property OptionsVerboseOutput() As Boolean
        Get
            Return clsVerbose
        End Get
        Set(ByVal Value As Boolean)
            clsVerbose = Value
        End Set
    End Property

    Public Property ListColourKnownMet() As Boolean
        Get
            Return clsColouredKnownMet
        End Get
        Set(ByVal Value As Boolean)
            clsColouredKnownMet = Value
        End Set
    End Property

    Public Property ListColourClientsMet() As Boolean
        Get
            Return clsColouredClientsMet
        End Get
        Set(ByVal Value As Boolean)
            clsColouredClientsMet = Value
        End Set
    End Property

    Public Property ListColourDownloads() As Boolean
        Get
            Return clsColouredDownloads
        End Get
        Set(ByVal Value As Boolean)
            clsColouredDownloads = Value
        End Set
    End Property

    Public Property IpFilterMergeDupes() As Boolean
        Get
            Return clsIpFilterHandleDupes
        End Get
        Set(ByVal Value As Boolean)
            clsIpFilterHandleDupes = Value
        End Set
    End Property

    Public Property IpFilterMergeNeighboringDupes() As Boolean
        Get
            Return clsIpFilterMergeNeighboringItems
        End Get
        Set(ByVal Value As Boolean)
            clsIpFilterMergeNeighboringItems = Value
        End Set
    End Property

    Public Property IpFilterBlockThreshold() As Byte
        Get
            Return clsIpFilterBlockThershold
        End Get
        Set(ByVal Value As Byte)
            clsIpFilterBlockThershold = Value
        End Set
    End Property

    Public Property DownloadsCheckForOrphaned() As Boolean
        Get
            Return clsCheckForOrphanedDownloads
        End Get
        Set(ByVal Value As Boolean)
            clsCheckForOrphanedDownloads = Value
        End Set
    End Property

    ''' <summary>
    ''' Inverted view of clsExcludePartHistory: the property means "write" while the field means
    ''' "exclude". For example, an ini value of ExcludePartHistoryWhenSaving=False reads back here
    ''' as True, and setting this property to False stores True in the field.
    ''' </summary>
    Public Property KnownMetWritePartHistory() As Boolean
        Get
            Return Not clsExcludePartHistory
        End Get
        Set(ByVal Value As Boolean)
            clsExcludePartHistory = Not Value
        End Set
    End Property

    Public Property FormatCsvDelimiter() As String
        Get
            Return clsCsvDelim
        End Get
        Set(ByVal Value As String)
            clsCsvDelim = Value
        End Set
    End Property

    Public Property FormatCsvNewLine() As String
        Get
            Return clsCsvNewLine
        End Get
        Set(ByVal Value As String)
            clsCsvNewLine = Value
        End Set
    End Property

    'time
    Public Property FormatTime() As Integer
        Get
            Return clsTimeFormat
        End Get
        Set(ByVal Value As Integer)
            clsTimeFormat = Value
        End Set
    End Property

    Public Property FormatTimeTemplate() As String
        Get
            Return clsTimeTempPlate
        End Get
        Set(ByVal Value As String)
            clsTimeTempPlate = Value
        End Set
    End Property

    Public Property FormatFileSize() As Integer
        Get
            Return clsFormatFileSize
        End Get
        Set(ByVal Value As Integer)
            clsFormatFileSize = Value
        End Set
    End Property

    Public Property OutputSfvAutomatic() As Boolean
        Get
            Return clsOutputSfvAutomatic
        End Get
        Set(ByVal Value As Boolean)
            clsOutputSfvAutomatic = Value
        End Set
    End Property

    Public Property OutputSfvSelectedOnly() As Boolean
        Get
            Return clsOutputSfvSelected
        End Get
        Set(ByVal Value As Boolean)
            clsOutputSfvSelected = Value
        End Set
    End Property

    Public Property OutputSfvMode() As Integer
        Get
            Return clsOutputSfvMode
        End Get
        Set(ByVal Value As Integer)
            clsOutputSfvMode = Value
        End Set
    End Property

    'paths
    Public Property PathEmulesConfigFolder() As String
        Get
            Return clsPatheMulesFolder
        End Get
        Set(ByVal Value As String)
            clsPatheMulesFolder = Value
        End Set
    End Property

    Public Property PathLastExportFolder() As String
        Get
            Return clsPathExport
        End Get
        Set(ByVal Value As String)
            clsPathExport = Value
        End Set
    End Property

    Public Property PathLastUsedDir() As String
        Get
            Return clsPathLastUsedDir
        End Get
        Set(ByVal Value As String)
            clsPathLastUsedDir = Value
        End Set
    End Property

    Public Property PathAviPreviewC() As String
        Get
            Return clsPathAviPreviewPathC
        End Get
        Set(ByVal Value As String)
            clsPathAviPreviewPathC = Value
        End Set
    End Property

    'set up the basic prefs if INIs doesnt exist.
    Public Sub LoadPrefs()
        'load prefs from the inifile
        Dim PrevCount As Integer
        Dim DontLoadUi As Boolean 'dont run this if we just want the IniDefaults done.
        Dim count As Integer
        Dim TmpString As String

        TmpString = New String(" "c, 255)

        DontLoadUi = False

        'list the paths for the INIs..
        'emule_folder
        PathEmulesConfigFolder = IniFile.ReadIniString("Paths", "eMules_Folder", "")
        'knownmetpath and clientmetpath
        IniKnownMet = IniFile.ReadIniFileArray("Paths", "KnownMetPath", "")
        IniClientMet = IniFile.ReadIniFileArray("Paths", "ClientMetPath", "")
        ' Part met paths are read with ReadIniDirArray, while the other path lists use
        ' ReadIniFileArray.
        IniPartMet = IniFile.ReadIniDirArray("Paths", "PartMetPath", "")
        IniServerMet = IniFile.ReadIniFileArray("Paths", "ServerMetPath", "")
        IniFriendsMet = IniFile.ReadIniFileArray("Paths", "EmFriendsPath", "")
        IniIpFilter = IniFile.ReadIniFileArray("Paths", "IpFilterPath", "")
        PathAviPreviewC = IniFile.ReadIniString("Paths", "AviPreviewPathC", "")
        ' When LastUsedDir is missing, the default is the working directory at the time LoadPrefs
        ' runs.
        PathLastUsedDir = IniFile.ReadIniString("Paths", "LastUsedDir", CurDir())

        ' The ini holds the delimiter and newline as text, with defaults "09" and "0d0a".
        ' MetFile.StringtoBytes converts that text before it is stored, which is why SavePrefs has
        ' to apply the reverse conversion.
        FormatCsvDelimiter = MetFile.StringtoBytes(IniFile.ReadIniString("Options", "CsvDelimiter", "09"))
        FormatCsvNewLine = MetFile.StringtoBytes(IniFile.ReadIniString("Options", "CsvNewLine", "0d0a"))

        IniVerbose = IniFile.ReadIniBool("Options", "VerboseLogOutput", True)
        LogListAlternateColour = IniFile.ReadIniDword("Options", "LogAlternateLineColour", Color.LightSkyBlue.ToArgb)
        LogFileWritetoDisk = IniFile.ReadIniBool("Options", "LogCommitToFile", True)
        ' Assigns the field directly, not the KnownMetWritePartHistory property. The ini value
        ' therefore keeps its "exclude" meaning, and the property getter does the inversion.
        clsExcludePartHistory = IniFile.ReadIniBool("Options", "ExcludePartHistoryWhenSaving", False)
        OptionsWriteFloatTags = IniFile.ReadIniBool("Options", "WriteFloatTags", True)

        ' Defaults to 50 when the key is missing; BackupMethod defaults to 1.
        LogFileSize = IniFile.ReadIniDword("Options", "LogFileSizeLimit", 50)
        BackupMethod = IniFile.ReadIniDword("Options", "BackupMethod", 1)
        BackupShowNag = IniFile.ReadIniBool("Options", "BackupNag", True)

        OptionsAutoLocateDefaultMets = IniFile.ReadIniBool("Options", "AutoLocateMetPath", True)

        IpFilterMergeDupes = IniFile.ReadIniBool("Options", "IpFilterHandleDupes", True)
        IpFilterMergeNeighboringDupes = IniFile.ReadIniBool("Options", "IpFilterMergeNeighboringItems", True)
        ' ReadIniByte matches the Byte field; the default is 127.
        IpFilterBlockThreshold = IniFile.ReadIniByte("Options", "IpFilterBlockThreshold", 127)

        DownloadsCheckForOrphaned = IniFile.ReadIniBool("Options", "CheckForOrphanedDownloads", True)

        'TIME FORMATTING
        'time
        FormatTime = IniFile.ReadIniDword("FormattingOptions", "TimeFormat", 0)
        FormatTimeTemplate = IniFile.ReadIniString("FormattingOptions", "TimeFormat_Template", "%year%-%month%-%date% %day% %hour%:%minute%:%second%")

        ' The ini stores the colours as web-style text such as "#FF0000"; WebColour turns that
        ' text into the integer that the property keeps.
        ProgressColourStart = NumberOperations.WebColour(IniFile.ReadIniString("FormattingOptions", "ProgressBarColourStart", "#FF0000"))
        ProgressColourEnd = NumberOperations.WebColour(IniFile.ReadIniString("FormattingOptions", "ProgressBarColourEnd", "#0000FF"))

        ListColourKnownMet = IniFile.ReadIniBool("Options", "ListColourKnownMet", True)
        ListColourClientsMet = IniFile.ReadIniBool("Options", "ListColourClientsMet", True)
        ListColourDownloads = IniFile.ReadIniBool("Options", "ListColourDownloads", True)

        OutputSfvAutomatic = IniFile.ReadIniBool("Options", "OutputSfvAutomaticCrcGeneration", True)
        OutputSfvSelectedOnly = IniFile.ReadIniBool("Options", "OutputSfvSelectedEntriesOnly", True)
        OutputSfvMode = IniFile.ReadIniDword("Options", "OutputSfvMode", 1)

        ' Each call reads the stored layout for one sub-form under SubWindows; SavePrefs writes
        ' them with WriteIniSubForm under the same keys.
        IniFile.ReadIniSubForm("SubWindows", "AboutBox", FrmDetailsAbout)
        IniFile.ReadIniSubForm("SubWindows", "KnownMetMerger", FrmDetailsKnownMetMerger)
        IniFile.ReadIniSubForm("SubWindows", "PartMetTools", FrmDetailsPartInfo)
        IniFile.ReadIniSubForm("SubWindows", "KnownMetChecksums", FrmDetailsChecksum)

        ' The window state is stored as its integer value and cast back to FormWindowState. If the
        ' key is missing, the form's current state is used as the default, so nothing changes.
        Form1.DefInstance.WindowState = CType(IniFile.ReadIniDword("Window", "WindowState", CInt(Form1.DefInstance.WindowState)), FormWindowState)
        ' A stored Top below -4 or beyond the working-area width falls back to 0 rather than
        ' placing the window off-screen.
        Result = IniFile.ReadIniDword("Window", "Top", 0)
        If Result < -4 Or Result > Screen.PrimaryScreen.WorkingArea.Width Then
            Form1.DefInstance.Top = 0
        Else
            Form1.DefInstance.Top = Result
        End If

        ' Left uses the same bounds as Top: if the working area is 1920 wide and the stored Left
        ' is 3000, the window is placed at 0.
        Result = IniFile.ReadIniDword("Window", "Left", 0)
        If Result < -4 Or Result > Screen.PrimaryScreen.WorkingArea.Width Then
            Form1.DefInstance.Left = 0
        Else
            Form1.DefInstance.Left = Result
        End If
        '.Top starts off at the top of the screen, which could be above the menu?
        Result = IniFile.ReadIniDword("Window", "Height", Form1.DefInstance.MinimumSize.Height)
        ' A height outside 0 up to the working-area height falls back to 465. A missing key
        ' defaults to the form's minimum height.
        If Result < 0 Or Result > Screen.PrimaryScreen.WorkingArea.Height Then
            Form1.DefInstance.Height = 465
        Else
            Form1.DefInstance.Height = Result
        End If

        Result = IniFile.ReadIniDword("Window", "Width", Form1.DefInstance.MinimumSize.Width)
        ' A width outside 0 up to the working-area width falls back to 640. A missing key defaults
        ' to the form's minimum width.
        If Result < 0 Or Result > Screen.PrimaryScreen.WorkingArea.Width Then
            Form1.DefInstance.Width = 640
        Else
            Form1.DefInstance.Width = Result
        End If

        'list file format popups

        Prefs.FormatFileSize = IniFile.ReadIniDword("FormattingOptions", "FileSize", 0)

        ' Previewers are stored under 1-based numbered keys after a Count key. A Count of 0 skips
        ' the loop, so nothing is added.
        PrevCount = IniFile.ReadIniDword("Previewers", "Count", 0)
        For count = 1 To PrevCount
            Previewer.Add(IniFile.ReadIniPreviewer(count))
        Next

        ' Column widths are applied after the form's settings above, so the six list views must
        ' already exist on Form1.DefInstance.
        If Not (DontLoadUi) Then
            SetColumnWidths(Form1.DefInstance.LvServer, IniFile.ReadIniString("ListViews", "Server", ""))
            SetColumnWidths(Form1.DefInstance.LvFriends, IniFile.ReadIniString("ListViews", "EmFriends", ""))
            SetColumnWidths(Form1.DefInstance.LvKnownFiles, IniFile.ReadIniString("ListViews", "KnownFiles", ""))
            SetColumnWidths(Form1.DefInstance.LvClients, IniFile.ReadIniString("ListViews", "Clients", ""))
            SetColumnWidths(Form1.DefInstance.LvDownLoads, IniFile.ReadIniString("ListViews", "Downloads", ""))
            SetColumnWidths(Form1.DefInstance.LvIpFilter, IniFile.ReadIniString("ListViews", "IpFilter", ""))
        End If
    End Sub

    ''' <summary>
    ''' Writes each setting under the same section and key that LoadPrefs reads. Most values come
    ''' straight from the private fields, so they are saved as stored, with no conversion back
    ''' through the property getters.
    ''' </summary>
    Public Sub SavePrefs()
        'save prefs to the inifile
        IniFile.WriteIni("Paths", "eMules_Folder", clsPatheMulesFolder)

        IniFile.WriteIni("Paths", "AviPreviewPathC", clsPathAviPreviewPathC)
        IniFile.WriteIni("Paths", "LastUsedDir", clsPathLastUsedDir)
        ' Each path array is joined with "|" into one value, which LoadPrefs splits again with its
        ' array readers.
        IniFile.WriteIni("Paths", "KnownMetPath", IniKnownMet, "|")
        IniFile.WriteIni("Paths", "ClientMetPath", IniClientMet, "|")
        IniFile.WriteIni("Paths", "PartMetPath", IniPartMet, "|")
        IniFile.WriteIni("Paths", "ServerMetPath", IniServerMet, "|")
        IniFile.WriteIni("Paths", "EmFriendsPath", IniFriendsMet, "|")
        IniFile.WriteIni("Paths", "IpFilterPath", IniIpFilter, "|")
        'options
        IniFile.WriteIni("Options", "CsvDelimiter", MetFile.BytestoString(clsCsvDelim))
        IniFile.WriteIni("Options", "CsvNewLine", MetFile.BytestoString(clsCsvNewLine))

        IniFile.WriteIni("Options", "LogAlternateLineColour", clsLogListBackColour)
        IniFile.WriteIni("Options", "LogCommitToFile", clsCommitLogFile)
        IniFile.WriteIni("Options", "LogFileSizeLimit", clsLogFileSize)
        IniFile.WriteIni("Options", "VerboseLogOutput", IniVerbose)
        ' The raw exclusion flag is saved, not the inverted KnownMetWritePartHistory value, so the
        ' key keeps the same meaning LoadPrefs expects.
        IniFile.WriteIni("Options", "ExcludePartHistoryWhenSaving", clsExcludePartHistory)

        IniFile.WriteIni("Options", "BackupMethod", clsBackupMethod)
        IniFile.WriteIni("Options", "BackupNag", clsBackupNag)

        IniFile.WriteIni("Options", "AutoLocateMetPath", clsAutoLocateMetPath)
        IniFile.WriteIni("Options", "IpFilterHandleDupes", clsIpFilterHandleDupes)
        IniFile.WriteIni("Options", "IpFilterMergeNeighboringItems", clsIpFilterMergeNeighboringItems)
        IniFile.WriteIni("Options", "IpFilterBlockThreshold", clsIpFilterBlockThershold)
        IniFile.WriteIni("Options", "CheckForOrphanedDownloads", clsCheckForOrphanedDownloads)
        IniFile.WriteIni("Options", "WriteFloatTags", clsWriteFloatTags)

        'FORMATTING SAVE
        IniFile.WriteIni("FormattingOptions", "FileSize", Prefs.FormatFileSize)

        'time
        IniFile.WriteIni("FormattingOptions", "TimeFormat", clsTimeFormat)
        IniFile.WriteIni("FormattingOptions", "TimeFormat_Template", clsTimeTempPlate)

        ' Converts the integer colours back to web-style text, the same form LoadPrefs reads.
        IniFile.WriteIni("FormattingOptions", "ProgressBarColourStart", NumberOperations.WebColour(clsProgColourStart))
        IniFile.WriteIni("FormattingOptions", "ProgressBarColourEnd", NumberOperations.WebColour(clsProgColourEnd))

        IniFile.WriteIni("Options", "ListColourKnownMet", clsColouredKnownMet)
        IniFile.WriteIni("Options", "ListColourClientsMet", clsColouredClientsMet)
        IniFile.WriteIni("Options", "ListColourDownloads", clsColouredDownloads)

        IniFile.WriteIni("Options", "OutputSfvAutomaticCrcGeneration", clsOutputSfvAutomatic)
        IniFile.WriteIni("Options", "OutputSfvSelectedEntriesOnly", clsOutputSfvSelected)
        IniFile.WriteIni("Options", "OutputSfvMode", clsOutputSfvMode)

        'size and pos
        IniFile.WriteIni("Window", "WindowState", CInt(Form1.DefInstance.WindowState))
        IniFile.WriteIni("Window", "Top", Form1.DefInstance.Top)
        IniFile.WriteIni("Window", "Left", Form1.DefInstance.Left)
        IniFile.WriteIni("Window", "Height", Form1.DefInstance.Height)
        IniFile.WriteIni("Window", "Width", Form1.DefInstance.Width)

        'other window sizes
        IniFile.WriteIniSubForm("SubWindows", "AboutBox", FrmDetailsAbout)
        IniFile.WriteIniSubForm("SubWindows", "KnownMetMerger", FrmDetailsKnownMetMerger)
        IniFile.WriteIniSubForm("SubWindows", "PartMetTools", FrmDetailsPartInfo)
        IniFile.WriteIniSubForm("SubWindows", "KnownMetChecksums", FrmDetailsChecksum)

        'listview settings
        IniFile.WriteIni("ListViews", "Server", GetColumnWidths(Form1.DefInstance.LvServer))
        IniFile.WriteIni("ListViews", "EmFriends", GetColumnWidths(Form1.DefInstance.LvFriends))
        IniFile.WriteIni("ListViews", "KnownFiles", GetColumnWidths(Form1.DefInstance.LvKnownFiles))
        IniFile.WriteIni("ListViews", "Clients", GetColumnWidths(Form1.DefInstance.LvClients))
        IniFile.WriteIni("ListViews", "Downloads", GetColumnWidths(Form1.DefInstance.LvDownLoads))
        IniFile.WriteIni("ListViews", "IpFilter", GetColumnWidths(Form1.DefInstance.LvIpFilter))

        'file format popups
        Dim count As Integer
        Dim PrevCount As Integer
        ' The count is written first, then items under keys 1 through PrevCount, with key n taking
        ' Items(n - 1). This mirrors the 1-based loop in LoadPrefs, so saved key 1 is the first
        ' item.
        PrevCount = Previewer.ItemCount
        IniFile.WriteIni("Previewers", "Count", PrevCount)
        For count = 1 To PrevCount
            IniFile.WriteIniPreviewer(count, Previewer.Items(count - 1))
        Next
    End Sub

    '-----------------------------------------------------
    '2 main UI Pref functions.. for saving and loading UI settings.

    'CALLED BY SavePrefs
    'gets widths from listview for use when saving prefs
    Private Function GetColumnWidths(ByVal LvControl As ListView) As String
        'loop and recreate a string delimted by |
        'return it.
        Dim count As Integer
        Dim Colstring As String

        For count = 0 To LvControl.Columns.Count - 1
            ' Every width is followed by "|". For example, columns of 100 and 50 give "100|50|",
            ' which ends in a separator.
            Colstring = Colstring & LvControl.Columns(count).Width & "|"
        Next count
        Return Colstring
    End Function

    'CALLED BY LoadPrefs
    'set widths of a lvcontrol from the stored prefs
    Private Sub SetColumnWidths(ByVal LvControl As ListView, ByVal WidthString As String)
        'read the prefs
        'recreate the listview widths
        If WidthString Is Nothing Then Exit Sub

        Dim count As Integer

        Dim tmp() As String
        'Gets widths and sets them
        tmp = WidthString.Split(CChar("|"))
        ' Widths are matched to columns by position, so the string must hold at least one width
        ' per column, in column order. With "100|50|", splitting gives "100", "50" and an empty
        ' last token; a two-column list view reads only the first two, so the trailing empty token
        ' is never used.
        For count = 0 To LvControl.Columns.Count - 1
            LvControl.Columns(count).Width = CInt(tmp(count))
        Next
    End Sub
End Class
