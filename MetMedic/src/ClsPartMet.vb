' Keeps an in-memory list of ClsPartMetRecord objects read from .part.met files and turns each one
' into a ListViewItem row. LoadfromDir is the main entry point. It can first rename .part.met.bak
' files for .part files that have no met, then reads Category.ini into CategoryList, then passes
' each met path to LoadfromFile, which appends the record when its own LoadfromFile returns 0. A
' record's position in PartMetList is its DatabaseId, which the indexer, GetListViewItem (in the
' row's Tag) and WriteToFile all use; RemoveItem shifts every later id down by one. Loading only
' appends, so Clear must come first when reloading.
Option Strict Off
Option Explicit On
Public Class ClsPartMet
    ''' <summary>
    ''' The numbers do not follow rank: VeryLow is 4 and Low is 0, so priorities must be compared by
    ''' name, never by numeric order.
    ''' </summary>
    Public Enum DownloadPriority
        VeryLow = 4
        Low = 0
        Normal = 1
        High = 2
        VeryHigh = 3
        AutoMatic = 5
    End Enum

    ''' <summary>
    ''' These values are the ones ReadCatagories returns; 0 (NoError) is the success case
    ''' LoadfromDir tests for.
    ''' </summary>
    Public Enum CategoryError
        NoError = 0
        FileNotFound = 1
        NoCatagories = 2
    End Enum

    ''' <summary>
    ''' Holds one "Cat#n" section of Category.ini; Color is the integer stored there, read by
    ''' GetListViewItem.
    ''' </summary>
    Structure Catagory
        Dim Title As String
        Dim Incoming As String
        Dim Comment As String
        Dim Color As Integer
    End Structure

    Structure Gap
        Dim Start As Integer
        Dim Finish As Integer
        Dim Extra As String
    End Structure

    ''' <summary>
    ''' Each entry is a ClsPartMetRecord, and its index is the DatabaseId that every other member
    ''' takes.
    ''' </summary>
    Public PartMetList As New ArrayList
    Public Sub New(Optional ByVal IsPartMet As Boolean = False)
    End Sub
    Public Sub AddItem(ByVal Item As ClsPartMetRecord, Optional ByVal DontProcess As Boolean = False)
        'ByVal DontProcess does nothing atm tho...i think.
        PartMetList.Add(Item)
    End Sub
    ''' <summary>
    ''' RemoveAt closes the gap, so after removing id 1 from ids 0..3 the old id 2 becomes 1, and
    ''' any ListViewItem Tag still holding 2 now points at another record.
    ''' </summary>
    Public Sub RemoveItem(ByVal DatabaseId As Integer)
        PartMetList.RemoveAt(DatabaseId)
    End Sub
    Public Sub Clear()
        PartMetList = New ArrayList
    End Sub
    ''' <summary>
    ''' The order of the SubItems.Add calls below fixes which column each value lands in, so
    ''' inserting or moving one shifts every later column.
    ''' </summary>
    Public Function GetListViewItem(ByVal DatabaseId As Integer) As ListViewItem
        'Returns partmet.  Totally tweekable.. incl, ordering and formatting.
        'Child Items (parts/gaps/tags) have to be encorporated in by hand. ;)
        Dim x As Integer
        Dim PM As ClsPartMetRecord = PartMetList(DatabaseId)
        Dim TmpLi As New ListViewItem
        ' Any exception here, such as a Catagory index outside CategoryList, is swallowed and the
        ' row keeps its default colour.
        If CatLoaded And Prefs.ListColourDownloads = True Then 'set the colour.. esp on loadup
            Try
                ' A Category.ini colour has no alpha byte, so it is made opaque.
                TmpLi.ForeColor = Color.FromArgb(255, Color.FromArgb(SwapRB(CategoryList(PM.Catagory).Color)))
            Catch
            End Try
        End If
        TmpLi.Text = PM.FileName
        TmpLi.SubItems.Add(FormatFileSize(PM.FileSize))
        TmpLi.SubItems.Add(FormatFileSize(PM.Transferred))
        ' A record with no real transferred amount gets a percentage worked out from size and
        ' transferred instead: FileSize 200 and Transferred 50 give (100 / 200) * 50 = 25.
        If PM.statTransferredReal > 0 Then
            TmpLi.SubItems.Add(FormatFileSize(PM.statTransferredReal))
            TmpLi.SubItems.Add(Format_Number(PM.statProgress * 100, 2) & "%")
            TmpLi.SubItems.Add(Format_Number(PM.statCompression * 100, 2) & "%")
        Else 'if its a .met being obsrevd by .part.met
            TmpLi.SubItems.Add(0)
            TmpLi.SubItems.Add(Format_Number((100 / PM.FileSize) * PM.Transferred, 2) & "%")
            TmpLi.SubItems.Add(0)
        End If
        TmpLi.SubItems.Add(MetFile.GetDLPriority(PM.DLPriority))
        TmpLi.SubItems.Add(GetClientDownloadStatus(PM.Status))
        TmpLi.SubItems.Add(PM.PartFileName)
        TmpLi.SubItems.Add(x) 'Filesize left!
        TmpLi.Tag = DatabaseId
        ' Unlike the colour step this checks bounds, but slot 0 is never filled by ReadCatagories,
        ' so category 0 gets a Nothing title.
        If CatLoaded = True AndAlso PM.Catagory >= 0 AndAlso PM.Catagory <= CategoryList.GetUpperBound(0) Then
            TmpLi.SubItems.Add(CategoryList(PM.Catagory).Title)
        Else
            TmpLi.SubItems.Add("")
        End If
        TmpLi.SubItems.Add(GetFileType(PM.FileName))
        ' This runs after the category colour, so a missing .part file always shows white on
        ' black, whatever its category.
        If PM.PartFileExists = False And Prefs.ListColourDownloads = True Then
            TmpLi.ForeColor = Color.White
            TmpLi.BackColor = Color.Black
        End If
        Return TmpLi
    End Function

    ''' <summary>
    ''' Filled from index 1 by ReadCatagories; index 0 stays empty.
    ''' </summary>
    Public CategoryList() As ClsPartMet.Catagory
    ''' <summary>
    ''' Set to True by ReadCatagories on success and read by GetListViewItem before it touches
    ''' CategoryList.
    ''' </summary>
    Public CatLoaded As Boolean

    ''' <summary>
    ''' Result is not declared here; it holds the status from ClsPartMetRecord.LoadfromFile, and
    ''' only 0 leads to the record being kept. Nothing is shown to the user on failure.
    ''' </summary>
    Public Sub LoadfromFile(ByVal PartMetFileName As String, Optional ByVal SuppressMsgs As Boolean = False)
        Dim r As New ClsPartMetRecord
        Result = r.LoadfromFile(PartMetFileName)
        If Result = 0 Then
            r.Path = PartMetFileName
            ' The .part file is looked for by joining StripDirFromString of the met path with the
            ' record's PartFileName.
            r.PartFileExists = (IO.File.Exists(MetFile.StripDirFromString(PartMetFileName) & r.PartFileName))
            Me.AddItem(r, False)
        End If
    End Sub
    ''' <summary>
    ''' Always returns a new record, but it is filled and added to the list only when Result ends up
    ''' Yes. On No or Cancel the empty record is returned and the list is unchanged.
    ''' </summary>
    Public Function GetFromFile(ByVal PartMetFileName As String, Optional ByVal SuppressMsgs As Boolean = False) As ClsPartMetRecord
        Dim PartMetVer As Byte
        Dim PartMetCount As Object
        GetFromFile = New ClsPartMetRecord
        Dim PartMetEntry As Integer
        PartMetEntry = FreeFile()
        FileOpen(PartMetEntry, PartMetFileName, OpenMode.Binary, OpenAccess.Read)
        Try
            ' In Binary mode, reading into a Byte takes the single first byte, which is the
            ' version; RipFromFile later carries on from the next position.
            FileGet(PartMetEntry, PartMetVer)
            ' Yes is the default, so a file whose version equals MetVersion.Part is parsed without
            ' a prompt.
            Result = MsgBoxResult.Yes
            Dim tmpString As String
            Select Case PartMetVer
                Case 0
                    tmpString = "Part.met: Note: " & PartMetFileName & " version byte is zero. This could mean this met file is empty (all 0's, or corrupted). Want to try and load anyway?" & ControlChars.CrLf & "Press cancel to suppress these dialogs and take default action (No)."
                    If SuppressMsgs = False Then
                        ' MessageBox.Show returns a DialogResult, whose Yes, No and Cancel values
                        ' equal those of MsgBoxResult, so the comparisons below still hold under
                        ' Option Strict Off.
                        Result = MessageBox.Show(tmpString, "Bleep!", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                    Else : Result = MsgBoxResult.No
                    End If
                    Form1.DefInstance.LogEntry(tmpString, SuppressMsgs, False, "Alert..")
                Case MetVersion.Part 'as intended.
                Case Else
                    tmpString = "Part.met: Note: " & PartMetFileName & " version is unsupported. It may work or may not work. Want to process anyway?" & ControlChars.CrLf & "Press cancel to suppress these dialogs and take default action (No)."
                    If SuppressMsgs = False Then
                        Result = MessageBox.Show(tmpString, "Danger!", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                    Else : Result = MsgBoxResult.No
                    End If
                    Form1.DefInstance.LogEntry(tmpString, True, False, "Alert..")
            End Select
            If Result = MsgBoxResult.Cancel Then
                SuppressMsgs = True
            ElseIf Result = MsgBoxResult.Yes Then
                GetFromFile.RipFromFile(Result, PartMetEntry)
                GetFromFile.Path = PartMetFileName
                GetFromFile.PartFileExists = (IO.File.Exists(MetFile.StripDirFromString(PartMetFileName) & GetFromFile.PartFileName))
                Me.AddItem(GetFromFile, False)
                PartMetCount += 1
            End If
        Finally
            ' Runs even if RipFromFile throws, so the file number from FreeFile is always
            ' released.
            FileClose(PartMetEntry)
        End Try
    End Function


    ''' <summary>
    ''' Records are appended to whatever is already in PartMetList.
    ''' </summary>
    Public Sub LoadfromDir(ByVal PartMetDirectory As String)
        Dim PartPath As String
        Dim PartMetEntry As Integer
        Dim UpperBound As Integer
        Dim PartMets() As String = IO.Directory.GetFiles(PartMetDirectory, "*.part.met")
        Dim CatLoaded As Boolean
        Dim x As Integer
        If Prefs.DownloadsCheckForOrphaned Then
            Dim foundmet As Boolean = False
            Dim parts() As String = IO.Directory.GetFiles(PartMetDirectory, "*.part")
            ' A .part file counts as orphaned only when "<part>.met" is absent and the part is not
            ' empty. For example, "a.part" with no "a.part.met" leads to a check for
            ' "a.part.met.bak".
            For x = 0 To parts.GetUpperBound(0)
                PartPath = parts(x)
                ' The expected met name is the .part path plus ".met".
                Dim PartMetPath As String = parts(x) & ".met"
                foundmet = IO.File.Exists(PartMetPath)
                If foundmet = False And FileLen(PartPath) > 0 Then
                    Dim tmpPartMetBak As String = parts(x) & ".met.bak"
                    If IO.File.Exists(tmpPartMetBak) Then
                        Dim BakpartMetRec As New ClsPartMetRecord
                        Result = BakpartMetRec.LoadfromFile(tmpPartMetBak)
                        If Result = 0 Then
                            ' The sizes must match exactly for the stronger prompt. Otherwise the
                            ' second prompt defaults to No (DefaultButton2). A .bak that fails to
                            ' load is skipped silently.
                            If FileLen(PartPath) = CIntLng(BakpartMetRec.FileSize) Then
                                Result = MsgBox("Metmedic has found an orphaned part.met file : " & PartPath & ControlChars.NewLine & "And has also found a readable part.met.bak file matching its size: " & tmpPartMetBak & ControlChars.NewLine & "Do you want to rename this part.met.bak file automatically, to allow emule to continue its downloading? There is a chance, a slim one, that this is not the correct part.met file for this part, but what else are you going to do with it? Rename?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Look what i found")
                                If Result = MsgBoxResult.Yes Then
                                    IO.File.Move(tmpPartMetBak, PartMetPath)
                                    ' This grows the array by one so the renamed met is loaded
                                    ' below. With no mets found, GetUpperBound gives -1, so size
                                    ' is 0 and the array gets its first slot.
                                    Dim size As Integer = PartMets.GetUpperBound(0) + 1
                                    ReDim Preserve PartMets(size)
                                    PartMets(size) = PartMetPath
                                End If
                            Else
                                Result = MsgBox("Metmedic has found an orphaned part.met file : " & PartPath & ControlChars.NewLine & "And has also found a readable part.met.bak file matching its name (NOT size): " & tmpPartMetBak & ControlChars.NewLine & "Do you want to rename this part.met.bak file automatically, to allow emule to continue its downloading? There is a moderate chance that this is not the correct part.met file for this part, but what else are you going to do with it? Rename?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Look what i found")
                                If Result = MsgBoxResult.Yes Then
                                    IO.File.Move(tmpPartMetBak, PartMetPath)
                                    Dim size As Integer = PartMets.GetUpperBound(0) + 1
                                    ReDim Preserve PartMets(size)
                                    PartMets(size) = PartMetPath
                                End If
                            End If
                        End If
                    Else
                        Result = MsgBox("Metmedic has found an orphaned part.met file : " & PartPath & ControlChars.NewLine & "But can find no matching part.met files. This could be either a lost download, or a finished download." & ControlChars.NewLine & "If its a lost download, then youll need to recover it using the repair window.. I cant do it automatically because it needs a new part.met file." & ControlChars.NewLine & "If its a finished download, and youve recently finished a download but dont know where it is, try renaming this file to that filename.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Look what i found")
                    End If
                End If
            Next
        End If
        UpperBound = PartMets.GetUpperBound(0)
        If UpperBound < 0 Then
            Result = MsgBox("No .part.met files were found. You were supposed to locate the Partial Temporary folder for emule. Try again.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Dang.")
            Form1.DefInstance.LogEntry("Part.met: No .part.met files found..", True, False, "Alert..")
        Else
            Form1.DefInstance.LogEntry("Part.met: Attempting to load Category.ini..", True, False, "Alert..")
            ' The folder path is concatenated directly, so it must end with a separator.
            ' ReadCatagories also sets the CatLoaded field itself on success.
            Result = Me.ReadCatagories(Prefs.PathEmulesConfigFolder & "Category.ini")
            If Result = CategoryError.NoError Then
                Form1.DefInstance.LogEntry("Part.met: Category.ini loaded ok.", True, False, "Alert..")
                CatLoaded = True
            Else
                Form1.DefInstance.LogEntry("Part.met: Category.ini not loaded.", True, False, "Alert..")
                CatLoaded = False
            End If
            Form1.DefInstance.LogEntry("Part.met: Parsing .part.met files..", True, False, "Alert..")
            PartMetEntry = FreeFile()
            For x = 0 To UpperBound
                Me.LoadfromFile(PartMets(x))
            Next
        End If
    End Sub
    Public Sub SetPartFileName(ByVal PartFileName As String, ByVal DatabaseId As Integer)
        ' ListCount is the highest index, not the count, so <= ListCount accepts exactly the valid
        ' ids; with 3 records that is 0..2.
        If DatabaseId >= 0 And DatabaseId <= Me.ListCount Then
            PartMetList(DatabaseId).PartFileName = PartFileName
        End If
    End Sub
    ''' <summary>
    ''' When no file name is given, the record's own Path (set at load time) is overwritten.
    ''' </summary>
    Public Sub WriteToFile(ByVal DatabaseId As Integer, Optional ByVal PartMetFileName As String = "")
        Dim PartMetFileId As Integer
        PartMetFileId = FreeFile()
        If PartMetFileName.Length = 0 Then
            ' Binary mode with default access opens for read and write without truncating, so an
            ' existing file keeps any bytes beyond what is written here.
            FileOpen(PartMetFileId, PartMetList(DatabaseId).Path, OpenMode.Binary, OpenAccess.Default)
        Else
            FileOpen(PartMetFileId, PartMetFileName, OpenMode.Binary, OpenAccess.Default)
        End If
        ' The version byte is written first, and the record then writes its body right after it,
        ' matching the layout GetFromFile reads.
        FilePut(PartMetFileId, CType(MetVersion.Part, Byte))
        PartMetList.Item(DatabaseId).WritetoFile(PartMetFileId)
        FileClose(PartMetFileId)

    End Sub
    ''' <summary>
    ''' Same as the id-based overload, but for a record that need not be in PartMetList.
    ''' </summary>
    Public Sub WriteToFile(ByVal PartMetEntryToWrite As ClsPartMetRecord, Optional ByVal PartMetFileName As String = "")
        Dim PartMetFileId As Integer
        PartMetFileId = FreeFile()
        If PartMetFileName.Length = 0 Then
            FileOpen(PartMetFileId, PartMetEntryToWrite.Path, OpenMode.Binary, OpenAccess.Default)
        Else
            FileOpen(PartMetFileId, PartMetFileName, OpenMode.Binary, OpenAccess.Default)
        End If
        FilePut(PartMetFileId, CType(MetVersion.Part, Byte))
        PartMetEntryToWrite.WriteToFile(PartMetFileId)
        FileClose(PartMetFileId)
    End Sub
    ''' <summary>
    ''' Returns a CategoryError value. A missing Count key reads as 0 and is treated like a file
    ''' with no categories. On failure CategoryList and CatLoaded keep their previous values.
    ''' </summary>
    Private Function ReadCatagories(ByVal Filename As String) As Integer
        Dim CatCount, Cat As Integer
        Dim CatName As String = New String(Chr(0), 255)
        Dim CatHeader As String
        If IO.File.Exists(Filename) = False Then
            If IniVerbose Then Form1.DefInstance.LogEntry("ReadCatagories: File cannot be found: " & Filename, True, False, "Alert..")
            Return CategoryError.FileNotFound
        End If
        CatCount = IniFile.ReadIniIntExternal(Filename, "General", "Count", 0)
        If CatCount = 0 Then
            If IniVerbose Then Form1.DefInstance.LogEntry("ReadCatagories: File found but no catagories. ", True, False, "Alert..")
            Return CategoryError.NoCatagories
        End If
        ' ReDim takes the upper bound, so Count=2 gives slots 0..2, and sections "Cat#1" and
        ' "Cat#2" fill slots 1 and 2.
        ReDim CategoryList(CatCount)
        For Cat = 1 To CatCount
            CatHeader = "Cat#" & CStr(Cat)
            CategoryList(Cat).Title = IniFile.ReadIniStringExternal(Filename, CatHeader, "Title", "")
            CategoryList(Cat).Incoming = IniFile.ReadIniStringExternal(Filename, CatHeader, "Incoming", "")
            CategoryList(Cat).Comment = IniFile.ReadIniStringExternal(Filename, CatHeader, "Comment", "")
            CategoryList(Cat).Color = IniFile.ReadIniIntExternal(Filename, CatHeader, "Color", 0)
            If IniVerbose Then Form1.DefInstance.LogEntry("ReadCatagories: Read: " & CategoryList(Cat).Title, True, False, "Alert..")
        Next Cat
        If IniVerbose Then Form1.DefInstance.LogEntry("ReadCatagories: " & CatCount.ToString & " Cats loaded.", True, False, "Alert..")
        CatLoaded = True
        Return 0
    End Function

    Default Public Property Item(ByVal DatabaseId As Integer) As ClsPartMetRecord
        Get
            ' Returns Nothing for an out-of-range id instead of throwing. The setter has no such
            ' check, so ArrayList throws there instead.
            If DatabaseId < 0 Or DatabaseId > Me.ListCount Then Return Nothing
            Return CType(PartMetList.Item(DatabaseId), ClsPartMetRecord)
        End Get
        Set(ByVal Value As ClsPartMetRecord)
            PartMetList.Item(DatabaseId) = Value
        End Set
    End Property
    Public Property LastItem() As ClsPartMetRecord
        Get
            ' Uses ListCount as the last index; on an empty list that is -1 and ArrayList throws.
            Return CType(PartMetList(Me.ListCount), ClsPartMetRecord)
        End Get
        Set(ByVal Value As ClsPartMetRecord)
            PartMetList(Me.ListCount) = Value
        End Set
    End Property
    Public ReadOnly Property ListCount() As Integer
        Get
            ' One less than the number of records, so -1 when empty; RealCount gives the actual
            ' count.
            Return Me.PartMetList.Count - 1
        End Get
    End Property
    Public ReadOnly Property RealCount() As Integer
        Get
            Return Me.PartMetList.Count
        End Get
    End Property
End Class
