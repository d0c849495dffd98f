Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Public Class ClsPartMetRecord

	''' <summary>
	''' Read and written as a 4-byte Integer.
	''' </summary>
	Private clsTime As Integer 'seconds
	''' <summary>
	''' Always 16 characters, read and written without a length prefix.
	''' </summary>
	Private clsHash As String 'hex 16 bytes
	Private clsHashSet As New Collection 'string(HashCount as short) in hex
	Private clsHashCount As Short
	Private clsTagCount As Integer 'number of xxx.part.met tags.

    Private clsFileName As String
	Private clsFileSize As Integer
    Private clsFileType As String
    Private clsFileFormat As String
	Private clsLastSeenComplete As Integer
    Private clsPartFileName As String
	Private clsPartFileExists As Boolean
	Private clsPath As String
	Private clsDlPriorityOld As Integer ''PR_Tag_DownloadPriority So old priority tag.. may still exist!!!
	Private clsUlPriorityOld As Integer '' If found, we probably need to convert it. How exactly???
	Private clsULPriority As Integer 'PR_Tag_UpPriority
	Private clsDLPriority As Integer 'PR_Tag_DownloadPriority
	Private clsNewPriorityTags As Boolean

	Private clsStatus As Integer 'PR_Tag_Status
	Private clsSources As Integer 'PR_Tag_Sources
	Private clsPermissions As Integer 'PR_Tag_Permissions
	Private clsTransfered As Integer
    Private ClsTransferedReal As Integer
    Private ClsProgress As Single
    Private ClsCompression As Single
    Private clsCatagory As Integer ''/* download category, new in lphant r8 imho*/
    Private clsTransferredReal As Long
    Public clsNewTagList As New clsTagList

    Private clsGaps As New Collection  'Collection of clsgaps
    Private clsUnknownTags As New Collection  'Collection of clstag

    Private clsTagList As New System.Collections.ArrayList 'arraylist of clstag (Obsolete because of the introduction of clsTagList.)

	Private clsKadLastPublishKey As Integer
	Private clsKadLastPublishSrc As Integer

	Private clsMedia_Artist As String 
	Private clsMedia_Album As String
	Private clsMedia_Title As String
	Private clsMedia_Length As Integer
	Private clsMedia_Bitrate As Integer
	Private clsMedia_Codec As String


    Public Property time() As Integer
        Get
            time = clsTime

        End Get
        Set(ByVal Value As Integer)
            clsTime = Value
        End Set
    End Property
    Public Property Hash() As String
        Get
            Hash = clsHash
        End Get
        Set(ByVal Value As String)
            clsHash = Value
        End Set
    End Property
    Public Property HashCount() As Short
        Get
            HashCount = clsHashCount
        End Get
        Set(ByVal Value As Short)
            clsHashCount = Value
        End Set
    End Property
    Public Property HashSet() As Collection
        Get
            HashSet = clsHashSet
        End Get
        Set(ByVal Value As Collection)
            clsHashSet = Value
        End Set
    End Property
    Public Property TagCount() As Integer
        Get
            TagCount = clsTagCount
        End Get
        Set(ByVal Value As Integer)
            clsTagCount = Value
        End Set
    End Property
    'tags
    Public Property FileName() As String
        Get
            Return CStr(clsNewTagList.item(FileTag.FileName))
        End Get
        Set(ByVal Value As String)
            clsNewTagList.item(FileTag.FileName) = Value
        End Set
    End Property
    Public Property FileSize() As Long
        Get
            Return NumberOperations.CIntLng(clsNewTagList.item(FileTag.FileSize))
        End Get
        Set(ByVal Value As Long)
            clsNewTagList.item(FileTag.FileSize) = NumberOperations.CLngInt(Value)
        End Set
    End Property
    ' Value might be greater than the size of an int
    Public Property FileType() As String
        Get
            Return CStr(clsNewTagList.item(FileTag.FileType))
        End Get
        Set(ByVal Value As String)
            clsNewTagList.item(FileTag.FileType) = Value
        End Set
    End Property
    Public Property FileFormat() As String
        Get
            Return CStr(clsNewTagList.item(FileTag.FileFormat))
        End Get
        Set(ByVal Value As String)
            clsNewTagList.item(FileTag.FileFormat) = Value
        End Set
    End Property
    Public Property LastSeenComplete() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.LastSeenComplete))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.LastSeenComplete) = Value
        End Set
    End Property
    Public Property Transferred() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.Transferred))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.Transferred) = Value
        End Set
    End Property
    Public Property PartFileName() As String
        Get
            Return CStr(clsNewTagList.item(FileTag.PartFileName))
        End Get
        Set(ByVal Value As String)
            clsNewTagList.item(FileTag.PartFileName) = Value
        End Set
    End Property
    ''' <summary>
    ''' Numeric order is not priority order: VeryLow is 4 and Low is 0. Compare priorities by name,
    ''' not by value.
    ''' </summary>
    Public Enum DownloadPriority As Integer
        VeryLow = 4
        Low = 0
        Normal = 1
        High = 2
        VeryHigh = 3
        AutoMatic = 5
    End Enum

    Public Property DLPriority() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.Dl_Priority))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.Dl_Priority) = Value
        End Set
    End Property
	Public Property DLPriorityOld() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.Priority_Old))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.Priority_Old) = Value
        End Set
    End Property
	Public Property UlPriorityOld() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.Ul_Priority_Old))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.Ul_Priority_Old) = Value
        End Set
    End Property
    Public Property UlPriority() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.Ul_Priority))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.Ul_Priority) = Value
        End Set
    End Property

	Public Property NewPriorityTags() As Boolean
        Get
            NewPriorityTags = clsNewPriorityTags
        End Get
        Set(ByVal Value As Boolean)
            clsNewPriorityTags = Value
        End Set
    End Property
    Public Property Status() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.Status))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.Status) = Value
        End Set
    End Property
    Public Property Sources() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.Sources))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.Sources) = Value
        End Set
    End Property
    Public Property Permissions() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.Permissions))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.Permissions) = Value
        End Set
    End Property
    ''' <summary>
    ''' The 64-bit value is split over keys 80 and 84; the setter always writes both so they stay a
    ''' matching pair.
    ''' </summary>
    Public Property statTransferred() As Long
        Get
            Return NumberOperations.MergeInt64(CInt(clsNewTagList.item(FileTag.Stat_Transferred)), CInt(clsNewTagList.item(FileTag.Stat_TransferredHigh)))
        End Get
        Set(ByVal Value As Long)
            clsNewTagList.item(FileTag.Stat_Transferred) = NumberOperations.GetLowInt64(Value)
            clsNewTagList.item(FileTag.Stat_TransferredHigh) = NumberOperations.GetHiInt64(Value)
        End Set
    End Property
    ''NOT USED word swapping.. they report different values
    Public Property statTransferredLo() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.Stat_Transferred))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.Stat_Transferred) = Value
        End Set
    End Property
    ''NOT USED word swapping.. they report different values
    Public Property statTransferredHi() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.Stat_TransferredHigh))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.Stat_TransferredHigh) = Value
        End Set
    End Property
    ''NOT USED
    Public Property statRequested() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.Stat_Requests))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.Stat_Requests) = Value
        End Set
    End Property
    ''NOT USED
    Public Property statAccepted() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.Stat_Accepted))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.Stat_Accepted) = Value
        End Set
    End Property
    Public Property Catagory() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.Category))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.Category) = Value
        End Set
    End Property
    ' ''Kept to be consistent with the rest of the program.
    Public Property Path() As String
        Get
            Return clsPath
        End Get
        Set(ByVal Value As String)
            clsPath = Value
        End Set
    End Property

    ''REAL download =
    ''filesize - SUM(gaps.end - gaps.start)

    Public Property statTransferredReal() As Long
        Get
            Return clsTransferredReal
        End Get
        Set(ByVal Value As Long)
            clsTransferredReal = Value
        End Set
    End Property
    Public Property UnknownTags() As Collection
        Get
            UnknownTags = clsUnknownTags
        End Get
        Set(ByVal Value As Collection)
            clsUnknownTags = Value
        End Set
    End Property

    Property TagList() As ArrayList
        Get
            TagList = clsTagList
        End Get
        Set(ByVal Value As ArrayList)
            clsTagList = Value
        End Set
    End Property
    ' KadLastPublishKey [FT_KADLASTPUB_NOTES=0x17]
    ' KadLastPublishSrc [FT_KADLASTPUB_SRC  =0x18]
    'Need to look at these in a bit more detail...
    'removing of these tags may have a negative impact on searcheability.
    Public Property KadLastPublishKey() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.KadLastPublishKey))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.KadLastPublishKey) = Value
        End Set
    End Property
    Property KadLastPublishSrc() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.KadLastPublishSrc))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.KadLastPublishSrc) = Value
        End Set
    End Property

    Public Property Media_Artist() As String
        Get
            Return CStr(clsNewTagList.item(FileTag.Media_Artist))
        End Get
        Set(ByVal Value As String)
            clsNewTagList.item(FileTag.Media_Artist) = Value
        End Set
    End Property
    Public Property Media_Album() As String
        Get
            Return CStr(clsNewTagList.item(FileTag.Media_Album))
        End Get
        Set(ByVal Value As String)
            clsNewTagList.item(FileTag.Media_Album) = Value
        End Set
    End Property
    Public Property Media_Title() As String
        Get
            Return CStr(clsNewTagList.item(FileTag.Media_Title))
        End Get
        Set(ByVal Value As String)
            clsNewTagList.item(FileTag.Media_Title) = Value
        End Set
    End Property
    Public Property Media_Length() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.Media_Length))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.Media_Length) = Value
        End Set
    End Property
    Public Property Media_Bitrate() As Integer
        Get
            Return CInt(clsNewTagList.item(FileTag.Media_Bitrate))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList.item(FileTag.Media_Bitrate) = Value
        End Set
    End Property
    Public Property Media_Codec() As String
        Get
            Return CStr(clsNewTagList.item(FileTag.Media_Codec))
        End Get
        Set(ByVal Value As String)
            clsNewTagList.item(FileTag.Media_Codec) = Value
        End Set
    End Property

    Property PartFileExists() As Boolean
        Get
            PartFileExists = clsPartFileExists
        End Get
        Set(ByVal Value As Boolean)
            clsPartFileExists = Value
        End Set
    End Property
    Public Property PartFilePath() As String
        Get
            Return clsPath
        End Get
        Set(ByVal Value As String)
            clsPath = Value
        End Set
    End Property
    Public ReadOnly Property statProgress() As Single
        Get
            Return ClsProgress
        End Get
    End Property
    Public ReadOnly Property statCompression() As Single
        Get
            Return ClsCompression
        End Get
    End Property

    Public Property Gaps() As Collection
        Get
            Gaps = clsGaps
        End Get
        Set(ByVal Value As Collection)
            clsGaps = Value
        End Set
    End Property

    Public Function LoadfromFile(ByVal PartMetFileName As String) As Integer
        'returns: 0 = succes
        '          2 = could not open file or corrupt file
        '          3 = unknown file version, but big possibility of usable data
        Dim filVesion As Byte
        Dim fileNo As Integer = FreeFile()
        Dim LoadingError As Integer

        ' A missing file returns 2 without opening anything.
        If IO.File.Exists(PartMetFileName) = False Then
            If IniVerbose = True Then Form1.DefInstance.LogEntry("clsPartMetRecord.LoadFromFile: Could not find part.met file: " & PartMetFileName, True, False, "Alert..")
            Return 2
        End If
        FileOpen(fileNo, PartMetFileName, OpenMode.Binary, OpenAccess.Read, OpenShare.Default)

        FileGet(fileNo, filVesion)
        ' The first byte is the file version. 0 is treated as corrupt and anything but 224 as
        ' unknown, yet the rest of the file is still parsed in both cases.
        If filVesion = 0 Then
            LoadingError = 2
            If IniVerbose = True Then Form1.DefInstance.LogEntry("clsPartMetRecord.LoadFromFile: Corrupt part.met file: " & PartMetFileName, True, False, "Alert..")
        ElseIf filVesion <> MetVersion.Part Then
            LoadingError = 3
            If IniVerbose = True Then Form1.DefInstance.LogEntry("clsPartMetRecord.LoadFromFile: Wrong or unknown part.met file version in: " & PartMetFileName, True, False, "Alert..")
        End If
        Result = 0
        RipFromFile(Result, fileNo)
        FileClose(fileNo)
        ' A read failure turns a clean load into 2 but keeps an earlier 2 or 3, so the version
        ' result is not hidden.
        If Result <> 0 Then 'result=1 partmet read error.. add a second load error use..
            If LoadingError = 0 Then
                LoadingError = 2
                Form1.DefInstance.LogEntry("clsPartMetRecord.LoadFromFile: Error processing xxx.part.met file.", True, False, "Alert..")
            Else
                Form1.DefInstance.LogEntry("clsPartMetRecord.LoadFromFile: File subsequently failed to process.", True, False, "Alert..")
            End If
        Else
            ' clsPath is only set after a successful read; WriteFile falls back to it when given
            ' an empty name.
            clsPath = PartMetFileName
            clsPartFileExists = System.IO.File.Exists(MetFile.StripDirFromString(PartMetFileName) & PartFileName)
        End If
        Return LoadingError
    End Function

    ' This function rips all the data into variables
	Public Sub RipFromFile(Optional ByRef Reslt As Integer = 0, Optional ByVal FileNo As Integer = 1)
		Dim Errcnt As Integer
		Dim tmpTag As New clsTag
		Dim i As Integer
		Dim y As Integer
        Dim tmplng As Long
		Dim tmpstr As String
		Dim tmpGap As clsGap

        Try
            Errcnt = 0

            'what it needs beside the tags:
            'gaps
            'transfered (for completed parts)
            'Creation date

            '''Header:
            FileGet(FileNo, clsTime) 'long int creation date/time
            ' The string is pre-sized to 16 characters because a binary FileGet reads as many
            ' characters as the string holds.
            clsHash = "                "
            FileGet(FileNo, clsHash, , False) ' 16 bytes hash
            ' The count is a 2-byte Short, followed by that many 16-byte hashes. Zero or a
            ' negative count skips the loop.
            FileGet(FileNo, clsHashCount) ''REAL number of hashes 16 bytes each!!
            For i = 1 To clsHashCount
                tmpstr = "                "
                FileGet(FileNo, tmpstr, , False) ' REAL hash
                clsHashSet.Add(tmpstr)
            Next i

            '''Read tags
            FileGet(FileNo, clsTagCount)

            y = 0
            ' Stops after clsTagCount tags; a count of 0 reads no tags.
            Do While y < clsTagCount
                y = y + 1
                tmpTag = New clsTag
                If tmpTag.ReadTag(FileNo) = False Then
                    ' The exception is caught below and turned into Reslt = 1. Tags and gaps read
                    ' before the failure stay in the lists.
                    clsTagCount = 0 'To prevent a crash when reading into memory
                    Throw New Exception 'We do not re-sync to the next tag :-(
                End If
                ' Tags with a name length of 1 go into the keyed tag list. Longer names are either
                ' gap tags (written by WriteTag with length Len(number)+1, so at least 2) or are
                ' kept as unknown tags so WriteToFile can write them back.
                If tmpTag.Length = 1 Then
                    clsNewTagList.Add(tmpTag, False)
                Else
                    Select Case tmpTag.Ident
                        Case 9 'gap start
                            tmpGap = New clsGap
                            tmpGap.Start = tmpTag.Dword1
                            tmpGap.Number = tmpTag.String1
                        Case 10 'gap finish
                            ' The finish tag completes the gap opened by the last start tag read,
                            ' so start and finish tags must arrive in pairs, start first.
                            tmpGap.Finish = tmpTag.Dword1
                            clsGaps.Add(tmpGap)
                        Case Else
                            'Needs to be done better, data sometimes is a word only, otherwise it stays the same length.
                            'The extra byte needs to be the length of the current value, and then a cstr() needs to read the text.
                            UnknownTags.Add(tmpTag)
                    End Select
                End If
            Loop

            '''Kalculate data:
            'Bytes transfered:
            For i = 1 To clsGaps.Count
                ' Sum of finish minus start over all gaps. Gaps 100..300 and 500..550 give 200 +
                ' 50 = 250.
                tmplng = tmplng + (clsGaps.Item(i).Finish64 - clsGaps.Item(i).Start64)
            Next i

            ' With FileSize 1000 and gaps totalling 250 this gives 750.
            clsTransferredReal = FileSize - tmplng
            ' A fraction from 0 to 1: Transferred 400 of FileSize 1000 gives 0.4. The division is
            ' floating point, so FileSize 0 gives Infinity or NaN instead of an exception.
            ClsProgress = CSng((1 / FileSize) * Transferred)
            ' Same scale as progress: 750 of 1000 gives 0.75.
            ClsCompression = CSng((1 / FileSize) * clsTransferredReal)

        Catch ex As Exception
            tmpstr = "Known.met/Part.met: There was an error processing this .met file." & vbNewLine & _
            "No: " & Err.Number & vbNewLine & _
            "Description: " & Err.Description & vbNewLine & _
            "Source: " & Err.Source & vbNewLine & _
            "The program may not be able to continue.."
            Form1.DefInstance.LogEntry(tmpstr, True, False, "Alert..")
            Reslt = 1 ' result=0 is OK.. anything else is not OK. thesetup should notice.. this messes up the file list
        End Try
    End Sub

    'returns a ED2k:// string of the met record.
    Public Function GetLink(Optional ByVal Html As Boolean = False) As String
        Dim For_Development As Integer = 0

        Dim Result As String = ""
        Dim tmp_Dev As String = ""
        Dim tmp_FileName As String = "" ''incase we need it

        Result = "ed2k://|file|"
        If Html Then '' addresses issues regarding uTorrent
            tmp_FileName = Me.FileName.Replace(" ", "%20")
        Else
            tmp_FileName = Me.FileName.Replace(" ", ".")
        End If
        Result &= tmp_FileName & "|" & Me.FileSize.ToString & "|" & MetFile.BytestoString(clsHash) & "|/"
        Return Result ' NO TAGS IN LINKS.
    End Function

    'returns a listview item of the met file. (Apparently for the partmetwindow..)
    Public Function GetListViewItem() As ListViewItem
        'Note: Both the Value and the Description are added together in 1 string. (not sure if that can be fixed..)
        Dim lvItem As ListViewItem
        lvItem = New ListViewItem

        lvItem.Text = clsFileName ''Item[0] = filename
        lvItem.SubItems.Add(NumberOperations.FormatFileSize(FileSize)) ''Item[1] = filesize total
        lvItem.SubItems.Add(NumberOperations.FormatFileSize(Transferred)) ''Item[2] = filesize downloded/real size??
        ' Both branches add exactly three sub-items so the priority, status, part name and type
        ' columns keep their index.
        If clsTransferredReal > 0 Then
            lvItem.SubItems.Add(NumberOperations.FormatFileSize(Me.statTransferredReal)) ''Item[3] = filesize in file (real size)?
            lvItem.SubItems.Add(NumberOperations.Format_Number(Me.statProgress * 100, 2) & "%") ''Item[4] = filesize downloded in percent
            lvItem.SubItems.Add(NumberOperations.Format_Number(Me.statCompression * 100, 2) & "%") ''Item[5] = % downloded, Not %downloaded
        Else ''Itme [3] - [5] lose alignment if there are no values (add dud values instead..)
            lvItem.SubItems.Add(CStr(0))
            ' Transferred 400 of FileSize 1000 shows 40 with two decimals.
            lvItem.SubItems.Add(NumberOperations.Format_Number((100 / FileSize) * Transferred, 2) & "%")
            lvItem.SubItems.Add(CStr(0))
        End If

        lvItem.SubItems.Add(MetFile.GetDLPriority(DLPriority)) ''Item[6] = File priority
        lvItem.SubItems.Add(MetFile.GetClientDownloadStatus(Status)) ''Item[7] = current status
        lvItem.SubItems.Add(PartFileName)
        lvItem.SubItems.Add(MetFile.GetFileType(FileName))
        Return lvItem
    End Function

    ''This writes the contents of the .met file class.. This was the most difficult to implement
    ''as this requires other parts of the applicaiton, not just the met file strcture..
    Public Sub WriteFile(ByVal PartMetFileName As String, Optional ByVal FileNo As Integer = 1)
        Dim fileno1 As Integer = FreeFile()

        If PartMetFileName.Length = 0 Then
            FileOpen(fileno1, clsPath, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        Else
            FileOpen(fileno1, PartMetFileName, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        End If
        ' The version byte written here is the value LoadfromFile expects; everything after it is
        ' written in the same order RipFromFile reads it.
        FilePut(fileno1, CByte(MetVersion.Part))
        WriteToFile(fileno1)
        FileClose(fileno1)
    End Sub
    ' Same as clsNewKnownMetRecord.WriteToFile except it seems that it needs to handle gap tags 
    Public Sub WriteToFile(Optional ByRef FileNo As Integer = 1)
        Dim tmpTagCount As Integer
        Dim i As Integer

        Dim lastTagCountPos As Integer 'Position within the file that holds the tagcount.
        Dim tmpGapStart As Integer
        Dim tmpGapFinish As Integer

        FilePut(FileNo, clsTime)
        ' Written as a fixed-length string with no length prefix, matching the 16-character read.
        FilePut(FileNo, clsHash, , True)

        ' The count comes from the collection, not from clsHashCount, so it always matches the
        ' hashes written after it.
        FilePut(FileNo, CShort(clsHashSet.Count))
        For i = 1 To clsHashSet.Count
            FilePut(FileNo, CStr(clsHashSet.Item(i)), , True)
        Next i
        ' The tag count is only known after every tag is written, so its byte position is taken
        ' here, a zero is written as a placeholder, and the real count is written back over it at
        ' the end. Seek must be read before the placeholder is written.
        lastTagCountPos = CInt(Seek(FileNo)) 'this allows FilePut to overwrite even tho they are variable strings
        'LASTTAG IS WRITTEN AT START. (will get filled in at the end)
        FilePut(FileNo, 0)
        'Write tags
        For i = 0 To clsNewTagList.clsTagArray.Count - 1 'This ENTIRE LIST MUST BE WRITTEN out BEFORE the clsTagList.. Otherwise the file size gets zero'd and other values 
            'ARE NOT SEEN as the DESTINATION.
            With clsNewTagList.clsTagArray
                If CBool(.Item(i).WriteTag(FileNo)) = True Then
                    tmpTagCount = tmpTagCount + 1 'seems it needs to keep track of how many tags have been written.
                End If
            End With
        Next
        For i = 1 To clsUnknownTags.Count
            If CBool(clsUnknownTags.Item(i).writetag(FileNo)) = True Then
                tmpTagCount = tmpTagCount + 1 'seems it needs to keep track of how many tags have been written.
            End If
        Next i
        ''So if the gap editor does no work, the above might be the cause.. The gaps are written below.. This
        ''seems to be the most we can change without having any significant impact to the original functionality.
        For i = 1 To clsGaps.Count
            tmpGapStart = clsGaps.Item(i).start
            tmpGapFinish = clsGaps.Item(i).finish
            ' Start (9) is always written before finish (10) with the same zero-based number. The
            ' reader completes a gap on the finish tag using the most recent start tag, so this
            ' order must be kept.
            WriteTag(9, CStr(i - 1), tmpGapStart, FileNo)
            WriteTag(10, CStr(i - 1), tmpGapFinish, FileNo)
            tmpTagCount = tmpTagCount + 2 'tags are written twice.
        Next i
        ' Only tags whose WriteTag returned True are counted, so the stored count matches the
        ' number of tags RipFromFile will loop over.
        FilePut(FileNo, tmpTagCount, CLng(lastTagCountPos))
    End Sub

    ''' <summary>
    ''' This writes two tags but counts none; a caller building a tag count must add 2 per gap
    ''' itself.
    ''' </summary>
    Public Sub WriteGapTag(ByVal wrtGap As clsGap, ByVal Number As Integer, Optional ByVal FileNo As Integer = 1)
        WriteTag(9, Number.ToString, wrtGap.Start, FileNo)
        WriteTag(10, Number.ToString, wrtGap.Finish, FileNo)
    End Sub
    'outputs a tag into the file
    'Gaps... they should not really be hardcoded in here...
    Public Sub WriteTag(ByRef Identifier As Byte, ByRef Number As String, ByRef Dword As Integer, Optional ByRef FileNo As Integer = 1)
        ' A gap tag is type byte 3, a 2-byte name length, the identifier byte, the number text and
        ' a 4-byte value. For gap number "12" the name length is 3: one identifier byte plus two
        ' characters.
        FilePut(FileNo, CByte(3))
        FilePut(FileNo, CShort(Len(Number) + 1))
        'flag:
        FilePut(FileNo, Identifier)
        FilePut(FileNo, Number, , True) 'string value
        FilePut(FileNo, Dword)
    End Sub
    Public Sub GapEdit_Add(ByVal NewGap As clsGap)
        ' A rejected gap is dropped without a return value; the log entry is the only sign.
        If GapEdit_VerifyGap(NewGap) Then clsGaps.Add(NewGap)
    End Sub
    Public Function GapEdit_Replace(ByVal GapId As Integer, ByVal NewGap As clsGap) As Boolean
        If GapEdit_VerifyGap(NewGap, GapId) = True Then
            ' GapId is a 1-based collection index. An out-of-range id returns False before
            ' anything is removed.
            If GapId < 1 Or GapId > clsGaps.Count Then Return False
            clsGaps.Remove(GapId)
            ' The replacement is appended at the end, not put back at GapId, so gap order and
            ' indices change. Numbers are reassigned from position when the file is written.
            clsGaps.Add(NewGap)
            Return True
        Else
            Return False
        End If
    End Function
    Public Function GapEdit_Remove(ByVal GapId As Integer) As Boolean
        If GapId < 1 Or GapId > clsGaps.Count Then Return False
        ' Collection indices are 1-based; every later gap moves down by one after a removal.
        clsGaps.Remove(GapId)
        Return True
    End Function
    Private Function GapEdit_VerifyGap(ByVal NewGap As clsGap, Optional ByVal ReplacedId As Integer = 0) As Boolean
        Dim tmpFileSize As Long = FileSize
        Dim i As Integer
        Dim yGap As clsGap

        'Pre check if the new gap is within limits:
        If NumberOperations.CIntLng(NewGap.Start) > tmpFileSize Or NumberOperations.CIntLng(NewGap.Finish) > tmpFileSize Then
            Form1.DefInstance.LogEntry("clsPartMetRecord.GapEdit_VerifyGap: Cannot add this new gap as its start or finish lies beyond the end of the file.", True, True, "Alert..")
            Return False
        End If

        ' Bounds are inclusive, and only the new gap's start and finish are tested against each
        ' existing gap but the one it replaces.
        For i = 1 To clsGaps.Count
            yGap = clsGaps.Item(i)
            'of gap 2 within gap 1   of gap2 start within gap 1
            If i <> ReplacedId And ((NewGap.Start >= yGap.Start And NewGap.Start <= yGap.Finish) Or (NewGap.Finish >= yGap.Start And NewGap.Finish <= yGap.Finish)) Then
                Form1.DefInstance.LogEntry("clsPartMetRecord.GapEdit_VerifyGap: Cannot add this new gap as it collides with an existing one.. Check the existing gaps carefully.", True, True, "Alert..")
                Return False
            End If
        Next i
        Return True
    End Function
    'easyMule
    ''Something understandably needs to be done with this for processing with the new format,
    ''especially since this file can actually hold 1 or more files in one single file..
    ''Really the class is only only needed for saving the par/known.met file..
    Public Sub ImportKnownMet(ByVal KnownMet As clsKnownMetRecord, ByVal PartMetName As String)
        ' The name is made to end in ".met" before the last four characters are cut off, so
        ' "001.part.met" and "001.part" both give "001.part".
        If PartMetName.ToLower.EndsWith(".met") = False Then PartMetName = PartMetName & ".met"
        clsPartFileName = System.IO.Path.GetFileName(PartMetName.Remove(PartMetName.Length - 4, 4))

        clsTime = KnownMet.time '
        clsHash = KnownMet.Hash
        ' The collection is assigned by reference, so both records share one hash set and changes
        ' through either show in both.
        clsHashSet = KnownMet.HashSet
        clsHashCount = CShort(KnownMet.HashSet.Count) '
        clsTagCount = KnownMet.TagCount '
        ' The numbered tags (name, size, type...) are what WriteToFile writes.
        clsNewTagList = KnownMet.clsNewTagList

        clsFileName = KnownMet.FileName ' = 1 'PT_Name
        '''Omgaan met grote bestanden: 2 unsigned integer words:
        clsFileSize = KnownMet.FileSize ' = 2 'PT_Size
        clsFileType = KnownMet.FileType ' = 3 'PT_Type
        clsFileFormat = KnownMet.FileFormat ' = 4 'PT_Format / PRTag_LastSeenComplete
        clsLastSeenComplete = KnownMet.LastSeenComplete '= 5

        clsDlPriorityOld = KnownMet.DLPriorityOld '= 19
        clsUlPriorityOld = KnownMet.UlPriorityOld '= 23
        clsULPriority = KnownMet.UlPriority '= 25, 25 ''
        clsDLPriority = KnownMet.DLPriority '24, 24 ''
