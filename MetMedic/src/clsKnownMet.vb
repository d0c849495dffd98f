''' <summary>
''' Keeps a known.met database in memory as two parallel lists: the records, and a unique integer id
''' for each record at the same position. Callers and list views refer to records only by id, and
''' every lookup maps the id to a list position with IndexOf. LoadFile and AppendFile read the
''' binary file, work out where each file lives on disk from the shared folders or the temp folder,
''' and pass every record through AddItem. AddItem flags or merges records that share a hash.
''' SaveFile and SplitFile write the records back in list view order, finding each one through the
''' id held in the item's Tag.
''' </summary>
Public Class ClsKnownMet

    ''' <summary>
    ''' The records. Position N here always belongs with the id at position N of KnownIndexList, so
    ''' any add or remove must touch both lists.
    ''' </summary>
    Private KnownMetList As ArrayList
    ''' <summary>
    ''' Unique ids parallel to KnownMetList. These are the values stored in list view Tags and
    ''' passed in as DatabaseId.
    ''' </summary>
    Private KnownIndexList As ArrayList
    ''' <summary>
    ''' Last id handed out. It starts at 0 and is incremented before use, so the first id is 1.
    ''' Clear does not reset it, so ids keep rising across reloads.
    ''' </summary>
    Public UniqueIndex As Integer
    ''' <summary>
    ''' Shared folder paths from MetFile.GrabSharedDirs, and every file path found in them, used to
    ''' locate each record's file by name.
    ''' </summary>
    Private SharedDirList() As String
    Private SharedDirFileList() As String

    ''' <summary>
    ''' Gets or sets a record by its unique id, not by list position.
    ''' </summary>
    Default Public Property Item(ByVal DatabaseId As Integer) As clsKnownMetRecord
        Get
            DatabaseId = KnownIndexList.IndexOf(DatabaseId)
            ' IndexOf gives -1 for an unknown id, so this returns Nothing instead of throwing.
            If DatabaseId < 0 Or DatabaseId > ListCount Then Return Nothing
            Return KnownMetList.Item(DatabaseId)
        End Get
        Set(ByVal Value As clsKnownMetRecord)
            ' Unlike the getter there is no bounds test here, so the id must exist (see IsValidId)
            ' or the assignment throws.
            DatabaseId = KnownIndexList.IndexOf(DatabaseId)
            KnownMetList.Item(DatabaseId) = Value
        End Set
    End Property

    ''' <summary>
    ''' Index of the last record, not the count: it is -1 when empty, which makes the "For I = 0 To
    ''' ListCount" loops in this class run zero times.
    ''' </summary>
    Public ReadOnly Property ListCount() As Integer
        Get
            Return KnownMetList.Count - 1
        End Get
    End Property

    Public ReadOnly Property RealCount() As Integer
        Get
            Return KnownMetList.Count
        End Get
    End Property

#Region "Settings"
    'these vars are set in form constructor
    Dim clsMergeDupes As Boolean = False
    ''' <summary>
    ''' When True, AddItem folds a duplicate-hash record into the existing entry (time, path, stats)
    ''' and does not add it. When False, both are kept and only flagged.
    ''' </summary>
    Public Property MergeDupes() As Boolean
        Get
            Return Me.clsMergeDupes
        End Get
        Set(ByVal Value As Boolean)
            Me.clsMergeDupes = Value
        End Set
    End Property

