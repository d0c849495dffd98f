''' <summary>
''' Holds one file entry of a known.met or part.met file. RipFromFile reads the header (time,
''' 16-byte hash, extra hashes, tag count) from a file that is already open, then reads each tag and
''' sorts it into clsNewTagList, the part history records or the unknown tags. WriteToFile writes
''' the same layout back. It writes a placeholder tag count first and patches it once it has counted
''' the tags actually written. Most properties read and write clsNewTagList by FileTag key, while
''' the dupe and existence flags are plain fields set by callers and used by GetListViewItem to pick
''' a row colour.
''' </summary>
Public Class clsKnownMetRecord

    Private clsTime As Integer '// Creation time Of the known.met file
    Private clsHash As String '// File Hash
    Private clsHashSet As New Collection '// Collection of additional Hash's When HashCount > 1
    Private clsHashCount As Short '// Hash Count (for additional Hashes)
    Private clsTagCount As Integer '// Tag count
    Private clsFileName As String
    Private clsFileSize As Integer
    Private clsFileType As String
    Private clsFileFormat As String
    Private clsLastSeenComplete As Integer
    Private clsTransfered As Integer
    Private clsPartFileName As String
    Private clsDlPriorityOld As Integer 'Tag 19 doesn't seem to be used, but has been known to appear many times
    Private clsUlPriorityOld As Integer 'Tag 23 Shared Priority - No longer Supported, but mirrors DL Priority
    Private clsULPriority As Integer 'Tag 25 Shared Files Upload Priority
    Private clsDLPriority As Integer 'Tag 24 New Download Priority.. It's about time!
    Private clsNewPriorityTags As Boolean 'New priority tags are present
    Private clsStatus As Integer
    Private clsSources As Integer
    Private clsPermissions As Integer
    Private clsAtTransferred As Long 'Times transferred (all sessions)
    Private clsAtTransferredLo As Integer
    Private clsAtTransferredHi As Integer
    Private clsAtRequested As Integer 'Times requested (all sessions)
    Private clsAtAccepted As Integer 'Times accepted (all sessions)
    Private clsCatagory As Integer
    Private clsSlotRelease As Integer '// The slot release time.. Seconds since advertised to network
    Private clsCrc32 As String
    Private clsMD5 As String
    Private clsFileExists As Boolean
    Private clsPath As String
    Private clsTransferredReal As Long
    Private clsHasDupes As Boolean
    Private clsIsDupe As Boolean
    Private clsExistingDupe As Boolean
    Private clsMissingDupeMaster As Boolean
    Private clsMissingDupeDupe As Boolean
    Private ClsMergeDupe As Boolean
    ''' <summary>
    ''' Holds strPartHistory values, one for each group of 0x70/0x71/0x72 tags read; WriteToFile
    ''' turns each one back into three tags.
    ''' </summary>
    Private clsPartHistory As New Collection
    ''' <summary>
    ''' Largest part history count seen so far; it only rises, see PartHistoryPeakCount.
    ''' </summary>
    Private ClsPartHistoryPeak As Integer
    ''' <summary>
    ''' Tags that are not number tags, not part history and not a recognised media name; WriteToFile
    ''' writes them back as they were read.
    ''' </summary>
    Private clsUnknownTags As New Collection
    ''' <summary>
    ''' One part history record, assembled from three consecutive tags and written back as three
    ''' tags.
    ''' </summary>
    Public Structure strPartHistory
        Dim Start As Integer
        Dim Finish As Integer
        Dim Count As Integer
    End Structure
    'Tags Artist, Title and Album Are not standard with part.met files, however some files contain them.
    'Other archives have been known to include additional tags, but what they mean is unknown
    Private clsTagList As New ArrayList
    Private clsKadLastPublishKey As Integer
    Private clsKadLastPublishSrc As Integer
    'The media tag contains some useful info, regarding music files and the like
    Private clsMedia_Artist As String
    Private clsMedia_Album As String
    Private clsMedia_Title As String
    Private clsMedia_Length As Integer
    Private clsMedia_Bitrate As Integer
    Private clsMedia_Codec As String
    ''' <summary>
    ''' Main store for tag values: properties index it by FileTag, and RipFromFile adds tags with
    ''' Length 1 plus the converted media tags.
    ''' </summary>
    Public clsNewTagList As New clsTagList
    Private clsIsDownload As Boolean

    ''' <summary>
    ''' Reads one record from file FileNo, starting at its current position, so the caller must
    ''' position the file and call once per record in order. On any failure it logs, sets Reslt to 1
    ''' and returns; on success Reslt keeps the caller's value, so the caller should set it first.
    ''' The function result is left as Nothing, and the outcome comes back only through Reslt.
    ''' </summary>
    Public Function RipFromFile(Optional ByRef Reslt As Integer = 0, Optional ByVal SupressMsgs As Boolean = False, Optional ByVal FileNo As Integer = 1)
        Dim MSG As Integer
        Dim clsTemp As New clsTag
        Dim ptr As Integer
        Dim iPtrB As Integer
        Dim sParts() As String
        Dim nSeconds As Integer
        Dim tmpBuf As String
        Dim PartTemp As strPartHistory
        Try
            Dim lBit As Integer = 0

            'Character 1 - The "known.met" Version Tag
            FileGet(FileNo, clsTime)
            'Characters 2 to 16 - The Hash for the File tag
            'characters 16 - 17 Optional Extra Hash of each chunk
            'Character 17 - 19 Count of Hashes
            clsHash = "                " 'Ensure 16 chars long
            ' FileGet fills a String with as many characters as it already holds, so the 16 spaces
            ' make it read exactly 16 bytes.
            FileGet(FileNo, clsHash)
            FileGet(FileNo, clsHashCount)
            ' A count of zero or less reads no extra hashes.
            For iPtrB = 1 To clsHashCount
                ' Reset to 16 spaces on each pass so every extra hash read takes exactly 16 bytes.
                tmpBuf = "                "
                FileGet(FileNo, tmpBuf)
                clsHashSet.Add(tmpBuf)
            Next
            'Character 19 to 20 Number of tags in this file
            FileGet(FileNo, clsTagCount)
            ' Counts above 100000 or below zero are taken as a sign of corruption. Only a No
            ' answer aborts; Yes or Cancel carries on reading tags.
            If clsTagCount > 100000 Or clsTagCount < 0 Then
                If SupressMsgs Then
                    Form1.DefInstance.LogEntry("This file has an absurd amount of tags in it. It may be corrupted. Dialog Suppressed.", True, False, "Alert..")
                    ' With dialogs suppressed the answer is taken as No, so the read aborts.
                    MSG = MsgBoxResult.No
                Else
                    MSG = MessageBox.Show("This file has an absurd amount of tags in it. It may be corrupted. Want to try and load anyway?", "Eeek!", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If

                If MSG = MsgBoxResult.No Then
                    ' Jumps to the Catch below, which logs the error and sets Reslt.
                    Throw New Exception() 'Use the error system
                End If
            End If
            ptr = 0
            ' Reads exactly clsTagCount tags unless one of them fails.
            Do While ptr < clsTagCount
                ptr += 1
                clsTemp = New clsTag
                ' A failed tag read zeroes TagCount and abandons the record through the Catch.
                If clsTemp.ReadTag(FileNo) = False Then
                    clsTagCount = 0
                    Throw New Exception()
                End If
                ' Tags with Length 1 go straight into clsNewTagList; all others are sorted first
                ' by Ident, then by name.
                If clsTemp.Length = 1 Then
                    'If new number tag..
                    clsNewTagList.Add(clsTemp)
                Else
                    'if Original String tag..
                    Select Case clsTemp.Ident
                        ' Part history arrives as three tags in order: 0x70 and 0x71 fill
                        ' PartTemp, and 0x72 completes it. Continue Do moves on to the next tag.
                        Case &H70
                            'Start of Part
                            PartTemp.Start = clsTemp.Dword1
                            Continue Do
                        Case &H71
                            'Finish of Part
                            PartTemp.Finish = clsTemp.Dword1
                            Continue Do
                        Case &H72
                            PartTemp.Count = clsTemp.Dword1
                            ' Keeps the largest Count seen, because the property setter ignores
                            ' smaller values.
                            PartHistoryPeakCount = clsTemp.Dword1
                            ' PartTemp is a structure, so Add stores a copy and PartTemp can be
                            ' reused for later tags without changing stored records. A 0x72 with
                            ' no 0x70 or 0x71 before it reuses the Start and Finish of the
                            ' previous record.
                            clsPartHistory.Add(PartTemp)
                            Continue Do
                        Case Else
                            ' Named tags are matched case-insensitively and rebuilt as numbered
                            ' tags 208 to 213, so they are written back under those numbers, not
                            ' under their names.
                            Select Case clsTemp.String1.ToLower
                                Case "artist" '(Some versions of the program, obviously)
                                    clsNewTagList.Add(New clsTag(208, clsTemp.String2))
                                Case "album" '(Some versions of the program, obviously).. Who cares anyway?
                                    clsNewTagList.Add(New clsTag(209, clsTemp.String2))
                                Case "bitrate" '(Some versions of the program, obviously)
                                    clsNewTagList.Add(New clsTag(212, clsTemp.Dword1))
                                Case "codec" '(Some versions of the program, obviously)
                                    clsNewTagList.Add(New clsTag(213, clsTemp.Dword1))
                                Case "length" '(Some versions of the program, obviously)
                                    ' Converts h:m:s text to seconds: "3:25" gives 25 + 3*60 =
                                    ' 205, and "1:02:03" gives 3 + 2*60 + 3600 = 3723. With more
                                    ' than three parts, nSeconds keeps its earlier value.
                                    ' Non-numeric parts throw and end the read through the Catch.
                                    sParts = clsTemp.String2.Split(":")
                                    Select Case sParts.GetUpperBound(0)
                                        Case 0
                                            nSeconds = CInt(sParts(0))
                                        Case 1
                                            nSeconds = CInt(sParts(1)) + CInt(CDbl(sParts(0)) * 60)
                                        Case 2
                                            nSeconds = CInt(sParts(2)) + CInt(CDbl(sParts(1)) * 60) + (CInt(sParts(0)) * 3600)
                                    End Select
                                    clsNewTagList.Add(New clsTag(211, nSeconds))
                                Case "title" '(Some versions of the program, obviously)
                                    clsNewTagList.Add(New clsTag(210, clsTemp.String2))
                                Case Else
                                    ' Goes through the UnknownTags property, which is the same
                                    ' collection WriteToFile writes back.
                                    UnknownTags.Add(clsTemp)
                            End Select
                    End Select
                End If
            Loop
            ' Logged only when verbose logging is on.
            If IniVerbose AndAlso clsPartHistory.Count > 0 Then Form1.DefInstance.LogEntry("Known.met: Part history found. Count: " & clsPartHistory.Count.ToString & " for file: " & clsFileName, True, False, "Alert..")

        Catch ex As Exception

            With Form1.DefInstance
                ' Shows the message box unless suppressed; the details come from the Err object,
                ' which the caught exception fills.
                Call .LogEntry("Known.met/Part.met: There was an error processing this .met file." & vbNewLine & "No: " & Err.Number & vbNewLine & "Description: " & Err.Description & vbNewLine & "Source: " & Err.Source & vbNewLine & "The program may not be able to continue..", True, Not SupressMsgs, "Alert..")
            End With
            ' Tells the caller this record failed; the file position stays wherever the failing
            ' read left it.
            Reslt = 1
            'Ignore this known.met.. This usually indicates the file is being used elsewhere, but sometimes can have other causes..

        End Try
    End Function

    '****************************************
    'EXPORT TO LISTVIEW
    '****************************************

    Public Function GetListViewItemSmall() As ListViewItem
        Dim lBit As Integer = 0
        ' Builds the compact row: name, path, size, hash, time, then the all-session transferred,
        ' requested and accepted counts. Subitem order decides which column each value lands in.
        Dim lvi As New ListViewItem
        lvi.Text = FileName
        lvi.SubItems.Add(clsPath)
        lvi.SubItems.Add(NumberOperations.FormatFileSize(CDbl(FileSize)))
        ' The hash is held as raw characters and converted to text for display.
        lvi.SubItems.Add(MetFile.BytestoString(clsHash))
        lvi.SubItems.Add(NumberOperations.FormatTime(clsTime, -1))

        lvi.SubItems.Add(NumberOperations.FormatFileSize(statTransferred))
        lvi.SubItems.Add(NumberOperations.Format_Number(statRequested, 0))
        lvi.SubItems.Add(NumberOperations.Format_Number(statAccepted, 0))
        Return lvi
    End Function

    ''' <summary>
    ''' Builds the full row, adding MD5, CRC32, file type, unknown tag count, part history count and
    ''' upload priority, so its columns differ from GetListViewItemSmall.
    ''' </summary>
    Public Function GetListViewItem() As ListViewItem
        Dim lvi As New ListViewItem
        lvi.Text = FileName
        lvi.SubItems.Add(clsPath)
        lvi.SubItems.Add(NumberOperations.FormatFileSize(CDbl(FileSize)))
        lvi.SubItems.Add(MetFile.BytestoString(clsHash))
        lvi.SubItems.Add(MetFile.BytestoString(clsMD5))
        lvi.SubItems.Add(MetFile.BytestoString(clsCrc32))
        lvi.SubItems.Add(NumberOperations.FormatTime(clsTime, -1))
        ' Comparing a String to Nothing with = is also true for an empty string, so an empty
        ' format shows just the type.
        If FileFormat = Nothing Then
            lvi.SubItems.Add(MetFile.GetFileType(FileName))
        Else
            lvi.SubItems.Add(MetFile.GetFileType(FileName) & " (" & FileFormat & ")")
        End If
        lvi.SubItems.Add(clsUnknownTags.Count)
        lvi.SubItems.Add(NumberOperations.Format_Number(clsPartHistory.Count, 0))
        lvi.SubItems.Add(MetFile.GetULPriority(UlPriority))

        lvi.SubItems.Add(NumberOperations.FormatFileSize(statTransferred))
        lvi.SubItems.Add(NumberOperations.Format_Number(statRequested, 0))
        lvi.SubItems.Add(NumberOperations.Format_Number(statAccepted, 0))

        ' Only the first matching flag sets the colour, in this order: download, waiting dupe,
        ' merged dupe, has dupes, missing dupe, missing file. A row matching none keeps the
        ' default colour.
        If Prefs.ListColourKnownMet Then
            If clsIsDownload Then
                lvi.ForeColor = Color.DarkViolet
            ElseIf clsIsDupe Then 'Waiting to be merged
                lvi.ForeColor = Color.Blue
            ElseIf clsExistingDupe Then 'A successful merge
                lvi.ForeColor = Color.Green
            ElseIf clsHasDupes Then 'Has dupes waiting to be merged
                lvi.ForeColor = Color.DarkBlue
            ElseIf clsMissingDupeDupe Or clsMissingDupeMaster Then
                lvi.ForeColor = Color.DarkRed
            ElseIf Not clsFileExists Then
                lvi.ForeColor = Color.FromArgb(63, 63, 63)
            End If
        End If
        Return lvi
    End Function

    '****************************************
    'EXPORT TO FILE
    '****************************************

    '//
    '//
    '//Ok.. We shouldn't need to be using part history, as that is WITHIN the loaded file..
    '//The tag with ident == 73 gets an extra ID of byte to index it properly
    '//
    '//

    Public Sub WriteToFile(Optional ByRef FileNo As Integer = 1, Optional ByVal ExcludePartHistory As Boolean = False)
        ' Writes this record at the current position of FileNo, in the layout RipFromFile reads.
        ' The extra hash count is taken from clsHashSet.Count, not from HashCount, so only the
        ' collection's contents decide how many hashes are written.
        Dim ctr2 As Integer
        Dim PartHistoryTmp As strPartHistory
        'The first character is always the same(73)
        FilePut(FileNo, clsTime)
        'The file hash..
        FilePut(FileNo, clsHash, , True)
        'The number of extra hashes
        FilePut(FileNo, CShort(clsHashSet.Count))
        Dim ctr As Integer
        For ctr2 = 1 To clsHashSet.Count
            ' Each hash is written as a fixed-length string with no length prefix, matching the
            ' 16-byte reads.
            FilePut(FileNo, CStr(clsHashSet(ctr2)), , True)
        Next
        ' Remembers where the tag count goes, then writes 0 as a placeholder Integer.
        Dim pos2 As Integer = Seek(FileNo)
        FilePut(FileNo, 0)

        'Number of Tags
        For ctr2 = 0 To clsNewTagList.clsTagArray.Count - 1
            ' Only tags whose WriteTag returns True are counted, so the patched count matches the
            ' bytes written.
            ' Float tags (type 4) are left out when the Write Float tags option is off.
            If (clsNewTagList.clsTagArray(ctr2).Type <> clsTag.MTypes.Type_Float Or Prefs.OptionsWriteFloatTags) AndAlso clsNewTagList.clsTagArray(ctr2).WriteTag(FileNo) Then ctr += 1
        Next
        ' Unknown tags are late bound, so each item must provide Type and writetag.
        For ctr2 = 1 To clsUnknownTags.Count
            If (clsUnknownTags(ctr2).Type <> clsTag.MTypes.Type_Float Or Prefs.OptionsWriteFloatTags) AndAlso clsUnknownTags(ctr2).writetag(FileNo) Then ctr += 1
        Next

        ' Leaving out part history also leaves it out of the tag count.
        If Not ExcludePartHistory Then

            For ctr2 = 1 To clsPartHistory.Count
                PartHistoryTmp = clsPartHistory(ctr2)
                With PartHistoryTmp
                    ' Each record becomes three tags named by its zero-based index; for example,
                    ' the first record writes 0x70, 0x71 and 0x72, each with the name "0".
                    WriteTag(&H70, CStr(ctr2 - 1), .Start, FileNo)
                    WriteTag(&H71, CStr(ctr2 - 1), .Finish, FileNo)
                    WriteTag(&H72, CStr(ctr2 - 1), .Count, FileNo)
                End With
            Next
            ' WriteTag reports nothing back, so all of these tags are counted as written; two
            ' records add 6.
            ctr += clsPartHistory.Count * 3
        End If

        'Update the number of tags at the start of file
        ctr2 = Seek(FileNo)
        ' In Binary mode the record number is a byte position, so this overwrites the placeholder.
        ' The Seek afterwards restores the position to the end of the record, so the next record
        ' follows it.
        FilePut(FileNo, ctr, pos2)
        Seek(FileNo, ctr2)
    End Sub

    ''' <summary>
    ''' Writes one part history tag: a type byte of 3, a Short name length, the identifier byte, the
    ''' index text and a 4-byte value. The length counts the identifier byte plus the text, so index
    ''' "0" gives 2 and index "11" gives 3.
    ''' </summary>
    Public Sub WriteTag(ByRef Identifier As Byte, ByRef Number As String, ByRef Dword As Integer, Optional ByRef FileNo As Integer = 1)
        FilePut(FileNo, CByte(&H3))
        FilePut(FileNo, CShort(Len(Number) + 1))
        FilePut(FileNo, Identifier)
        FilePut(FileNo, Number, , True)
        FilePut(FileNo, Dword)
    End Sub

    Public Function GetLink(Optional ByVal Html As Boolean = False) As String
        Dim Lbit As Integer = 0
        Dim strLink As String
        Dim strTmp As String = ""
        strLink = "ed2k://|file|"
        If Html Then
            strTmp = FileName.Replace(" ", "%20")
        Else
            strTmp = FileName.Replace(" ", ".")
        End If
        strLink &= strTmp & "|" & FileSize.ToString & "|" & MetFile.BytestoString(clsHash) & "|/"
        Return strLink
    End Function

    '****************************************
    'PROPERTIES
    '****************************************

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
    ''' <summary>
    ''' Holds the count read from the file; WriteToFile ignores it and writes clsHashSet.Count
    ''' instead.
    ''' </summary>
    Public Property HashCount() As Short
        Get
            HashCount = clsHashCount
        End Get
        Set(ByVal Value As Short)
            clsHashCount = Value
        End Set
    End Property
    ''' <summary>
    ''' RipFromFile fills this with 16-character strings; whatever it holds is what WriteToFile
    ''' writes as extra hashes.
    ''' </summary>
    Public Property HashSet() As Collection
        Get
            HashSet = clsHashSet
        End Get
        Set(ByVal Value As Collection)
            clsHashSet = Value
        End Set
    End Property
    ''' <summary>
    ''' Holds the count from the header, or 0 after a failed tag read; WriteToFile counts the tags
    ''' itself and does not use it.
    ''' </summary>
    Public Property TagCount() As Integer
        Get
            Return clsTagCount
        End Get
        Set(ByVal Value As Integer)
            clsTagCount = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes clsNewTagList under FileTag.FileName; the other tag-backed properties below
    ''' work the same way with their own keys.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return CStr(clsNewTagList(FileTag.FileName))
        End Get
        Set(ByVal Value As String)
            clsNewTagList(FileTag.FileName) = Value
        End Set
    End Property
    ''' <summary>
    ''' Converts between the Long property and the stored tag value through NumberOperations in both
    ''' directions.
    ''' </summary>
    Public Property FileSize() As Long
        Get
            Return NumberOperations.CIntLng(clsNewTagList(FileTag.FileSize))
        End Get
        Set(ByVal Value As Long)
            clsNewTagList(FileTag.FileSize) = NumberOperations.CLngInt(Value)
        End Set
    End Property
    Public Property FileType() As String
        Get
            Return CStr(clsNewTagList(FileTag.FileType))
        End Get
        Set(ByVal Value As String)
            clsNewTagList(FileTag.FileType) = Value
        End Set
    End Property
    Public Property FileFormat() As String
        Get
            Return CStr(clsNewTagList(FileTag.FileFormat))
        End Get
        Set(ByVal Value As String)
            clsNewTagList(FileTag.FileFormat) = Value
        End Set
    End Property
    Public Property LastSeenComplete() As Integer
        Get
            LastSeenComplete = clsNewTagList(FileTag.LastSeenComplete)
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList(FileTag.LastSeenComplete) = Value
        End Set
    End Property
    Public Property Transferred() As Integer
        Get
            Transferred = clsNewTagList(FileTag.Transferred)
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList(FileTag.Transferred) = Value
        End Set
    End Property
    Public Property PartFileName() As String
        Get
            PartFileName = CStr(clsNewTagList(FileTag.PartFileName))
        End Get
        Set(ByVal Value As String)
            clsNewTagList(FileTag.PartFileName) = Value
        End Set
    End Property
    Public Property DLPriority() As Integer
        Get
            Return CInt(clsNewTagList(FileTag.Dl_Priority))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList(FileTag.Dl_Priority) = Value
        End Set
    End Property
    Public Property DLPriorityOld() As Integer 'Tag 19- Appears to be a duplicate, but nobody uses it, no need to wast space
        Get
            Return CInt(clsNewTagList(FileTag.Priority_Old))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList(FileTag.Priority_Old) = Value
        End Set
    End Property
    Public Property UlPriorityOld() As Integer 'Tag 23 shared file priority- Obsolete.. Kept for compatibility
        Get
            Return CInt(clsNewTagList(FileTag.Ul_Priority_Old))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList(FileTag.Ul_Priority_Old) = Value
        End Set
    End Property
    Public Property UlPriority() As Integer 'Tag 25- Shared File Priority
        Get
            Return CInt(clsNewTagList(FileTag.Ul_Priority))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList(FileTag.Ul_Priority) = Value
        End Set
    End Property
    ''' <summary>
    ''' A plain field, unlike the tag-backed priority values around it.
    ''' </summary>
    Public Property NewPriorityTags() As Boolean 'DL and UL priority available in separate tags
        Get
            Return clsNewPriorityTags
        End Get
        Set(ByVal Value As Boolean)
            clsNewPriorityTags = Value
        End Set
    End Property
    Public Property Status() As Integer
        Get
            Return CInt(clsNewTagList(FileTag.Status))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList(FileTag.Status) = Value
        End Set
    End Property
    Public Property Sources() As Integer
        Get
            Return CInt(clsNewTagList(FileTag.Sources))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList(FileTag.Sources) = Value
        End Set
    End Property
    Public Property Permissions() As Integer
        Get
            Return CInt(clsNewTagList(FileTag.Permissions))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList(FileTag.Permissions) = Value
        End Set
    End Property
    ''' <summary>
    ''' Combines two stored tags, the low and high parts, into one Long, and setting it splits the
    ''' value back into both. statTransferredLo and statTransferredHi below each write one part,
    ''' which changes the combined value read here.
    ''' </summary>
    Public Property statTransferred() As Long
        Get
            Return NumberOperations.MergeInt64(CInt(clsNewTagList(FileTag.Stat_Transferred)), CInt(clsNewTagList(FileTag.Stat_TransferredHigh)))
        End Get
        Set(ByVal value As Long)
            clsNewTagList(FileTag.Stat_Transferred) = NumberOperations.GetLowInt64(value)
            clsNewTagList(FileTag.Stat_TransferredHigh) = NumberOperations.GetHiInt64(value)
        End Set
    End Property
    Public Property statTransferredLo() As Int32
        Get
            Return CInt(clsNewTagList(FileTag.Stat_Transferred))
        End Get
        Set(ByVal Value As Int32)
            clsNewTagList(FileTag.Stat_Transferred) = CInt(Value)
        End Set
    End Property
    Public Property statTransferredHi() As Int32
        Get
            Return CInt(clsNewTagList(FileTag.Stat_TransferredHigh))
        End Get
        Set(ByVal Value As Int32)
            clsNewTagList(FileTag.Stat_TransferredHigh) = CInt(Value)
        End Set
    End Property
    Public Property statRequested() As Integer
        Get
            Return CInt(clsNewTagList(FileTag.Stat_Requests))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList(FileTag.Stat_Requests) = Value
        End Set
    End Property
    Public Property statAccepted() As Integer
        Get
            Return CInt(clsNewTagList(FileTag.Stat_Accepted))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList(FileTag.Stat_Accepted) = Value
        End Set
    End Property
    Public Property Catagory() As Integer
        Get
            Return CInt(clsNewTagList(FileTag.Category))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList(FileTag.Category) = Value
        End Set
    End Property
    ''' <summary>
    ''' Shown through MetFile.BytestoString, like the hash.
    ''' </summary>
    Public Property Crc32() As String
        Get
            Crc32 = clsCrc32
        End Get
        Set(ByVal Value As String)
            clsCrc32 = Value
        End Set
    End Property
    Public Property Md5() As String
        Get
            Md5 = clsMD5
        End Get
        Set(ByVal Value As String)
            clsMD5 = Value
        End Set
    End Property
    Public Property FileExists() As Boolean
        Get
            Return clsFileExists
        End Get
        Set(ByVal Value As Boolean)
            clsFileExists = Value
        End Set
    End Property
    Public Property Path() As String
        Get
            Return clsPath
        End Get
        Set(ByVal Value As String)
            clsPath = Value
        End Set
    End Property
    ''' <summary>
    ''' A plain field, separate from the tag-backed statTransferred.
    ''' </summary>
    Public Property statTransferredReal() As Long
        Get
            Return clsTransferredReal
        End Get
        Set(ByVal Value As Long)
            clsTransferredReal = Value
        End Set
    End Property
    Public Property HasDupes() As Boolean
        Get
            Return clsHasDupes
        End Get
        Set(ByVal Value As Boolean)
            clsHasDupes = Value
        End Set
    End Property
    Public Property IsDupe() As Boolean
        Get
            Return clsIsDupe
        End Get
        Set(ByVal Value As Boolean)
            clsIsDupe = Value
        End Set
    End Property
    Public Property ExistingDupe() As Boolean
        Get
            Return clsExistingDupe
        End Get
        Set(ByVal Value As Boolean)
            clsExistingDupe = Value
        End Set
    End Property
    ''' <summary>
    ''' Backed by clsMissingDupeMaster; this flag or MissingIsDupe gives the dark red row colour.
    ''' </summary>
    Public Property MissingHasDupes() As Boolean
        Get
            Return clsMissingDupeMaster
        End Get
        Set(ByVal Value As Boolean)
            clsMissingDupeMaster = Value
        End Set
    End Property
    Public Property MissingIsDupe() As Boolean
        Get
            Return clsMissingDupeDupe
        End Get
        Set(ByVal Value As Boolean)
            clsMissingDupeDupe = Value
        End Set
    End Property
    ''' <summary>
    ''' Items must be strPartHistory values, because WriteToFile copies each one into that
    ''' structure.
    ''' </summary>
    Public Property PartHistory() As Collection
        Get
            Return clsPartHistory
        End Get
        Set(ByVal Value As Collection)
            clsPartHistory = Value
        End Set
    End Property
    ''' <summary>
    ''' Items must provide Type and writetag, because WriteToFile calls them late bound.
    ''' </summary>
    Public Property UnknownTags() As Collection
        Get
            Return clsUnknownTags
        End Get
        Set(ByVal Value As Collection)
            clsUnknownTags = Value
        End Set
    End Property
    Public Property TagList() As ArrayList
        Get
            Return clsTagList
        End Get
        Set(ByVal Value As ArrayList)
            clsTagList = Value
        End Set
    End Property
    Public Property KadLastPublishKey() As Integer 'Tag 32
        Get
            Return CInt(clsNewTagList(FileTag.KadLastPublishKey))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList(FileTag.KadLastPublishKey) = Value
        End Set
    End Property
    Public Property KadLastPublishSrc() As Integer
        Get
            Return CInt(clsNewTagList(FileTag.KadLastPublishSrc)) 'Doesn't Seem to be used
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList(FileTag.KadLastPublishSrc) = Value
        End Set
    End Property

    Public Property Media_Artist() As String
        Get
            Return CStr(clsNewTagList(FileTag.Media_Artist))
        End Get
        Set(ByVal Value As String)
            clsNewTagList(FileTag.Media_Artist) = Value
        End Set
    End Property
    Public Property Media_Album() As String
        Get
            Return CStr(clsNewTagList(FileTag.Media_Album))
        End Get
        Set(ByVal Value As String)
            clsNewTagList(FileTag.Media_Album) = Value
        End Set
    End Property
    Public Property Media_Title() As String
        Get
            Return CStr(clsNewTagList(FileTag.Media_Title))
        End Get
        Set(ByVal Value As String)
            clsNewTagList(FileTag.Media_Title) = Value
        End Set
    End Property
    Public Property Media_Length() As Integer
        Get
            Return CInt(clsNewTagList(FileTag.Media_Length))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList(FileTag.Media_Length) = Value
        End Set
    End Property
    Public Property Media_Bitrate() As Integer
        Get
            Return CInt(clsNewTagList(FileTag.Media_Bitrate))
        End Get
        Set(ByVal Value As Integer)
            clsNewTagList(FileTag.Media_Bitrate) = Value
        End Set
    End Property
    Public Property Media_Codec() As String
        Get
            Return CStr(clsNewTagList(FileTag.Media_Codec))
        End Get
        Set(ByVal Value As String)
            clsNewTagList(FileTag.Media_Codec) = Value
        End Set
    End Property
    Public Property MergeDupe() As Boolean
        Get
            Return ClsMergeDupe
        End Get
        Set(ByVal Value As Boolean)
            ClsMergeDupe = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter only raises the stored value, so this tracks the largest count seen, starting
    ''' from 0; a smaller or negative value is ignored.
    ''' </summary>
    Public Property PartHistoryPeakCount() As Integer
        Get
            Return ClsPartHistoryPeak
        End Get
        Set(ByVal Value As Integer)
            If Value > ClsPartHistoryPeak Then ClsPartHistoryPeak = Value
        End Set
    End Property
    ''' <summary>
    ''' Takes colour priority over every dupe flag in GetListViewItem.
    ''' </summary>
    Public Property IsDownload() As Boolean
        Get
            Return clsIsDownload
        End Get
        Set(ByVal Value As Boolean)
            clsIsDownload = Value
        End Set
    End Property
End Class
