''' <summary>
''' Keeps known-file records in KnownMetList and their database ids in KnownIndexList, position for
''' position, so an id is turned into a list position with KnownIndexList.IndexOf.
''' </summary>
Public Class ClsKnownMerge
    Public KnownMetList As ArrayList
    Public KnownIndexList As ArrayList
    Private UniqueIndex As Integer
    Private SharedDirList() As String
    Private SharedDirFileList() As String
    Private clsMergeDupes As Boolean = False

    Private clsIterator As Integer = 0

#Region " Properties "
    ''' <summary>
    ''' Takes a database id, not a list position; an unknown id makes IndexOf return -1, and the
    ''' getter then returns Nothing.
    ''' </summary>
    Default Public Property Item(ByVal DatabaseId As Integer) As clsKnownMetRecord
        Get
            DatabaseId = KnownIndexList.IndexOf(DatabaseId)
            If DatabaseId < 0 Or DatabaseId > ListCount Then Return Nothing
            Return CType(KnownMetList(DatabaseId), clsKnownMetRecord)
        End Get
        Set(ByVal Value As clsKnownMetRecord)
            DatabaseId = KnownIndexList.IndexOf(DatabaseId)
            KnownMetList(DatabaseId) = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' This is the last valid position, not the number of entries: for 3 records it returns 2, so
    ''' loops run "0 To ListCount".
    ''' </summary>
    Public ReadOnly Property ListCount() As Integer
        Get
            Return KnownMetList.Count() - 1
        End Get
    End Property

    'Returns actual number of entries in list (not correct if icnrease size is used but items are not added Ie: Known.met with higher number given then actual entries volume
    Public ReadOnly Property RealCount() As Integer
        Get
            Return KnownMetList.Count
        End Get
    End Property

    ''' <summary>
    ''' AddItem overwrites this value from the form's checkbox on every call, so a value set here
    ''' holds only until the next add.
    ''' </summary>
    Public Property MergeDupes() As Boolean
        Get
            Return clsMergeDupes
        End Get
        Set(ByVal Value As Boolean)
            clsMergeDupes = Value
        End Set
    End Property

    'Creates a new ClsKnownMerge
    'Initializes the arraylists
    Public Sub New(Optional ByVal IsPartMet As Boolean = False)
        KnownMetList = New ArrayList
        KnownIndexList = New ArrayList
    End Sub

    'Increases the capacity of the arraylist (use for performance increase). 
    'Does not let the arraylist shrink from it's current capacity size.
    Public Sub IncreaseSize(ByVal Number As Integer)
        KnownMetList.Capacity = KnownMetList.Capacity + Number
    End Sub

    'Will add the item to the list, all arraylists will be in sync due to this sub
    'saveknownmet can be used to save Known.met anytime after ListBoxPopulate is used
    Public Sub AddItem(ByVal Item As clsKnownMetRecord)
        Dim KnownKey As Integer = 0
        Dim TempParentCol As Collection
        Dim Found As Boolean
        Dim KnownMetTemp As New clsKnownMetRecord

        Dim SharedDirGrabPos As Integer = 0
        ' Read on each add, so the checkbox state at the time of each add decides whether
        ' duplicates are merged.
        clsMergeDupes = Form1.DefInstance.chkDupeMerge.Checked

        ' Every existing entry is compared, so loading n records costs about n*n/2 comparisons,
        ' and every entry with the same hash is updated, not just the first.
        For KnownKey = 0 To ListCount()
            'Looping through the list, comparing the entries to the current one
            'Comparing to see if user is adding an entry already in the list
            KnownMetTemp = KnownMetList.Item(KnownKey)
            'If the hashes are the same.. mark the entries as dupes and update the original in the list
            If String.Compare(Item.Hash, KnownMetTemp.Hash) = 0 Then
                'ok, now we need to verify if they are full duplicates, or just two files with the same hash
                'if full dups then easy, we keep one or the other with the biggest stats numbers
                'if the hash matches but the timestamp is different, we make the new file a "dupe/duplicate" of the original
                'if the hash matches but the path/filepart is different, we make the "dupe/duplicate" a non-existing file
                If clsMergeDupes = True Then Found = True
                ' The hash already matched here, so this tests for the same path and file name as
                ' well.
                If KnownMetTemp.Path = Item.Path And KnownMetTemp.Hash = Item.Hash And KnownMetTemp.FileName = Item.FileName Then
                    Found = True
                    'we're a full duplicate. . but the times can be different
                    If clsMergeDupes = True Then
                        ' The swap leaves the later of the two times on the entry that stays in
                        ' the list.
                        If Item.time > KnownMetTemp.time Then
                            'Switch times.. just to be nice
                            SwapTime(KnownMetTemp, Item)
                        End If
                        
                        'only keep one file entry
                        Item.Path = ""
                        ' The incoming record is never added when its hash is found, so only
                        ' changes made to KnownMetTemp survive in the list.
                        Item.FileExists = False
                    End If

                    'This should only occur 99% of the time when are combining known.mets from different sources and do not merge dupes together
                    KnownMetTemp.HasDupes = True
                    Item.IsDupe = True
                    Form1.DefInstance.LogEntry("ClsKnownMerge.AddItem: Odd Dupe Found. Matched hash, filename, timestamp, path. Setting it as a missing dupe of an existing file. " & Item.FileName, True, False, "Alert..")
                Else
                    'we're not a complete sub-dupe. . . we have different path&filename(different lcoation on hdd) and/or time, need to classify as separte item
                    'if both files don't exist anymore, mark them as missing dupes
                    'if only the new one exists, make the original exist


                    If KnownMetTemp.FileExists = False And Item.FileExists = False Then
                        'need to mark them both as missing dupes
                        'don't need to load missing dupes if they're not from new import source (since they will be the same, will just add statistics to it)
                        KnownMetTemp.MissingHasDupes = True
                        Item.MissingIsDupe = True
                    ElseIf KnownMetTemp.FileExists = False And Item.FileExists = True Then
                        'original was missing, dupe exists, make the original exist then
                        If clsMergeDupes = True Then
                            KnownMetTemp.Path = Item.Path
                            If Item.time > KnownMetTemp.time Then
                                SwapTime(KnownMetTemp, Item)
                            End If
                            KnownMetTemp.FileExists = True

                            'mark the other as missing
                            Item.Path = ""
                            Item.FileExists = False
                        End If

                        KnownMetTemp.MissingHasDupes = False
                        KnownMetTemp.MissingIsDupe = False
                        KnownMetTemp.HasDupes = True
                        KnownMetTemp.IsDupe = False
                        Item.IsDupe = True
                    ElseIf Not (KnownMetTemp.FileExists And Item.FileExists) Then
                        'original exists, dupe is missing, just mark them
                        KnownMetTemp.HasDupes = True
                        Item.IsDupe = True
                    End If
                End If

                ' Stats are summed into the kept entry only when merging, e.g. requested 3 + 5
                ' gives 8 on the entry that stays.
                If clsMergeDupes = True Then
                    'Both files are dupes, keeping 1, so combine their stats here

                    KnownMetTemp.statAccepted = KnownMetTemp.statAccepted + Item.statAccepted
                    KnownMetTemp.statRequested = KnownMetTemp.statRequested + Item.statRequested
                    KnownMetTemp.statTransferred = KnownMetTemp.statTransferred + Item.statTransferred
                End If
                KnownMetList(KnownKey) = KnownMetTemp

            End If
        Next KnownKey
        ' Only a record not taken into an existing entry gets a new id and a slot; both lists are
        ' appended together so position k in one still matches position k in the other.
        If Not Found Then

            TempParentCol = New Collection
            ' Ids start at 1 and only ever increase; Clear does not reset UniqueIndex, so ids are
            ' not reused after a reload.
            UniqueIndex = UniqueIndex + 1
            KnownIndexList.Add(UniqueIndex)
            Dim RealIndex As Integer = KnownMetList.Count
            KnownMetList.Add(Item)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the record behind an id and returns the one it held before.
    ''' </summary>
    Public Function SwapItem(ByVal DatabaseId As Integer, ByVal KnownMetItem As clsKnownMetRecord) As clsKnownMetRecord
        DatabaseId = KnownIndexList.IndexOf(DatabaseId)
        Dim ReturnRecord As clsKnownMetRecord = KnownMetList(DatabaseId)
        KnownMetList(DatabaseId) = KnownMetItem
        Return ReturnRecord
    End Function

    ''' <summary>
    ''' Removes from both lists at the same position so they stay aligned.
    ''' </summary>
    Public Function RemoveItem(ByVal DatabaseId As Integer)
        DatabaseId = KnownIndexList.IndexOf(DatabaseId)
        KnownMetList.RemoveAt(DatabaseId)
        KnownIndexList.RemoveAt(DatabaseId)
    End Function

    Public Function GetHash(ByVal DatabaseId As Integer)
        DatabaseId = KnownIndexList.IndexOf(DatabaseId)
        Return KnownMetList(DatabaseId).hash
    End Function


    Private Function SwapTime(ByRef KnownMet1 As clsKnownMetRecord, ByRef KnownMet2 As clsKnownMetRecord)
        Dim TempTime As Integer
        TempTime = KnownMet1.time
        KnownMet1.time = KnownMet2.time
        KnownMet2.time = TempTime
    End Function

    Public Sub Clear()
        KnownMetList = New ArrayList
        KnownIndexList = New ArrayList
    End Sub

    ''' <summary>
    ''' Row tags hold database ids; the row is replaced at the same position so the view keeps its
    ''' order.
    ''' </summary>
    Public Sub RefreshListviewItem(ByVal DatabaseId As Integer, ByVal KnownMetListView As ListView)
        Dim ListIndex As Integer = KnownIndexList.IndexOf(DatabaseId)
        Dim i As Integer
        Dim FoundCount As Boolean
        Dim Count As Integer = 0

        If ListIndex < 0 Or ListIndex > ListCount Then
            Form1.DefInstance.LogEntry("ClsKnownMerge.RefreshListviewItem: Passed database id was out of database bounds.", True, False, "Alert..")
            Return
        End If

        For i = 0 To KnownMetListView.Items.Count - 1
            If DatabaseId = KnownMetListView.Items(i).Tag Then
                FoundCount = True
                Exit For
            End If
        Next i
        If Not FoundCount Then
            Form1.DefInstance.LogEntry("clsKnownMet.RefreshListviewItem: Desired database item was not in the list..", True, False, "Alert..")
            Return
        End If

        ' i is still the matching row here because the loop left through Exit For.
        KnownMetListView.Items.RemoveAt(i)
        KnownMetListView.Items.Insert(i, _
                                      GetListViewItem4MM(DatabaseId))
        Return
    End Sub


    'Builds the listview item for the given database id
    Public Function GetListViewItem4MM(ByVal DatabaseIdnew As Integer) As ListViewItem
        Dim PassedIndex As Integer = 0

        PassedIndex = KnownIndexList.IndexOf(DatabaseIdnew)
        ' The row's Tag carries the database id, and SaveFile and SplitFile read it back to find
        ' the record.
        Dim NewItem As ListViewItem = KnownMetList(PassedIndex).GetListViewItemSmall()
        NewItem.SubItems.Add(CStr(KnownIndexList.Item(PassedIndex)))
        NewItem.Tag = KnownIndexList.Item(PassedIndex)

        Return NewItem
    End Function
    ''' <summary>
    ''' Takes a list position, not a database id.
    ''' </summary>
    Public Function GetDatabaseTag(ByVal ListIndex As Integer) As Integer
        Return KnownIndexList.Item(ListIndex)
    End Function

    Public Sub LoadFile(ByVal Filename As String)
        Dim BinaryID As Integer
        Dim Known, Share As Integer
        Dim KnownMetRecord As clsKnownMetRecord
        Dim EntryCount As Integer
        Dim error_Renamed As Integer
        Dim FileVersion As Byte
        Dim SharedDirString As String
        Dim MsgBoxStyle As MsgBoxStyle
        Dim ShareList() As String = New String() {}

        If Not System.IO.File.Exists(Filename) Then
            Exit Sub
        End If

        ' The shared folders are collected before the list is cleared, so records can be matched
        ' to files on disk as they are read.
        SharedDirList = GrabSharedDirs()
        SharedDirString = ""
        ReDim SharedDirFileList(0)
        ' Skips the scan when GrabSharedDirs gave back a single empty entry.
        If SharedDirList.GetUpperBound(0) > 0 Or SharedDirList(0) <> Nothing Then
            For Share = 0 To SharedDirList.GetUpperBound(0)
                Try
                    ' Folder listings are joined with "|" and a trailing "|", so the Split below
                    ' always ends in one empty element.
                    SharedDirString = SharedDirString & Join(System.IO.Directory.GetFiles(SharedDirList(Share)), "|") & "|"
                Catch
                    Form1.DefInstance.LogEntry("ClsKnownMet.LoadFile: Failed to retreieve file list from folder in shareddirs.dat: " & SharedDirList(Share) & vbCrLf & _
                                               "This may result in file rehashing if you process and save your known.met.", True, False, "Alert..")
                End Try
            Next Share

            'Contains the file list of what was with the Shared Directory List
            SharedDirFileList = Split(SharedDirString, "|")
            ShareList = Split(SharedDirString, "|")
        End If

        SharedDirString = ""
        ' LoadFile replaces the current list; AppendFile skips this and merges into it through
        ' AddItem.
        Clear()
        BinaryID = FreeFile()
        FileOpen(BinaryID, Filename, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        Try
            ' The file starts with one version byte, then a 4-byte Integer count of entries, then the
            ' records.
            FileGet(BinaryID, FileVersion)
            ' Any version other than 14 can still be read if the user answers Yes.
            If FileVersion <> MetVersion.Known Then
                error_Renamed = MsgBox("ClsKnownMet.LoadFile: Known.met version (" & FileVersion & ") is unsupported. Email it to AlriRix and he'll have a look. Want to try and load it anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Damn")
                If error_Renamed = MsgBoxResult.No Then FileClose(New Integer() {BinaryID}) : Exit Sub
            End If

            FileGet(BinaryID, EntryCount)

            IncreaseSize(EntryCount + 1)
            Dim housPercentage As Single
            Dim NewItem As ListViewItem
            ProgressBar.InitProgressBar(Nothing)
            ' With a count of 0 the loop does not run and the list stays empty.
            For Known = 1 To EntryCount
                housPercentage = Known * (1.0 / EntryCount)
                ProgressBar.UpdateProgressBar(housPercentage)

                KnownMetRecord = New clsKnownMetRecord()
                KnownMetRecord.RipFromFile(error_Renamed, True, BinaryID)
                ' The records added before the failing one stay in the list.
                If error_Renamed <> 0 Then
                    error_Renamed = MsgBox("ClsKnownMet.LoadFile: RipKnownMetSection reported an error reading an entry from the file.. Will halt the process")
                    FileClose(New Integer() {BinaryID})
                    Exit Sub
                End If

                For Share = 0 To ShareList.GetUpperBound(0)
                    ' Matching is by file name only; when the same name is in several shared folders,
                    ' the first listed folder gives the path.
                    If KnownMetRecord.FileName = System.IO.Path.GetFileName(ShareList(Share)) Then
                        ' The stored path always ends in a separator (a backslash on Windows).
                        KnownMetRecord.Path = System.IO.Path.GetDirectoryName(ShareList(Share)) & System.IO.Path.DirectorySeparatorChar
                        KnownMetRecord.FileExists = True
                        Exit For
                    End If
                Next Share

            
                ' Progress runs from 1/EntryCount up to 1.
                housPercentage = Known / EntryCount
                ProgressBar.UpdateProgressBar(housPercentage)

                AddItem(KnownMetRecord)
            Next Known
        Catch
            FileClose(New Integer() {BinaryID})
            Throw
        End Try
        FileClose(New Integer() {BinaryID})
    End Sub

    Public Sub AppendFile(ByVal Filename As String)
        Dim BinaryID As Integer
        Dim Known, Share As Integer
        Dim KnownMetRecord As clsKnownMetRecord
        Dim EntryCount As Integer
        Dim error_Renamed As Integer
        Dim FileVersion As Byte
        Dim SharedDirString As String
        Dim MsgBoxStyle As MsgBoxStyle
        Dim ShareList() As String = New String() {}

        If Not System.IO.File.Exists(Filename) Then
            Exit Sub
        End If

        SharedDirList = GrabSharedDirs()
        SharedDirString = ""
        ReDim SharedDirFileList(0)
        If SharedDirList.GetUpperBound(0) > 0 Or SharedDirList(0) <> Nothing Then
            For Share = 0 To SharedDirList.GetUpperBound(0)
                Try
                    SharedDirString = SharedDirString & Join(System.IO.Directory.GetFiles(SharedDirList(Share)), "|") & "|"
                Catch
                    Form1.DefInstance.LogEntry("Known.met: Failed to retreieve file list from folder in shareddirs.dat: " & SharedDirList(Share) & vbCrLf & _
                                               "This may result in file rehashing if you process and save your known.met.", True, False, "Alert..")

                End Try
            Next Share

            'Contains the file list of what was with the Shared Directory List
            SharedDirFileList = Split(SharedDirString, "|")
            ShareList = Split(SharedDirString, "|")
        End If

        BinaryID = FreeFile()
        FileOpen(BinaryID, Filename, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        FileGet(BinaryID, FileVersion)
        If FileVersion <> MetVersion.Known Then
            error_Renamed = MsgBox("Known.met version (" & FileVersion & ") is unsupported. Email it to AlriRix and he'll have a look. Want to try and load it anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Damn")
            If error_Renamed = MsgBoxResult.No Then FileClose(New Integer() {BinaryID}) : Exit Sub
        End If

        FileGet(BinaryID, EntryCount)

        ' Capacity grows by the new count on top of what the list already holds.
        IncreaseSize(EntryCount + 1)
        Dim Percentage As Single
        ProgressBar.InitProgressBar(Nothing)
        For Known = 1 To EntryCount
            Percentage = Known * (1.0 / EntryCount)
            ProgressBar.UpdateProgressBar(Percentage)

            KnownMetRecord = New clsKnownMetRecord()
            KnownMetRecord.RipFromFile(error_Renamed, True, BinaryID)

            
            If error_Renamed <> 0 Then
                error_Renamed = MsgBox("ClsKnownMet.Load: RipKnownMetSection reported an error reading an entry from the file.. Will halt the process")
                FileClose(New Integer() {BinaryID})
                Exit Sub
            End If

            'now we have the KnownMet record.. see if they have the file
            For Share = 0 To ShareList.GetUpperBound(0)
                If KnownMetRecord.FileName = System.IO.Path.GetFileName(ShareList(Share)) Then
                    KnownMetRecord.Path = System.IO.Path.GetDirectoryName(ShareList(Share)) & System.IO.Path.DirectorySeparatorChar
                    KnownMetRecord.FileExists = True
                    Exit For
                End If
            Next Share


            AddItem(KnownMetRecord)
        Next Known
        FileClose(New Integer() {BinaryID})
    End Sub


    Public Sub SaveFile(ByVal Filename As String, ByVal ListViewControl As Windows.Forms.ListView)
        Dim BinaryID As Integer
        Dim SharedDir As Integer
        Dim i As Integer
        Dim Actual As Integer
        Dim ListViewEnd As Integer

        ' Never overwrites an existing file.
        If System.IO.File.Exists(Filename) Then
            Form1.DefInstance.LogEntry("ClsKnownMet.SaveFile: File exists, was not deleted/backed up.", True, False, "Alert..")
            Exit Sub
        End If

        BinaryID = FreeFile()
        ListViewEnd = ListViewControl.Items.Count - 1
        FileOpen(BinaryID, Filename, OpenMode.Binary _
                    )
        FilePut(BinaryID, CByte(MetVersion.Known))
        'For comp reasons : for file follows, can't use null ("null" type also defined as VT_NULL so can't use it either)
        FilePut(BinaryID, ListViewEnd + 1)
        Dim Percentage As Single
        ProgressBar.InitProgressBar(Nothing)
        For i = 0 To ListViewEnd
            Percentage = i * (1.0 / ListViewEnd)
            ProgressBar.UpdateProgressBar(Percentage)

            ' The row's Tag is a database id, looked up through the default Item property.
            Actual = ListViewControl.Items(i).Tag
            Me.Item(Actual).WriteToFile(BinaryID)

            Percentage = i / ListViewEnd
            ProgressBar.UpdateProgressBar(Percentage)
        Next i

        FileClose(New Integer() {BinaryID})

        ' After the loop, i equals ListViewEnd + 1, the number of records written.
        Form1.DefInstance.LogEntry("Known.met: Known.met file saved! It contained " & i & " entries.", True, False, "Alert..")
    End Sub

    Public Sub SplitFile(ByVal FileName4FoundItems As String, ByVal FileName4MissingItems As String)
        Dim BinaryID4Found As Integer
        Dim BinaryID4Missing As Integer
        Dim SharedDir As Integer
        Dim FoundItemCount As Integer
        Dim MissingItemCounter As Integer
        Dim i As Integer
        Dim Actual As Integer
        Dim ListViewEnd As Integer

        ' Nothing is written unless neither target file exists.
        If System.IO.File.Exists(FileName4FoundItems) Or System.IO.File.Exists(FileName4MissingItems) Then
            Form1.DefInstance.LogEntry("ClsKnownMet.SaveFile: File exists, was not deleted/backed up.", True, False, "Alert..")
            Exit Sub
        End If

        ListViewEnd = Form1.DefInstance.LvKnownFiles.Items.Count - 1

        BinaryID4Found = FreeFile()
        FileOpen(BinaryID4Found, FileName4FoundItems, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
        FilePut(BinaryID4Found, CByte(MetVersion.Known))
        'For comp reasons : for file follows, can't use null ("null" type also defined as VT_NULL so can't use it either)
        'Fill in the amount followings, but leave the position the same
        'Need to reset number of entries, only writing "found items to this file"
        FilePut(BinaryID4Found, 0)

        Dim Percentage As Single
        ProgressBar.InitProgressBar(Nothing)
        For i = 0 To ListViewEnd
            Percentage = i / ListViewEnd
            ProgressBar.UpdateProgressBar(Percentage)

            Actual = KnownIndexList.IndexOf(Form1.DefInstance.LvKnownFiles.Items(i).Tag)
            If KnownMetList(Actual).FileExists Then
                KnownMetList(Actual).WriteToFile(BinaryID4Found)
                FoundItemCount = FoundItemCount + 1
            End If
        Next i
        ' VB file positions start at 1: the version byte is at 1, so the 4-byte count starts at 2
        ' and is overwritten here.
        Seek(BinaryID4Found, 2)
        FilePut(BinaryID4Found, FoundItemCount)

        FileClose(New Integer() {BinaryID4Found})


        ' A second pass over the same rows writes the records the first pass skipped, so each
        ' record goes to exactly one file.
        BinaryID4Missing = FreeFile()
        FileOpen(BinaryID4Missing, FileName4MissingItems, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
        FilePut(BinaryID4Missing, CByte(MetVersion.Known))
        'For comp reasons : for file follows, can't use null ("null" type also defined as VT_NULL so can't use it either)
        'Fill in the amount followings, but leave the position the same
        'Need to reset number of entries, only writing "missing items to this file"
        FilePut(BinaryID4Missing, 0)

        ProgressBar.InitProgressBar(Nothing)
        For i = 0 To ListViewEnd
            Percentage = i / ListViewEnd
            ProgressBar.UpdateProgressBar(Percentage)

            Actual = KnownIndexList.IndexOf(Form1.DefInstance.LvKnownFiles.Items(i).Tag)
            If Not KnownMetList(Actual).FileExists Then
                KnownMetList(Actual).WriteToFile(BinaryID4Missing)
                MissingItemCounter = MissingItemCounter + 1
            End If
        Next i
        ' Same as above: overwrites the placeholder count at positions 2 to 5.
        Seek(BinaryID4Missing, 2)
        FilePut(BinaryID4Missing, MissingItemCounter)

        FileClose(New Integer() {BinaryID4Missing})


        Form1.DefInstance.LogEntry("Known.met: Known.met files saved! They contain " & FoundItemCount.ToString & " (Found Items) and " & MissingItemCounter.ToString & " (Missing Items)", True, False, "Alert..")
    End Sub

    'This method accesses the clsKnownMetRecord with the index provided by the database id
    'it then assigns the record the crc32 string provided
    'This was created to take the data from hashbacker and import it into this dataclass
    Public Sub SetChecksumCrc(ByVal DatabaseId As Integer, ByVal Crc32String As String)
        DatabaseId = KnownIndexList.IndexOf(DatabaseId)
        If DatabaseId < 0 Or DatabaseId > ListCount Then Return
        KnownMetList(DatabaseId).Crc32 = Crc32String
    End Sub

    'This method accesses the clsKnownMetRecord with the index provided by the database id
    'it then assigns the record the md5 string provided
    'This was created to take the data from hashbacker and import it into this dataclass
    Public Sub SetChecksumMD5(ByVal DatabaseId As Integer, ByVal MD5String As String)
        DatabaseId = KnownIndexList.IndexOf(DatabaseId)
        If DatabaseId < 0 Or DatabaseId > ListCount Then Return
        KnownMetList(DatabaseId).MD5 = MD5String
    End Sub

    'Reads one tag from the open file FileNo into GetTag
    'Returns -1 on success, 0 on an unknown tag type or a read error
    Friend Shared Function ReadTag(ByRef GetTag As clsTag, _
                 Optional ByVal FileNo As Integer = 1) As Integer

        ' Any read exception makes the function return 0.
        Try ' if there is a read error, or out os file error etc.

            With GetTag
                FileGet(FileNo, .Type)

                Select Case GetTag.Type

                    Case 1 ' it's a string  - without length ! so this a particular case, I have an Ident for tags over 1 char
                        ' FileGet reads as many characters as the string already holds, so this
                        ' presets the read to 16 characters.
                        GetTag.String1 = Space(16) ' set a max on the length of string ( value would have been cached in old code)
                        FileGet(FileNo, .String1, , False)

                    Case 2 ' This is for tagnames longer than 1 char (when length is 1 suggests ident)
                        FileGet(FileNo, .Length)
                        ' A length of 1 means the one name byte is an ident, and a length-prefixed
                        ' string value follows it.
                        If GetTag.Length = 1 Then ' then it's an ident and will be "special"
                            FileGet(FileNo, .Ident)
                            GetTag.String1 = ReadString(FileNo)
                            GetTag.IsSpecial = True
                        Else
                            ' Otherwise Length is the name size, read as raw characters, and a
                            ' string value follows.
                            GetTag.String1 = Space(GetTag.Length)
                            FileGet(FileNo, .String1, , False)
                            GetTag.String2 = ReadString(FileNo)
                        End If

                    Case 3
                        FileGet(FileNo, .Length)
                        If GetTag.Length = 1 Then ' then it's an ident and will be "special"
                            FileGet(FileNo, .Ident)
                            FileGet(FileNo, .Dword1)
                            GetTag.IsSpecial = True
                        Else

                            FileGet(FileNo, .Ident)
                            Select Case GetTag.Ident
                                ' For these idents the name bytes after the ident byte number
                                ' Length - 1, followed by the Dword value.
                                Case &H9, &HA, &H70, &H71, &H72 ' then it's special a single TS&
                                    GetTag.String1 = "" ' so cheap way to clear it
                                    GetTag.String1 = Space(GetTag.Length - 1) ' so 5 byte ping
                                    FileGet(FileNo, .String1, , False)
                                    FileGet(FileNo, .Dword1)
                                    GetTag.IsSpecial = True
                                Case Else
                                    ' we're regular file get.. but special
                                    Seek(FileNo, Seek(FileNo) - 1) 'we've read the Ident byte, step back one.
                                    GetTag.String1 = "" ' so cheap way to clear it
                                    GetTag.String1 = Space(GetTag.Length)
                                    FileGet(FileNo, .String1, , False)
                                    FileGet(FileNo, .Dword1)
                            End Select
                        End If

                    Case 4
                        FileGet(FileNo, .Length)
                        ' Type 4 works like type 3 but carries a Float value.
                        If GetTag.Length = 1 Then ' then it's an ident and will be "special"
                            FileGet(FileNo, .Ident)
                            FileGet(FileNo, .Float)
                            GetTag.IsSpecial = True
                        Else

                            GetTag.String1 = "" ' so cheap way to clear it
                            GetTag.String1 = Space(GetTag.Length)
                            FileGet(FileNo, .String1, , False)

                            FileGet(FileNo, .Float)
                        End If

                    ' An unknown type is reported as failure, and the position is left after the
                    ' type byte.
                    Case Else
                        Return 0

                End Select

            End With

            ' no longer really needed as String1 should always end up as a string return. 
            If GetTag.String1 Is Nothing Then GetTag.String1 = ""
            If GetTag.String2 Is Nothing Then GetTag.String2 = ""

        Catch
            Return 0
        End Try

        ' -1 is VB's True, so callers can test the result as a Boolean.
        Return -1

    End Function

    ''' <summary>
    ''' Returns the database id at the iterator's position; on an empty list there is no position 0
    ''' and the lookup throws.
    ''' </summary>
    Public Function Itr_GetCurrentIndex() As Integer
        Return KnownIndexList(clsIterator)
    End Function

    ''' <summary>
    ''' Returns False on the last entry without moving, so read the current id before calling this.
    ''' </summary>
    Public Function Itr_MoveNext() As Boolean
        If clsIterator < KnownIndexList.Count - 1 Then
            clsIterator += 1
            Return True
        End If
        Return False
    End Function

    Public Sub Itr_Reset()
        clsIterator = 0
    End Sub

End Class