#End Region

    '/////////////////////////////////////////////////////
    '// Primary Class Operations
    '/////////////////////////////////////////////////////
    Public Sub New(Optional ByVal IsPartMet As Boolean = False)
        KnownMetList = New ArrayList
        KnownIndexList = New ArrayList
        clsIterator = 0
    End Sub

    ''' <summary>
    ''' Grows the capacity of both lists together so a load of known size does not reallocate on
    ''' every add.
    ''' </summary>
    Public Sub IncreaseSize(ByVal Number As Integer)
        KnownMetList.Capacity += Number
        KnownIndexList.Capacity += Number
    End Sub

    Public Sub AddItem(ByVal Item As clsKnownMetRecord)
        'can't do for until loops because of item.hashes
        'where we can't test for last known record (or can we?)..
        'maybe aboutlater cause these tiny changes will do it....

        Dim I As Integer = 0
        Dim HasDupe As Boolean
        Dim TmpItem As clsKnownMetRecord
        Dim KnownCounter As Integer = 0
        ' The loop does not stop at the first match, so a new record is compared with, and can
        ' change, every stored record that has the same hash.
        For I = 0 To ListCount
            TmpItem = KnownMetList.Item(I)
            ' Case-sensitive compare of the hash strings; any record with a different hash is
            ' skipped.
            If Not String.Compare(Item.Hash, TmpItem.Hash) = 0 Then Continue For
            'found dupe hash
            HasDupe = True
            'this is an oddity. should only occur as results of a bug, or if the file is pretty old and rotting.
            If TmpItem.Path = Item.Path And TmpItem.FileName = Item.FileName Then
                'take the database entry, mark as dupe
                If MainModule.IniVerbose Then Form1.DefInstance.LogEntry("Odd dupe found. The database item " & _
               "will be set as the master dupe, and will get newest time. Item to be added will be " & _
               "set as a missing dupe of this item. Details before adjusting:" & vbCrLf & _
                 "Database item: Filename: " & TmpItem.FileName & ", Path: " & TmpItem.Path & _
                 ", TimeStamp: " & FormatTime(TmpItem.time) & vbCrLf & _
                 "Adding item  : Filename: " & Item.FileName & ", Path: " & Item.Path & _
                 ", TimeStamp:" & FormatTime(Item.time), , , "Alert..")

                ' Same path and file name. When merging, the stored entry keeps the newer time and
                ' the new item is emptied of path and marked missing, so it is never used as a
                ' real file.
                If clsMergeDupes Then
                    'takes less code to do this twice..
                    If Item.time > TmpItem.time Then SwapTime(TmpItem, Item)
                    'ignore this one
                    Item.Path = ""
                    Item.FileExists = False
                End If
                TmpItem.HasDupes = True
                Item.IsDupe = True

                If MainModule.IniVerbose Then Form1.DefInstance.LogEntry("Items after adjustment:" & vbCrLf & _
               "Database item: Filename: " & TmpItem.FileName & ", Path: " & TmpItem.Path & _
                 ", TimeStamp: " & FormatTime(TmpItem.time) & vbCrLf & _
                 "Adding item  : Filename: " & Item.FileName & ", Path: " & Item.Path & _
                 ", TimeStamp:" & FormatTime(Item.time), , , "Alert..")

                '###############################
                '# Handle new missing file case
                '###############################
            ElseIf Not TmpItem.FileExists And Not Item.FileExists Then
                'verbose code start
                If MainModule.IniVerbose Then
                    Form1.DefInstance.LogEntry("Missing Dupes. The database item " & _
               "will be set as the missing master dupe. Item to be added will be " & _
               "set as a missing dupe of a missing file. Details:" & vbCrLf & _
                   "Database item: Filename: " & TmpItem.FileName & ", Path: " & TmpItem.Path & _
                   ", TimeStamp: " & FormatTime(TmpItem.time) & vbCrLf & _
                   "Adding item  : Filename: " & Item.FileName & ", Path: " & Item.Path & _
                   ", TimeStamp:" & FormatTime(Item.time), , , "Alert..")
                End If

                ' Both copies are missing on disk. Only the missing-dupe flags are set, and no
                ' time or path moves.
                TmpItem.MissingHasDupes = True
                Item.MissingIsDupe = True
                '######################################################
                '# handle if database entry is missing and adding is not
                '######################################################
            ElseIf Not TmpItem.FileExists And Item.FileExists Then
                'verbose code start
                If MainModule.IniVerbose Then
                    Form1.DefInstance.LogEntry("Missing Dupe of existing file. The database item" & _
               " does not exist, but the item being added does. Set the database item " & _
       "as the dupe master, give it the newest time, and set as exists. Item to be added " & _
       "will be set as a missing dupe of existing file. In all reality the entries should be " & _
       "plain swapped.... Details:" & vbCrLf & _
                   "Database item: Filename: " & TmpItem.FileName & ", Path: " & TmpItem.Path & _
                   ", TimeStamp: " & FormatTime(TmpItem.time) & vbCrLf & _
                   "Adding item  : Filename: " & Item.FileName & ", Path: " & Item.Path & _
                   ", TimeStamp:" & FormatTime(Item.time), , , "Alert..")
                End If
                ' Stored entry missing, new one present. When merging, the stored entry takes the
                ' new path and the newer time and becomes existing, so the hash keeps pointing at
                ' a real file.
                If clsMergeDupes Then
                    TmpItem.Path = Item.Path
                    If Item.time > TmpItem.time Then SwapTime(TmpItem, Item)
                    TmpItem.FileExists = True
                    'ignore this one
                    Item.Path = ""
                    Item.FileExists = False
                End If
                ' The stored entry is reset to a plain master of dupes whether or not merging is
                ' on. Without merging it keeps FileExists False and its own path.
                TmpItem.MissingHasDupes = False
                TmpItem.MissingIsDupe = False
                TmpItem.HasDupes = True
                TmpItem.IsDupe = False
                Item.IsDupe = True
                'verbose code start
                If MainModule.IniVerbose Then
                    Form1.DefInstance.LogEntry("Missing Dupe of existing file. Details after " & _
       "adjustment:" & vbCrLf & _
                  "Database item: Filename: " & TmpItem.FileName & ", Path: " & TmpItem.Path & _
                  ", TimeStamp: " & FormatTime(TmpItem.time) & vbCrLf & _
                  "Adding item  : Filename: " & Item.FileName & ", Path: " & Item.Path & _
                  ", TimeStamp:" & FormatTime(Item.time), , , "Alert..")
                End If

                '################################################
                '# Handle if both files exist
                '################################################
            ElseIf TmpItem.FileExists And Item.FileExists Then
                If MainModule.IniVerbose Then
                    Form1.DefInstance.LogEntry("Both Files exist, so they are not really " & _
            "considered dupes. Times will be swapped to the database item gets the newest one.." & _
                    "Details:" & vbCrLf & _
                    "Database item: Filename: " & TmpItem.FileName & ", Path: " & TmpItem.Path & _
                    ", TimeStamp: " & FormatTime(TmpItem.time) & vbCrLf & _
                    "Adding item  : Filename: " & Item.FileName & ", Path: " & Item.Path & _
                    ", TimeStamp:" & FormatTime(Item.time), , , "Alert..")
                End If
                ' Both files exist. Only the time moves, and only when merging. Example: stored
                ' 100, new 200 gives stored 200, new 100.
                If clsMergeDupes And Item.time > TmpItem.time Then SwapTime(TmpItem, Item)
                Item.ExistingDupe = True
                TmpItem.HasDupes = True
                If MainModule.IniVerbose Then
                    Form1.DefInstance.LogEntry("Both Files exist, so they are not really " & _
           "considered dupes. Details after adjustment:" & vbCrLf & _
           "Database item: Filename: " & TmpItem.FileName & ", Path: " & TmpItem.Path & _
           ", TimeStamp: " & FormatTime(TmpItem.time) & vbCrLf & _
           "Adding item  : Filename: " & Item.FileName & ", Path: " & Item.Path & _
           ", TimeStamp:" & FormatTime(Item.time), , , "Alert..")
                End If
                '#########################################################
                '# ok, this case should never happen. Try to track it down if 
                '# it does, cause it may be that a new file case exists
                '#########################################################
            Else
                'verbose code start
                If MainModule.IniVerbose Then
                    Form1.DefInstance.LogEntry("Last case. None of the above " & _
             "conditions have been met. Database item = master dupe, item to add = dupe. Details:" & vbCrLf & _
           "Database item: Filename: " & TmpItem.FileName & ", Path: " & TmpItem.Path & _
           ", TimeStamp: " & FormatTime(TmpItem.time) & vbCrLf & _
           "Adding item  : Filename: " & Item.FileName & ", Path: " & Item.Path & _
           ", TimeStamp:" & FormatTime(Item.time), , , "Alert..")
                End If
                ' By elimination this branch is reached only when the stored file exists and the
                ' new one is missing.
                TmpItem.HasDupes = True
                Item.IsDupe = True
            End If

            'see if we need to merge other status data
            If clsMergeDupes Then
                'add up stats
                TmpItem.statAccepted += Item.statAccepted
                ' Upload stats of the new item are added to each stored match. With several
                ' matches, every one of them receives the same stats.
                TmpItem.statRequested += Item.statRequested
                TmpItem.statTransferred += Item.statTransferred
            End If
            'save changes to tmpitem in knownmet list
            KnownMetList.Item(I) = TmpItem

        Next I
        'add item to list, unless there were detected dupes and mergedupes is on
        If Not (HasDupe And clsMergeDupes = True) Then
            ' Without merging, a duplicate is still added, just flagged. With merging, its data
            ' now lives only in the stored entries.
            KnownMetList.Add(Item)
            ' Ids are handed out in add order and never reused.
            UniqueIndex += 1
            Me.KnownIndexList.Add(UniqueIndex)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the record held under an id and returns the old one. The id stays bound to the same
    ''' position.
    ''' </summary>
    Public Function SwapItem(ByVal DatabaseId As Integer, ByVal KnownMetItem As clsKnownMetRecord) As clsKnownMetRecord
        Dim TmpItem As clsKnownMetRecord
        DatabaseId = KnownIndexList.IndexOf(DatabaseId)
        TmpItem = KnownMetList.Item(DatabaseId)
        KnownMetList.Item(DatabaseId) = KnownMetItem
        Return TmpItem
    End Function

    ''' <summary>
    ''' Removes from both lists at the same position so they stay aligned. An unknown id maps to -1
    ''' and RemoveAt throws.
    ''' </summary>
    Public Function RemoveItem(ByVal DatabaseId As Integer)
        DatabaseId = KnownIndexList.IndexOf(DatabaseId)
        KnownMetList.RemoveAt(DatabaseId)
        KnownIndexList.RemoveAt(DatabaseId)
    End Function
    ''' <summary>
    ''' Exchanges the time fields of two records. Example: 100 and 200 become 200 and 100.
    ''' </summary>
    Private Function SwapTime(ByRef KnownMet1 As clsKnownMetRecord, ByRef KnownMet2 As clsKnownMetRecord)
        Dim TmpTime As Integer = KnownMet1.time
        KnownMet1.time = KnownMet2.time
        KnownMet2.time = TmpTime
    End Function

    ''' <summary>
    ''' Drops all records and ids and rewinds the iterator, but leaves UniqueIndex as it is.
    ''' </summary>
    Public Sub Clear()
        KnownMetList = New ArrayList
        KnownIndexList = New ArrayList
        clsIterator = 0
    End Sub

    ''' <summary>
    ''' Rebuilds one list view row from the current record while keeping its row position.
    ''' </summary>
    Public Sub RefreshListviewItem(ByVal DatabaseId As Integer, ByVal KnownMetListView As ListView)
        Dim ListIndex As Integer = KnownIndexList.IndexOf(DatabaseId)
        If ListIndex < 0 Or ListIndex > ListCount Then
            Form1.DefInstance.LogEntry("clsKnownMet.RefreshListviewItem: Passed database id " & _
                "was out of database bounds.", , , "Alert..")
            Exit Sub
        End If

        Dim Index As Integer
        Dim ListItemExists As Boolean
        ' Rows are matched by Tag, which GetListViewItem sets to the id. If no row matches, Index
        ' ends one past the last row, so the flag below is needed before Index is used.
        For Index = 0 To KnownMetListView.Items.Count - 1
            If DatabaseId = KnownMetListView.Items.Item(Index).Tag Then
                ListItemExists = True
                Exit For
            End If
        Next Index

        If Not ListItemExists Then
            Form1.DefInstance.LogEntry("clsKnownMet.RefreshListviewItem: Desired " & _
                "database item was not in the list..", , , "Alert..")
            Exit Sub
        End If
        ' Remove then insert at the same index keeps the row order that SaveFile and SplitFile
        ' later write in.
        KnownMetListView.Items.RemoveAt(Index)
        KnownMetListView.Items.Insert(Index, GetListViewItem(DatabaseId))

    End Sub

    ''' <summary>
    ''' Builds the row from the record, then adds the id as an extra column and as the Tag. The Tag
    ''' is what SaveFile, SplitFile and RefreshListviewItem read back.
    ''' </summary>
    Public Function GetListViewItem(ByVal DatabaseId As Integer) As ListViewItem
        DatabaseId = KnownIndexList.IndexOf(DatabaseId)
        Dim TmpItem As ListViewItem = KnownMetList.Item(DatabaseId).GetListViewItem
        TmpItem.SubItems.Add(KnownIndexList.Item(DatabaseId))
        TmpItem.Tag = KnownIndexList.Item(DatabaseId)
        Return TmpItem
    End Function

    ''' <summary>
    ''' Returns the id at a position of the internal id list, not of a list view.
    ''' </summary>
    Public Function GetDatabaseTag(ByVal ListIndex As Integer) As Integer
        Return KnownIndexList.Item(ListIndex)
    End Function

    '/////////////////////////////////////////////////////
    '// File Ops
    '/////////////////////////////////////////////////////

    Public Sub LoadFile(ByVal Filename As String)
        'build shared dirs, load hashes..
        Try
            Dim FileVer As Byte
            Dim Answer As Integer
            If IO.File.Exists(Filename) Then
                ' Per the existing note, this array is never null, so the UpperBound and element
                ' tests below cannot hit a null array.
                SharedDirList = MetFile.GrabSharedDirs() 'guaranteed not null
                Dim AllDirs As String = ""
                'build all share files in case we do hash refresh
                ReDim SharedDirFileList(0)
                ' Skips building when the folder list is a single empty entry. Otherwise
                ' SharedDirFileList stays one empty element, which the match loop below skips.
                If SharedDirList.GetUpperBound(0) > 0 Or Not SharedDirList(0) = Nothing Then
                    '^^^ this bit skips file building of no share dirs exist
                    Dim I As Integer
                    For I = 0 To SharedDirList.GetUpperBound(0)
                        Try
                            ' All file paths of every folder are joined with "|". The trailing "|"
                            ' leaves an empty last element after Split, which the check in the
                            ' match loop filters out.
                            AllDirs &= Join(IO.Directory.GetFiles(SharedDirList(I)), "|") & "|"
                        Catch
                            Form1.DefInstance.LogEntry("ClsKnownMet.LoadFile: Failed to retreieve file list from folder " & _
                                             "in shareddirs.dat: " & SharedDirList(I) & vbCrLf & _
                                           "This may result in file rehashing if you process and save " & _
                                           "your known.met.", , , "Alert..")
                        End Try
                    Next I
                    SharedDirFileList = Split(AllDirs, "|")
                End If
                AllDirs = ""
                ' The list is emptied before the file is opened, so declining the version prompt
                ' below leaves the database empty.
                Clear()
                Dim F As Integer = FreeFile()
                ' Binary mode: FileGet reads a Byte as 1 byte and an Integer as 4 bytes, matching
                ' the header layout SaveFile writes.
                FileOpen(F, Filename, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                FileGet(F, FileVer)
                ' A version mismatch only prompts. Answering Yes goes on reading with the same
                ' record format.
                If Not FileVer = MetVersion.Known Then
                    Answer = MsgBox("ClsKnownMet.LoadFile: Known.met version (" & _
                        FileVer & ") is unsupported. Email it to AlriRix " & _
                        "and he'll have a look. Want to try and load it anyway?", _
                        MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Damn")
                    If Answer = MsgBoxResult.No Then
                        FileClose(F)
                        Exit Sub
                    End If
                End If
                MainModule.LoadHashSet()
                ' Part files are looked up in eMule's TempDir from preferences.ini. A "\" is
                ' appended so names can be concatenated directly.
                Dim PartDir As String = MainModule.IniFile.ReadIniStringExternal(Prefs.PathEmulesConfigFolder & "preferences.ini", "eMule", "TempDir", "") & "\"
                'When I find that I need to always run this test, I may add a version bool to this class
                'and test the value. For now, I run it only when needed
                Dim KnownCount As Integer
                FileGet(F, KnownCount)
                ' The value read is the number of records, so Capacity only needs room for that
                ' many; the extra one is slack.
                IncreaseSize(KnownCount + 1) 'count is a 0bound value
                ProgressBar.InitProgressBar()
                For Counter As Integer = 1 To KnownCount
                    ' Progress is a fraction of records read. Example: 4 records, Counter 2 gives
                    ' 0.5.
                    ProgressBar.UpdateProgressBar(1 / KnownCount * Counter)
                    Dim TmpItem As New clsKnownMetRecord
                    ' Answer is reused as the error code that RipFromFile reports. Any nonzero
                    ' value closes the file and stops, leaving the records read so far in the
                    ' list.
                    TmpItem.RipFromFile(Answer, True, F)
                    If Not Answer = 0 Then
                        Answer = MsgBox("ClsKnownMet.LoadFile: RipKnownMetSection reported an error " & _
                                        "reading an entry from the file.. Will halt the process")
                        FileClose(F)
                        Exit Sub
                    End If
                    'Have to use this ugly method because we have forms thinking that vbcrlf is
                    'the real deal... So arrays just dont work well for spotting them.

                    For C As Integer = 0 To SharedDirFileList.GetUpperBound(0)
                        ' Matches on file name only, ignoring folder. The first shared file with
                        ' that name wins, and its folder plus a separator becomes the record's
                        ' Path.
                        If Not SharedDirFileList(C) = Nothing AndAlso Not SharedDirFileList(C).Length = 0 _
                            AndAlso TmpItem.FileName = IO.Path.GetFileName(SharedDirFileList(C)) Then
                            If MainModule.IniVerbose Then Form1.DefInstance.LogEntry("clsKnownMet.LoadFile: Getting dir of: " & SharedDirFileList(C), , , "Alert..")
                            TmpItem.Path = IO.Path.GetDirectoryName(SharedDirFileList(C)) & IO.Path.DirectorySeparatorChar
                            TmpItem.FileExists = True
                            If MainModule.IniVerbose Then Form1.DefInstance.LogEntry("clsKnownMet.LoadFile: Got dir: " & TmpItem.Path, , , "Alert..")
                            Exit For
                        End If
                    Next C
                    ' Fallback for records not found in shared folders: a part file in TempDir
                    ' counts only if its length equals the record's FileSize. Path then holds the
                    ' full part file path, not just a folder.
                    If Not TmpItem.FileExists And Not TmpItem.PartFileName Is Nothing Then
                        If IO.File.Exists(PartDir & TmpItem.PartFileName) AndAlso _
                        FileLen(PartDir & TmpItem.PartFileName) = TmpItem.FileSize Then
                            TmpItem.FileExists = True
                            TmpItem.IsDownload = True
                            TmpItem.Path = PartDir & TmpItem.PartFileName
                        End If
                    End If
                    ' Checksums from the hash set loaded above are applied only when the lookup
                    ' returns a non-empty string, so an earlier value is not blanked.
                    Dim Crc As String = MainModule.GetHashSetCrc(TmpItem.Hash)
                    If Not Crc.Length = Nothing Then TmpItem.Crc32 = Crc
                    Dim Md5 As String = MainModule.GetHashSetMd5(TmpItem.Hash)
                    If Not Md5.Length = Nothing Then TmpItem.Md5 = Md5
                    ProgressBar.UpdateProgressBar(Counter / KnownCount)
                    ' AddItem runs duplicate detection against every record loaded so far, so a
                    ' file with repeated hashes is flagged or merged as it loads.
                    Me.AddItem(TmpItem)
                Next
                FileClose(F)
                ' Refreshes the totals label once, after the whole file is in.
                GatherStats()
            End If
        Catch ex As Exception
            ' Any exception ends the load and is logged. Records added before the failure stay in
            ' the list.
            Form1.DefInstance.LogEntry("clsKnownMet.LoadFile: Error encountered: " & ex.ToString, True, , "Alert..")
        End Try
    End Sub

    ''' <summary>
    ''' Like LoadFile but keeps the current records, so appended entries are checked for duplicates
    ''' against them as well. It does not look in TempDir or apply the hash set checksums.
    ''' </summary>
    Public Sub AppendFile(ByVal Filename As String)
        If IO.File.Exists(Filename) Then
            Dim Answer As Integer
            Dim FileVer As Byte
            SharedDirList = MetFile.GrabSharedDirs()
            Dim AllDirs As String = ""
            ReDim SharedDirFileList(0)
            ' Same folder scan as LoadFile. The empty element left by the trailing "|" is not
            ' filtered in the match loop below.
            If SharedDirList.GetUpperBound(0) > 0 Or Not SharedDirList(0) = Nothing Then
                '^^^ this bit skips file building of no share dirs exist
                Dim I As Integer
                For I = 0 To SharedDirList.GetUpperBound(0)
                    Try
                        AllDirs &= Join(IO.Directory.GetFiles(SharedDirList(I)), "|") & "|"
                    Catch
                        Form1.DefInstance.LogEntry("Known.met: Failed to retreieve file list from folder " & _
                                         "in shareddirs.dat: " & SharedDirList(I) & vbCrLf & _
                                       "This may result in file rehashing if you process and save " & _
                                       "your known.met.", , , "Alert..")
                    End Try
                Next I
                SharedDirFileList = Split(AllDirs, "|")
            End If

            Dim F As Integer = FreeFile()
            FileOpen(F, Filename, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            FileGet(F, FileVer)
            If Not FileVer = MetVersion.Known Then
                Answer = MsgBox("Known.met version (" & FileVer & ") is unsupported. " & _
                    "Email it to AlriRix and he'll have a look. Want to try and load it anyway?", _
                    MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Damn")
                If Answer = MsgBoxResult.No Then
                    FileClose(F)
                    ' Declining leaves the existing records untouched, because nothing was
                    ' cleared.
                    Exit Sub
                End If
            End If
            'When I find that I need to always run this test, I may add a version bool to this class
            'and test the value. For now, I run it only when needed
            Dim KnownCount As Integer
            FileGet(F, KnownCount)
            IncreaseSize(KnownCount + 1) 'count is a 0bound value
            ProgressBar.InitProgressBar()
            For Counter As Integer = 1 To KnownCount
                ProgressBar.UpdateProgressBar(1 / KnownCount * Counter)
                Dim TmpItem As New clsKnownMetRecord
                TmpItem.RipFromFile(Answer, True, F)
                If Not Answer = 0 Then
                    Answer = MsgBox("ClsKnownMet.Load: RipKnownMetSection reported an error " & _
                                    "reading an entry from the file.. Will halt the process")
                    FileClose(F)
                    Exit Sub
                End If
                'Have to use this ugly method because we have forms thinking that vbcrlf is
                'the real deal... So arrays just dont work well for spotting them.

                For C As Integer = 0 To SharedDirFileList.GetUpperBound(0)
                    ' First shared file whose name equals the record's file name sets Path to its
                    ' folder and marks it existing.
                    If TmpItem.FileName = IO.Path.GetFileName(SharedDirFileList(C)) Then
                        TmpItem.Path = IO.Path.GetDirectoryName(SharedDirFileList(C)) & IO.Path.DirectorySeparatorChar
                        TmpItem.FileExists = True
                        Exit For
                    End If
                Next C
                AddItem(TmpItem)
            Next
            FileClose(F)
            GatherStats()
        End If
    End Sub

    ''' <summary>
    ''' Writes the records shown in the given list view, in row order, not the whole database. It
    ''' refuses to overwrite an existing file.
    ''' </summary>
    Public Sub SaveFile(ByVal Filename As String, ByVal ListViewControl As ListView)
        If IO.File.Exists(Filename) Then Form1.DefInstance.LogEntry("ClsKnownMet.SaveFile: " & _
        "File exists, was not deleted/backed up.", , , "Alert..") : Exit Sub
        Dim F As Integer = FreeFile()
        Dim DatabaseId As Integer
        Dim I As Integer
        ' Last row index. The header count written below is Count + 1, the number of rows.
        Dim Count As Integer = ListViewControl.Items.Count - 1
        FileOpen(F, Filename, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
        FilePut(F, CByte(MetVersion.Known))
        ' Header is the version byte then an Integer record count, the same layout LoadFile reads.
        FilePut(F, Count + 1)
        ProgressBar.InitProgressBar()
        For I = 0 To Count
            ProgressBar.UpdateProgressBar(I / Count)
            ' Each row's Tag is a database id, which the default Item property maps back to a
            ' record.
            DatabaseId = ListViewControl.Items.Item(I).Tag
            Me.Item(DatabaseId).WriteToFile(F, Not Prefs.KnownMetWritePartHistory)
        Next
        FileClose(F)
        Form1.DefInstance.LogEntry("Known.met: Known.met file saved! It contained " & I & " entries.", , , "Alert..")
    End Sub

    ''' <summary>
    ''' Writes the rows of LvKnownFiles into two known.met files, one for records whose file exists
    ''' and one for the rest. Both must not exist yet.
    ''' </summary>
    Public Sub SplitFile(ByVal FileName4FoundItems As String, ByVal FileName4MissingItems As String)
        If IO.File.Exists(FileName4FoundItems) Or IO.File.Exists(FileName4MissingItems) Then _
        Form1.DefInstance.LogEntry("ClsKnownMet.SaveFile: File exists, was not deleted/backed up.", , , "Alert..") : Exit Sub
        'this uses listview to grap entries, convert to clsknownmetrecord via db tag, then write
        Dim FoundCount As Integer
        Dim F As Integer
        Dim DatabaseId As Integer
        Dim I As Integer
        ' Uses the main form's list view rather than a passed one, so the split follows the rows
        ' and order shown there.
        Dim Count As Integer = Form1.DefInstance.LvKnownFiles.Items.Count - 1
        F = FreeFile()
        FileOpen(F, FileName4FoundItems, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
        ' The count is written as a 0 placeholder, because how many records qualify is known only
        ' after the pass.
        FilePut(F, CByte(MetVersion.Known))
        'store count
        FilePut(F, FoundCount)

        ProgressBar.InitProgressBar()
        For I = 0 To Count
            ProgressBar.UpdateProgressBar(I / Count)
            ' The Tag id is mapped to a list position to reach the record directly.
            DatabaseId = Me.KnownIndexList.IndexOf(CInt(Form1.DefInstance.LvKnownFiles.Items.Item(I).Tag))
            If KnownMetList.Item(DatabaseId).FileExists Then
                'first
                KnownMetList.Item(DatabaseId).writetofile(F)
                FoundCount += 1
            End If
        Next

        'go back and write the right amount of items
        Seek(F, 2) 'after the header block
        ' Seek positions are 1-based, so position 2 is the byte after the version byte, where the
        ' placeholder count is overwritten with the real total.
        FilePut(F, FoundCount)

        ' FileClose takes an array of file numbers, so the single number is wrapped.
        Dim Tmpfile() As Integer = {F}
        FileClose(Tmpfile)

        Dim MissingFileCount As Integer
        F = FreeFile()
        FileOpen(F, FileName4MissingItems, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
        FilePut(F, CByte(MetVersion.Known))
        ' Second pass, same layout: a placeholder count, the records whose FileExists is False,
        ' then the count patched at position 2.
        FilePut(F, MissingFileCount)

        ProgressBar.InitProgressBar()
        For I = 0 To Count
            ProgressBar.UpdateProgressBar(I / Count)
            DatabaseId = Me.KnownIndexList.IndexOf(CInt(Form1.DefInstance.LvKnownFiles.Items.Item(I).Tag))
            If Not KnownMetList.Item(DatabaseId).FileExists Then
                'second
                KnownMetList.Item(DatabaseId).writetofile(F)
                MissingFileCount += 1
            End If
        Next
        Seek(F, 2) 'after the header block
        FilePut(F, MissingFileCount)

        Tmpfile = {F}
        FileClose(Tmpfile)

        Form1.DefInstance.LogEntry("Known.met: Known.met files saved! They contain " & FoundCount.ToString & _
             " (Found Items) and " & MissingFileCount.ToString & " (Missing Items)", , , "Alert..")

    End Sub

    ''' <summary>
    ''' Stores a CRC string on the record with this id. An unknown id is ignored silently.
    ''' </summary>
    Public Sub SetChecksumCrc(ByVal DatabaseId As Integer, ByVal Crc32String As String)
        DatabaseId = KnownIndexList.IndexOf(DatabaseId)
        If DatabaseId < 0 Or DatabaseId > ListCount Then Exit Sub
        KnownMetList.Item(DatabaseId).Crc32 = Crc32String
    End Sub

    ''' <summary>
    ''' Stores an MD5 string on the record with this id. An unknown id is ignored silently.
    ''' </summary>
    Public Sub SetChecksumMD5(ByVal DatabaseId As Integer, ByVal MD5String As String)
        DatabaseId = KnownIndexList.IndexOf(DatabaseId)
        If DatabaseId < 0 Or DatabaseId > ListCount Then Exit Sub
        KnownMetList.Item(DatabaseId).MD5 = MD5String
    End Sub

    ''' <summary>
    ''' Sums size and upload stats over all records and writes them to the main form's stats label.
    ''' </summary>
    Public Function GatherStats()
        Dim TotalSharedSize As Long
        Dim TotalUploadedSize As Long
        Dim TotalRequests As Long
        Dim TotalAccepts As Long
        Dim TextBlock As String

        Dim I As Integer
        For I = 0 To ListCount
            TotalSharedSize += KnownMetList.Item(I).FileSize
            TotalUploadedSize += KnownMetList.Item(I).StatTransferred
            TotalRequests += KnownMetList.Item(I).statRequested
            TotalAccepts += KnownMetList.Item(I).statAccepted
        Next
        TextBlock = "Total Shared File Size: " & FormatFileSize(TotalSharedSize) & vbCrLf
        TextBlock &= "Total Amount Uploaded: " & FormatFileSize(TotalUploadedSize) & vbCrLf
        ' Skips the ratio when there are no requests, which also avoids dividing by zero. Example:
        ' 200 requests and 50 accepts shows 25%.
        If Not TotalRequests = Nothing Then
            TextBlock &= "Accepted Requests: " & Format_Number(TotalRequests) & " / " & _
            Format_Number(TotalAccepts) & " " & Format_Number(100 / TotalRequests * TotalAccepts) & "%"
        End If
        Form1.DefInstance.LblStats.Text = TextBlock
    End Function


#Region "Iterator"
    ''' <summary>
    ''' Position in KnownIndexList used by the Itr_ methods. Removing items does not adjust it.
    ''' </summary>
    Dim clsIterator As Integer = 0
    Public Function Itr_GetCurrentIndex() As Integer
        ' Returns the id at the current position, so the list must not be empty.
        Return KnownIndexList.Item(clsIterator)
    End Function
    ''' <summary>
    ''' Moves forward only while a next id exists. At the last id it returns False and stays put, so
    ''' callers read the current id first and then call MoveNext.
    ''' </summary>
    Public Function Itr_MoveNext() As Boolean
        If clsIterator < KnownIndexList.Count - 1 Then
            clsIterator += 1
            Return True
        Else
            Return False
        End If
    End Function
    Public Sub Itr_Reset()
        clsIterator = 0
    End Sub

#End Region

    ''' <summary>
    ''' True when the id is currently held. Check this before calling the setter, SwapItem or
    ''' RemoveItem, which do not guard against unknown ids.
    ''' </summary>
    Public Function IsValidId(ByVal UniqueId As Integer) As Boolean
        If Me.KnownIndexList.IndexOf(UniqueId) = -1 Then Return False
        Return True
    End Function

End Class