'' This needs to be translated properly. The easyMule file priority is in the opposite direction.
        clsNewPriorityTags = KnownMet.NewPriorityTags

        clsSources = KnownMet.Sources '= 21
        clsPermissions = KnownMet.Permissions 'FT_Permissions = 22;

        clsTransfered = KnownMet.Transferred

        clsCatagory = 0
        clsTransferredReal = 0 ''This needs to be calculated from the gaps.
        ' An imported record starts with no missing ranges.
        clsGaps = New Collection ''VByte as clsGap

        clsUnknownTags = KnownMet.UnknownTags
        clsTagList = KnownMet.TagList

        clsKadLastPublishKey = KnownMet.KadLastPublishKey ', 2 'FT_KADLASTPUB_NOTES  In the old pmt
        clsKadLastPublishSrc = KnownMet.KadLastPublishSrc ', 2 'FT_KADLASTPUB_SRC

        clsMedia_Artist = KnownMet.Media_Artist ',FT_MEDIA_ARTIST
        clsMedia_Album = KnownMet.Media_Album ',FT_MEDIA_ALBUM
        clsMedia_Title = KnownMet.Media_Title ',FT_MEDIA_TITLE
        clsMedia_Length = KnownMet.Media_Length ',FT_MEDIA_LENGTH
        clsMedia_Bitrate = KnownMet.Media_Bitrate ',FT_MEDIA_BITRATE
        clsMedia_Codec = KnownMet.Media_Codec ',FT_MEDIA_CODEC

    End Sub

End Class
