' Reads and writes the binary records of clients.met, server.met and a friends list, and supplies
' helpers: tag writers, hex conversion, labels for numeric codes, shared-folder discovery from
' config files, and backing up a file before it is overwritten. RipClient, RipFriends,
' RipServerMet and ReadString take a file number already opened in binary mode and consume one
' record per call, so the caller opens the file, reads the header, loops and closes it; the Write
' routines mirror them. Records move through the shared ClientDatabase and ServerBase, and the
' shared Result carries dialog answers. Option Compare Text makes every string =, <> and Select
' Case here case-insensitive.
Option Compare Text

Module MetFile
  '/////////////////////////////////////////////////////////////////////////////////////////////////////////////
  'server.met stuff

  ' Server.met is shared and clients.met is indivdual to the pc they were on.
  ' Stripping a server of name and other garbage may/probably will cause
  ' purging if client and server name do not match..Remember when universes
  ' did not auto match name on servers? By stripping a server, you are
  ' possibly forcing the client to redownload server.met the next time it
  ' connects. 

  'Added support for new last ping
  'Added support For UDPFlags mod

  Dim IgnoreUnknownTags As Boolean
  ''' <summary>
  ''' Set to True when the user presses Cancel on an unknown-tag dialog in RipServerMet. This module
  ''' never sets it back to False, so those dialogs stay off for later calls while the log entries
  ''' continue.
  ''' </summary>
  Dim IgnoreUnknownServerTags As Boolean

  'MetFile.RipServerMet will read each string from the .met

  'MetFile.ReadClientMetFile - Reads in clients.met
  'MetFile.RipFriends  - rips friends.
  'MetFile.WriteFriend

  'MetFile.StripDirFromString -Self explanatory. Returns a valid path!
  'MetFile.GetClientVersion
  'MetFile.GetFileType - Returns a valid filetype for the passed string
  'MetFile.BytestoString     - Turns raw byte stream into string
  'MetFile.StringtoBytes     - turns bytestream into actual bytes

  Function GrabSharedDirs() As String()
    ' Builds a list of existing folders, without duplicates, from three config files in order: the
    ' incoming folder in preferences.ini, the Incoming key of each Cat#n section in Category.ini,
    ' then the lines of shareddir.dat. ArraySize counts filled slots. The array is grown before
    ' each source and trimmed back to ArraySize entries after it, so the result has no empty tail.
    ' Folders missing on disk are skipped, and AddStringArray drops case-insensitive duplicates.
    Dim CriticalMissing As Boolean
    Dim NotFound As Boolean
    Dim NoOfCats As Integer
    Dim CatArray() As String
    Dim FileLen As Integer
    Dim FileStr As String
    Dim FileName As String
    Dim FileNo As Integer
    Dim I As Integer
    Dim candidateDir As String
    Dim ArraySize As Integer
    FileStr = New String(Chr(0), 255)
    FileName = Prefs.PathEmulesConfigFolder & "preferences.ini"
    ' Starts with one slot so the incoming folder can go to index 0. If that folder does not
    ' exist, the slot stays Nothing and ArraySize stays 0, so the next source writes over it.
    ReDim CatArray(0)
    ArraySize = 0
    If IO.File.Exists(FileName) Then
      If IniVerbose Then Form1.DefInstance.LogEntry("GrabSharedDirs: " & FileName & " Found!", True, False, "Alert..")
      candidateDir = IniFile.ReadIniStringExternal(FileName, "eMule", "IncomingDir", "")
      If IO.Directory.Exists(candidateDir) = True Then
        CatArray(0) = candidateDir
        ArraySize = 1
      End If
    Else
      If IniVerbose Then Form1.DefInstance.LogEntry("GrabSharedDirs: " & FileName & " cannot be found.", True, False, "Alert..")
      ' A missing preferences.ini or shareddir.dat sets CriticalMissing as well as NotFound. A
      ' missing Category.ini sets only NotFound, so in that case the final warning goes out with
      ' the critical flag false.
      NotFound = True
      CriticalMissing = True
    End If

    FileName = Prefs.PathEmulesConfigFolder & "Category.ini"
    If IO.File.Exists(FileName) Then
      If IniVerbose Then Form1.DefInstance.LogEntry("GrabSharedDirs: " & FileName & " Found!", True, False, "Alert..")
      'We have the file, lets extract from it all the directories and parse them into the array

      NoOfCats = IniFile.ReadIniIntExternal(FileName, "General", "Count", 0)
      If NoOfCats > 0 Then
        ' Upper bound NoOfCats gives NoOfCats + 1 slots, enough for one earlier entry plus every
        ' category. Example: the incoming folder was found (ArraySize 1) and Count=3, giving slots
        ' 0..3, so Cat#1..Cat#3 can fill 1..3.
        ReDim Preserve CatArray(NoOfCats)
        For I = 1 To NoOfCats
          candidateDir = IniFile.ReadIniStringExternal(FileName, "Cat#" & CStr(I), "Incoming", "")
          If IO.Directory.Exists(candidateDir) = True Then
            ' AddStringArray stores at index ArraySize only when no earlier slot matches. The
            ' count moves on only after a True return, so a duplicate leaves the slot free for the
            ' next candidate.
            If AddStringArray(candidateDir, CatArray, ArraySize) = True Then
              ArraySize += 1
            End If
          End If
        Next I
        If IniVerbose Then Form1.DefInstance.LogEntry("GrabSharedDirs: " & NoOfCats.ToString & " cats loaded.", True, False, "Alert..")
        ' Trims to the slots actually filled. When nothing was added, ArraySize is 0 and upper
        ' bound -1 yields an empty array.
        ReDim Preserve CatArray(ArraySize - 1)
      Else
        If IniVerbose Then Form1.DefInstance.LogEntry("GrabSharedDirs: " & FileName & " Has no catagories.", True, False, "Alert..")
      End If
    Else
      If IniVerbose Then Form1.DefInstance.LogEntry("GrabSharedDirs: " & FileName & " cannot be found or is empty.", True, False, "Alert..")
      NotFound = True
    End If

    FileName = Prefs.PathEmulesConfigFolder & "shareddir.dat"
    If IO.File.Exists(FileName) Then
      If IniVerbose Then Form1.DefInstance.LogEntry("GrabSharedDirs: " & FileName & " Found!", True, False, "Alert..")
      FileNo = FreeFile()
      FileOpen(FileNo, FileName, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
      FileLen = CInt(LOF(FileNo))
      If FileLen > 0 Then
        ' FileGet fills a string up to its current length, so the buffer is sized to the whole
        ' file and read in one call.
        FileStr = New String(Chr(0), CInt(LOF(FileNo)))
        FileGet(FileNo, FileStr)
        FileClose(FileNo)
        ' Example: 'C:\a' CRLF 'C:\b' CRLF becomes 'C:\a|C:\b'. Trimming the trailing delimiter
        ' keeps Split from producing an empty last entry.
        FileStr = FileStr.Replace(vbCrLf, "|").TrimEnd("|"c) 'repl cr/vb with | and trim that delimiter
        Dim Dirs() As String = FileStr.Split("|"c)
        ' Makes room for every line. With ArraySize 3 and two lines (upper bound 1) the upper
        ' bound becomes 4, giving slots 0..4, of which 3 and 4 are free.
        ReDim Preserve CatArray(ArraySize + Dirs.GetUpperBound(0))
        For I = 0 To Dirs.GetUpperBound(0)
          If IO.Directory.Exists(Dirs(I)) = True Then
            If AddStringArray(Dirs(I), CatArray, ArraySize) = True Then
              ArraySize += 1
            End If
          End If
        Next
        If IniVerbose Then Form1.DefInstance.LogEntry("GrabSharedDirs: " & FileName & " loaded ok.", True, False, "Alert..")
        ReDim Preserve CatArray(ArraySize - 1)
      Else
        'Hmmm. Found it but, its empty!
        FileClose(FileNo)
        If IniVerbose Then Form1.DefInstance.LogEntry("GrabSharedDirs: " & FileName & " Found, but empty.", True, False, "Alert..")
      End If
    Else
      If IniVerbose Then Form1.DefInstance.LogEntry("GrabSharedDirs: " & FileName & " cannot be found.", True, False, "Alert..")
      NotFound = True
      CriticalMissing = True
    End If

    ' The warning is logged once, after all three sources, so one message covers every missing
    ' file. The folders collected so far are still returned.
    If NotFound = True Then
      Form1.DefInstance.LogEntry("Could not find all files containing shared dirs." _
& "Do not save your known.met file after processing since dupe checking has been seriously impaired." _
& vbCrLf & "I require preferences.ini, shareddir.dat and if it exists category.ini. All reside in eMules folder.", _
True, CriticalMissing, "Missing Shared Dirs..")
    Else
      Form1.DefInstance.LogEntry("GrabSharedDirs: Found " & CStr(CatArray.GetUpperBound(0) + 1) & " folders containing shared files.", True, False, "Alert..")
    End If
    If IniVerbose Then
      Form1.DefInstance.LogEntry("GrabSharedDirs: List of shared dirs found follows:", True, False, "Alert..")
      ' Join writes one folder per line into a single log entry.
      Form1.DefInstance.LogEntry("GrabSharedDirs: " & Join(CatArray, vbCrLf), True, False, "Alert..")
    End If
    Return CatArray
  End Function

  ''' <summary>
  ''' Reads one clients.met record at the current position of FileNo: the 16-character user hash, a
  ''' ClientStruct block, for version 18 a key length and a key of MAXPUBKEYSIZE characters, then
  ''' ExtraBytesToRead further bytes kept as ExtendedBytes. The struct fields are copied into a
  ''' CreditStruct, and MergeInt64 rebuilds Downloaded and Uploaded from the Lo/Hi pairs. Read
  ''' failures are not caught here and pass to the caller.
  ''' </summary>
  Public Function RipClient(ByVal MetVersion As Integer, Optional ByRef FileNo As Integer = 1, Optional ByVal ExtraBytesToRead As Integer = 0) As CreditStruct
    Dim TmpClient As ClientStruct
    Dim ExBytes As String
    Dim userrecord As CreditStruct
    ' FileGet reads as many characters as the target string holds, so the hash is pre-sized to 16
    ' characters. The key and the extra bytes below are pre-sized the same way.
    userrecord.UserHash = "                "

    FileGet(FileNo, userrecord.UserHash)

    FileGet(FileNo, TmpClient)
    If MetVersion = 18 Then
      FileGet(FileNo, userrecord.KeyLength)
      userrecord.RsaKey = New String(" "c, MAXPUBKEYSIZE)
      FileGet(FileNo, userrecord.RsaKey)
    End If
    ExBytes = ""
    ' Extra bytes are read only when more than one is requested. Otherwise ExtendedBytes is an
    ' empty string, which WriteClient then skips.
    If ExtraBytesToRead > 1 Then
      ExBytes = Space(ExtraBytesToRead)
      FileGet(FileNo, ExBytes)
    End If
    userrecord.ExtendedBytes = ExBytes
    userrecord.UploadedLo = TmpClient.UploadedLo
    userrecord.DownloadedLo = TmpClient.DownloadedLo
    userrecord.LastSeen = TmpClient.LastSeen
    userrecord.UploadedHi = TmpClient.UploadedHi
    userrecord.DownloadedHi = TmpClient.DownloadedHi
    userrecord.Reserved3 = TmpClient.Reserved3
    userrecord.Downloaded = MergeInt64(userrecord.DownloadedLo, userrecord.DownloadedHi)
    userrecord.Uploaded = MergeInt64(userrecord.UploadedLo, userrecord.UploadedHi)
    Return userrecord
  End Function

  ''' <summary>
  ''' Writes ClientDatabase.List(Id) in the layout RipClient reads: the hash, the ClientStruct
  ''' block, the key length and key only when the database version is Clients2, then the extended
  ''' bytes if the menu option is checked. Fixed-size fields are always written at full width so
  ''' later records stay aligned. An absent or wrong-length hash or key is replaced by a string of
  ''' Chr(0) of the right length.
  ''' </summary>
  Public Sub WriteClient(ByRef Id As Integer, Optional ByRef FileNo As Integer = 1)
    Dim WrSection As ClientStruct
    ' 32 hex zeros convert to 16 characters of Chr(0), the same width as a real hash.
    Dim TmpHash As String = StringtoBytes(New String("0"c, 32))
    If ClientDatabase.List(Id).UserHash Is Nothing Then
      FilePut(FileNo, TmpHash)
    ElseIf ClientDatabase.List(Id).UserHash.Length <> 16 Then
      FilePut(FileNo, TmpHash)
    Else
      FilePut(FileNo, ClientDatabase.List(Id).UserHash)
    End If
    WrSection.UploadedLo = ClientDatabase.List(Id).UploadedLo
    WrSection.DownloadedLo = ClientDatabase.List(Id).DownloadedLo
    WrSection.LastSeen = ClientDatabase.List(Id).LastSeen
    WrSection.UploadedHi = ClientDatabase.List(Id).UploadedHi
    WrSection.DownloadedHi = ClientDatabase.List(Id).DownloadedHi
    WrSection.Reserved3 = ClientDatabase.List(Id).Reserved3
    FilePut(FileNo, WrSection)
    ' Only Clients2 records carry the key fields, matching the version check in RipClient.
    If ClientDatabase.Version = MetVersion.Clients2 Then
      FilePut(FileNo, ClientDatabase.List(Id).KeyLength)
      If ClientDatabase.List(Id).RsaKey Is Nothing Then
        FilePut(FileNo, New String(Chr(0), MAXPUBKEYSIZE))
      ElseIf ClientDatabase.List(Id).RsaKey.Length <> MAXPUBKEYSIZE Then
        FilePut(FileNo, New String(Chr(0), MAXPUBKEYSIZE))
      Else
        FilePut(FileNo, ClientDatabase.List(Id).RsaKey)
      End If
    End If
    'Should extended bytes be written out?
    If Form1.DefInstance.CMenuClientsWriteExtended.Checked = True Then
      ' The extended bytes go out exactly as loaded. A file written this way has records longer
      ' than the base size, and ReadClientMetFile works out the extra count from the file length
      ' on the next load.
      If Not ClientDatabase.List(Id).ExtendedBytes Is Nothing Then
        If ClientDatabase.List(Id).ExtendedBytes.Length > 0 Then
          FilePut(FileNo, ClientDatabase.List(Id).ExtendedBytes)
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Reads one friend record at the current position: a 16-character id, last IP, port, last-seen
  ''' and last-chatted values, then a tag count and that many tags. Only a short-form string tag
  ''' with identifier 1 is kept, as the name. Other tags are read past and dropped. A tag that fails
  ''' to read throws, and nothing here catches it, so the caller must handle the exception.
  ''' </summary>
  Public Function RipFriends(Optional ByRef FileNo As Integer = 1) As Friends
    Dim mTag As New clsTag
    Dim Wrtfriend As Friends
    Dim NoOfTagsToWr As Integer
    Dim I As Integer

    '16 bytes of hash are loaded to the Id string
    Wrtfriend.Id = "                "
    FileGet(FileNo, Wrtfriend.Id)
    FileGet(FileNo, Wrtfriend.LastIp)
    FileGet(FileNo, Wrtfriend.LastPort)
    FileGet(FileNo, Wrtfriend.LastSeen)
    FileGet(FileNo, Wrtfriend.LastChatted)
    FileGet(FileNo, NoOfTagsToWr)
    For I = 1 To NoOfTagsToWr
      If mTag.ReadTag(FileNo) = False Then Throw New Exception
      Select Case mTag.Type
        Case 2
          If mTag.Length = 1 Then
            Select Case mTag.Ident
              Case 1
                Wrtfriend.Name = mTag.String1
            End Select
          End If
      End Select
    Next
    ' WriteFriend always writes exactly one tag, so any other count means tags that a rewrite
    ' would not keep. The record is still returned.
    If NoOfTagsToWr <> 1 Then
      Form1.DefInstance.LogEntry("RipFriends: Extra tags found. Immediate review of emfriends.met format reccommended.", True, False, "Alert..")
    End If
    Return Wrtfriend
  End Function

  ''' <summary>
  ''' Writes the fields in the order RipFriends reads them. The literal 1 is an Integer, so it takes
  ''' the same four bytes that RipFriends reads into NoOfTagsToWr. The name goes out through the
  ''' short-form string WriteTag with identifier 1, the only tag RipFriends keeps.
  ''' </summary>
  Public Function WriteFriend(ByVal WrFriend As Friends, Optional ByVal FileNo As Integer = 1)
    FilePut(FileNo, WrFriend.Id)
    FilePut(FileNo, WrFriend.LastIp)
    FilePut(FileNo, WrFriend.LastPort)
    FilePut(FileNo, WrFriend.LastSeen)
    FilePut(FileNo, WrFriend.LastChatted)
    FilePut(FileNo, 1)
    WriteTag(WrFriend.Name, CByte(1), FileNo)
  End Function

  ''' <summary>
  ''' Classifies a user hash by the character codes at zero-based positions 5 and 14, hex-encoded by
  ''' BytestoString. Example: codes 0x0E and 0x6F give '0E6F', which selects the second case. Any
  ''' pair not listed falls to Case Else. A Nothing hash returns an empty string. A hash shorter
  ''' than 15 characters makes Substring throw.
  ''' </summary>
  Function GetClientVersion(ByVal USerHash As String) As String
    Dim Ver As String
    Dim HexString As String
    If USerHash Is Nothing Then Return ""
    HexString = USerHash.Substring(5, 1) & USerHash.Substring(14, 1)
    Ver = BytestoString(HexString)
    Select Case Ver
      Case "4D4C"
        Return "MLDonkey"
      Case "0E6F"
        Return "eMule"
      Case "0D6E"
        Return "Old eMule"
      Case Else
        Return "EDonkey"
    End Select
  End Function

  ''' <summary>
  ''' Maps a download priority code to its label. 4 is Very Low and 0 is Low, so code order differs
  ''' from label order. Codes outside 0 to 5 come back as the number itself; for example, 9 gives
  ''' '9'.
  ''' </summary>
  Public Function GetDLPriority(ByVal Priority As Integer) As String
    Select Case Priority
      Case 4
        Return "Very Low"
      Case 0
        Return "Low"
      Case 1
        Return "Normal"
      Case 2
        Return "High"
      Case 3
        Return "Very High"
      Case 5
        Return "Auto"
      Case Else
        Return CStr(Priority)
    End Select
  End Function

  ''' <summary>
  ''' Uses the same codes as GetDLPriority, except that 3 reads Release instead of Very High.
  ''' </summary>
  Public Function GetULPriority(ByVal Priority As Integer) As String
    Select Case Priority
      Case 4
        Return "Very Low"
      Case 0
        Return "Low"
      Case 1
        Return "Normal"
      Case 2
        Return "High"
      Case 3
        Return "Release"
      Case 5
        Return "Auto"
      Case Else
        Return CStr(Priority)
    End Select
  End Function

  ''' <summary>
  ''' Maps a file status code to text. Code 5 has no case and, like any unlisted code, is returned
  ''' as its digits ('5').
  ''' </summary>
  Public Function GetDownloadStatus(ByVal Status As Integer) As String
    Select Case Status
      Case 0
        Return "Ready"
      Case 1
        Return "Empty"
      Case 2
        Return "Waiting for Hash"
      Case 3
        Return "Hashing"
      Case 4
        Return "Error"
      Case 6
        Return "Unknown"
      Case 7
        Return "Paused"
      Case 8
        Return "Completing"
      Case 9
        Return "Complete"
      Case Else
        Return CStr(Status)
    End Select
  End Function

  ''' <summary>
  ''' Maps a per-source download state to text. As above, 5 and any code above 12 come back as their
  ''' digits.
  ''' </summary>
  Public Function GetClientDownloadStatus(ByVal Status As Integer) As String
    Select Case Status
      Case 0
        Return "Downloading"
      Case 1
        Return "On Queue"
      Case 2
        Return "Connected"
      Case 3
        Return "Connecting"
      Case 4
        Return "Waiting Call Back"
      Case 6
        Return "Requesting Hashset"
      Case 7
        Return "No Needed Parts"
      Case 8
        Return "Too Many Connections"
      Case 9
        Return "Low Id -> Low Id"
      Case 10
        Return "Banned"
      Case 11
        Return "Error"
      Case 12
        Return "None"
      Case Else
        Return CStr(Status)
    End Select
  End Function

  ''' <summary>
  ''' Classifies by extension, including its dot. With Option Compare Text, '.MP3' matches '.mp3'. A
  ''' name without an extension gives an empty Ext, and that or any unlisted extension returns an
  ''' empty string.
  ''' </summary>
  Function GetFileType(ByVal Filename As String) As String
    Dim Ext As String
    Ext = IO.Path.GetExtension(Filename)
    Select Case Ext
      Case ".mpc", ".mp4", ".aac", ".ape", ".mp3", ".flac", ".mp2", ".wav", ".au", ".ogg", ".wma"
        Return "Audio"
      Case ".jpg", ".jpeg", ".bmp", ".gif", ".tif", ".png"
        Return "Picture"
      Case ".avi", ".mpg", ".mpeg", ".ram", ".rm", ".asf", ".vob", ".divx", ".vivo", ".ogm", ".mov", ".wmv"
        Return "Video"
      Case ".gz", ".zip", ".ace", ".rar"
        Return "Archive"
      Case ".exe", ".com"
        Return "Application"
      Case ".ccd", ".sub", ".cue", ".bin", ".iso", ".nrg", ".img", ".bwa", ".bwi", ".bws", ".bwt", ".mds", ".mdf"
        Return "Cd Image"
      Case Else
        Return ""
    End Select
  End Function

  ''' <summary>
  ''' Hex-encodes each character's Asc code as uppercase digits, padding a single digit with a
  ''' leading 0. Example: Chr(10) &amp; Chr(255) gives '0AFF'. Comparing with Nothing is also true
  ''' for an empty string, so both return ''.
  ''' </summary>
  Public Function BytestoString(ByRef RawByteStream As String) As String
    'Turns each character into its two digit hex code
    Dim I As Integer
    Dim HexByte As String
    Dim HexString As String
    If RawByteStream = Nothing Then Return ""
    For I = 1 To RawByteStream.Length
      HexByte = Hex(Asc(Mid(RawByteStream, I, 1)))
      If HexByte.Length = 1 Then
        HexByte = "0" & HexByte
      End If
      HexString &= HexByte
    Next
    BytestoString = HexString
  End Function

  ''' <summary>
  ''' Reverses BytestoString: each pair of hex digits becomes Chr of its value, so '0AFF' gives
  ''' Chr(10) &amp; Chr(255). With an odd length the last single digit is converted on its own. An
  ''' empty input skips the loop and returns Nothing, because OutString is never assigned.
  ''' </summary>
  Public Function StringtoBytes(ByRef ByteStream As String) As String
    'Turns each two digit hex code back into a character
    Dim I As Integer
    Dim OutString As String
    For I = 1 To ByteStream.Length Step 2
      OutString &= Chr(CInt("&h" & Mid(ByteStream, I, 2)))
    Next
    Return OutString
  End Function

  ''' <summary>
  ''' Trims spaces and trailing backslashes before both the comparison and the store, so 'C:\Data\ '
  ''' and 'c:\data' count as one folder when IgnoreCase is True. The scan covers indexes 0 through
  ''' Position, so StringArray must already have index Position. The slot at Position is compared
  ''' too, so a value left there would block an equal string. A Nothing slot never equals a
  ''' non-empty string.
  ''' </summary>
  Function AddStringArray(ByVal InputString As String, _
    ByRef StringArray() As String, ByVal Position As Integer, _
    Optional ByVal IgnoreCase As Boolean = True) As Boolean
    'Adds a string to an array unless it exists on it. Cannot overwrite existing positions by design.
    'Pass the string and pass the array with the InputString position now incremented one!  

    'Returns if InputString was added.
    '2.2.0 - Shared AddStringArray Added
    Dim DupFlag As Boolean
    Dim Count As Integer
    InputString = InputString.Trim.TrimEnd("\"c)
    'ERR: Works but CPU INTENSIVE!
    For Count = 0 To Position
      If String.Compare(StringArray(Count), InputString, IgnoreCase) = 0 Then
        DupFlag = True
        Exit For
      End If
    Next
    If DupFlag = False Then
      StringArray(Position) = InputString
    End If
    Return Not DupFlag
  End Function

  ''' <summary>
  ''' Loads a clients.met into ClientMetBase, or merges it in when ClientMetBase already holds
  ''' records. Lists are used from index 1, and slot 0 stays empty. Returns 3 when the file is
  ''' missing, refused or ends before its last record, or when another exception occurs.
  ''' Otherwise the function ends without a Return and gives 0.
  ''' </summary>
  Function ReadClientMetFile(ByRef ClientMetBase As DatabaseClient, ByVal FileName As String) As Integer
    ' DupCheck is on when ClientMetBase already holds records past slot 0. NewArrayBase is its
    ' upper bound, so new records go after it. Loaded records are collected in TmpClientMet.List
    ' from index 1, with NewRecordCount counting those kept and DupCount counting those matched to
    ' existing entries.
    Dim DupCheck As Boolean
    Dim DupFound As Boolean
    Dim DupCount As Integer
    Dim DupIndex As Integer
    Dim DatRecordCount As Integer
    Dim NewRecordCount As Integer
    Dim I As Integer
    Dim TRecord As CreditStruct
    Dim CurClientNo As Integer
    Dim Value As Single
    Dim NewArrayBase As Integer
    Dim TmpSize As Integer
    Dim TmpExBytes As Integer
    Dim TmpClientMet As DatabaseClient

    If IO.File.Exists(FileName) = False Then Return 3

    NewArrayBase = ClientMetBase.List.GetUpperBound(0)
    If NewArrayBase > 0 Then
      If IniVerbose Then Form1.DefInstance.LogEntry("ReadClientMetFile: Database passed is occupied. Will merge loaded one into it.", True, False, "Alert..")
      DupCheck = True
    End If
    If DupCheck Then
      Form1.DefInstance.LogEntry("Clients.met: Opening " & FileName & " Dupe checking is enabled, so expect this to take longer than a normal load.", True, False, "Alert..")
    Else
      Form1.DefInstance.LogEntry("Clients.met: Opening " & FileName, True, False, "Alert..")
    End If

    Try
      CurClientNo = FreeFile()
      FileOpen(CurClientNo, FileName, OpenMode.Binary, OpenAccess.Read)
      ' The first byte is the version. RipClient and the record-size check below both depend on
      ' it.
      FileGet(CurClientNo, TmpClientMet.Version)
      If IniVerbose Then Form1.DefInstance.LogEntry("ReadClientMetFile: " & FileName & " Opened and version byte read.", True, False, "Alert..")

      'Make sure client version is supported
      If TmpClientMet.Version <> MetVersion.Clients And TmpClientMet.Version <> MetVersion.Clients2 Then
        ' Result is the shared variable. Any answer other than No jumps to Top, which also skips
        ' the version-mismatch check that follows.
        Result = MsgBox("This Client.met version (" & CStr(TmpClientMet.Version) _
& ") is unsupported. Metmedic can deal with extended structure well though, so give it a try anyway." _
 & vbCrLf & "Want to try and load it anyway?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Bugger")
        If Result <> vbNo Then GoTo Top
        FileClose(CurClientNo)
        Return 3
      End If
      ' Versions are compared only when merging. A fresh load simply takes the file's version.
      If TmpClientMet.Version <> ClientMetBase.Version And DupCheck = True Then
        Result = MsgBox("This Client.met version (" & CStr(TmpClientMet.Version) _
& ") is different from the one already loaded. This one's extended structures will be truncated/extended to match the currently loaded format." _
 & vbCrLf & "Want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Bugger")
        If Result <> vbNo Then GoTo Top
        FileClose(CurClientNo)
        Return 3
      End If
Top:
      'Get number of recs
      FileGet(CurClientNo, DatRecordCount)
      ' Upper bound DatRecordCount gives slots 0..DatRecordCount, so records can be stored from
      ' index 1.
      ReDim TmpClientMet.List(DatRecordCount)
      'Check for extended structure. If so, whats the extended bytes?
      TmpSize = CInt(LOF(CurClientNo) - 5) 'Total length minus version(1)& recordcount(4) 
      ' Integer / gives a Double while \ truncates, so the two agree only when the record area
      ' divides evenly into DatRecordCount records. Example: 3800 bytes over 100 records gives 38
      ' both ways, while 3801 gives 38.01 against 38. A record count of 0 makes \ throw
      ' DivideByZeroException, which the general handler turns into 3.
      If TmpSize / DatRecordCount = TmpSize \ DatRecordCount Then
        If TmpClientMet.Version = MetVersion.Clients2 Then
          ' The extra bytes are the per-record size minus the base record size: 119 for Clients2
          ' and 38 otherwise. Example: a version-17 file of 100 records with 4200 record bytes
          ' gives 42 - 38 = 4 extra bytes per record.
          TmpExBytes = CInt(TmpSize / DatRecordCount - 119)  'Still have to - size of normal clientstruct.
        Else 'Version 17 
          TmpExBytes = CInt(TmpSize / DatRecordCount - 38)  'Still have to - size of normal clientstruct.
        End If
        If TmpExBytes <> 0 Then
          Result = MessageBox.Show("Extended structure detected! Do you want me to load the extra bytes?" _
          & vbCrLf & "Highly reccomended if you use a mod. Some mods are barbaric with regards to clients.met files, and you will see a huge number of corrupt entries.", _
              "Possible corruption/mangling", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
          ' Declining sets TmpExBytes to 0, so RipClient reads only the base layout and every
          ' later record starts out of step with the file.
          If Result = DialogResult.No Then
            TmpExBytes = 0
            Form1.DefInstance.LogEntry("Clients.met: Extended structure detected! Read as normal. (can be dangerous!)", True, False, "Alert..")
          Else
            Form1.DefInstance.LogEntry("Clients.met: Extended structure detected! " & TmpExBytes.ToString & " extra bytes will be read for each entry.", True, False, "Alert..")
          End If
        End If
      Else
        ' When the size does not divide evenly, TmpExBytes stays 0 and loading continues only if
        ' the user agrees.
        Result = MsgBox("This file is either truncated, oversized or corrupt. Calculated Struct size is not an even number. Reading may or may not fail." _
            & vbCrLf & "Want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Bugger")
        If Result = vbNo Then
          FileClose(CurClientNo)
          Return 3
        End If
      End If

      ' Differing extra-byte counts in a merge are only logged. Each loaded record keeps the
      ' extended bytes it was read with.
      If DupCheck = True AndAlso TmpExBytes <> ClientMetBase.ExtendedDataCount Then
        Form1.DefInstance.LogEntry("Clients.met: Extended structure detected! " & TmpExBytes.ToString & " extra bytes will be read for each entry.", True, False, "Alert..")
      End If
      InitProgressBar(Nothing)
      For I = 1 To DatRecordCount
        TRecord = RipClient(TmpClientMet.Version, CurClientNo, TmpExBytes)
        DupFound = False
        ' Fraction done for the progress bar; record 50 of 200 gives 0.25.
        Value = CSng(I / DatRecordCount)

        UpdateProgressBar(Value)

        If DupCheck = True Then
          ' Duplicates are found by a linear scan of ClientDatabase.List from 1 to NewArrayBase by
          ' user hash, and the first match wins. Under Option Compare Text this string comparison
          ' is case-insensitive. A merge therefore costs records loaded times records held.
          For DupIndex = 1 To NewArrayBase
            If TRecord.UserHash = ClientDatabase.List(DupIndex).UserHash Then
              DupFound = True
              Exit For
            End If
          Next
          If DupFound = True Then
            ' Transfer totals are added onto the matched entry only when the downloaded and the
            ' uploaded totals both differ from the loaded record. Otherwise the entry is left as
            ' it was. In both cases the record is counted as a duplicate and not added as new.
            If ClientMetBase.List(DupIndex).Downloaded <> TRecord.Downloaded And _
            ClientDatabase.List(DupIndex).Uploaded <> TRecord.Uploaded Then
              ClientMetBase.List(DupIndex).Downloaded += TRecord.Downloaded
              ClientMetBase.List(DupIndex).Uploaded += TRecord.Uploaded
            End If
            DupCount += 1
          Else
            ' Kept records are packed from index 1 of the temporary list, so duplicates leave no
            ' gaps.
            NewRecordCount += 1
            TmpClientMet.List(NewRecordCount) = TRecord
          End If
        Else
          NewRecordCount += 1
          TmpClientMet.List(NewRecordCount) = TRecord
        End If
      Next I
      FileClose(CurClientNo)
      Form1.DefInstance.LogEntry("Clients.met: Reworking database..", True, False, "Alert..")
      DoEvnts()
      If DupCheck Then
        If IniVerbose Then Form1.DefInstance.LogEntry("Clients.met: Attempting to insert " & _
        NewRecordCount.ToString & "loaded clients into the main database at position " _
        & (NewArrayBase + 1).ToString, True, False, "Alert..")
        ' Grows the held list by the kept records and trims the temporary list to them, then
        ' copies 1..NewRecordCount after the old last slot. Example: 100 held and 20 new gives
        ' upper bound 120, with the new records at 101..120.
        ReDim Preserve ClientMetBase.List(NewArrayBase + NewRecordCount)
        ReDim Preserve TmpClientMet.List(NewRecordCount)
        Array.Copy(TmpClientMet.List, 1, ClientMetBase.List, NewArrayBase + 1, NewRecordCount)
      Else
        ' A fresh load replaces the passed database entirely, taking the file's Version and a list
        ' whose upper bound is DatRecordCount.
        ClientMetBase = TmpClientMet
      End If

      '////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
      'Unusual error catching
    Catch ex As System.IO.EndOfStreamException

      ' An EndOfStreamException from a read lands here. The file is closed and 3 is returned. In a
      ' merge, totals already added to matched entries stay added, because only new records wait
      ' in the temporary list.
      FileClose(CurClientNo)
      Form1.DefInstance.LogEntry("Clients.met: The file ends before its last record. Nothing was loaded.", True, False, "Alert..")
      Return 3

      'Permissions, disk error etc.
    Catch ex As Exception
      ' Any other failure, including a refused open or a record count of 0, returns 3 without a
      ' message.
      Return 3
    End Try

  End Function

  ''' <summary>
  ''' Reads one server record at the current position: IP, port, a tag count, then that many tags
  ''' decoded by clsTag.ReadTag. Short-form tags (name length 1) are matched by identifier byte.
  ''' Long-form tags are matched by name, and only 'users' and 'files' are kept. Unknown tags are
  ''' logged and, unless suppressed, shown in a dialog whose Cancel sets IgnoreUnknownServerTags.
  ''' Any exception, including a failed ReadTag, ends the tag loop with an error box.
  ''' </summary>
  Public Function RipServerMet(Optional ByVal FileNo As Integer = 1, Optional ByVal SupressMsgs As Boolean = False) As ServerM
    'available tag types:
    '   FT_SERVERNAME    0x01
    '   FT_DESCRIPTION   0x0b
    '   FT_PREFERENCE    0x0e
    '   FT_FAILEDCOUNT   0x0d
    '   Special tags
    '   FT_DYNIP         0x85
    Dim ByteType As Byte
    Dim ServerName As String
    Dim mTag As New clsTag
    Dim CurTagNo As Integer
    Dim ReadMetServerSection As ServerM
    Dim ByteId As Byte
    Dim Msg As String
    Try
      Dim counter As Integer = 0

      'Now tags. First some stuff we know about.
      FileGet(FileNo, ReadMetServerSection.IP)
      FileGet(FileNo, ReadMetServerSection.Port)

      Dim TCount As Integer
      FileGet(FileNo, TCount)
      ReadMetServerSection.NumberTags = TCount

      CurTagNo = 0
      ' CurTagNo is advanced before the read, so exactly TCount tags are consumed when all
      ' succeed, leaving the position at the next server. A count of zero or less reads no tags.
      While CurTagNo < TCount
        CurTagNo += 1
        'A throw in and hope for the best approach - To be honest this responds wonderfully and is quite reliable.
        If mTag.ReadTag(FileNo) = False Then Throw New Exception

        Select Case mTag.Type
          Case 2
            ' A length of 1 means a single identifier byte stands as the tag name, which is what
            ' WriteTag's short forms write.
            If mTag.Length = 1 Then
              Select Case mTag.Ident
                Case 1
                  ReadMetServerSection.Name = mTag.String1
                Case 11
                  ReadMetServerSection.Description = mTag.String1
                Case 133
                  ' Identifier 133 is accepted both here as a string and under type 3 as a number,
                  ' which is stored in its decimal text form.
                  ReadMetServerSection.DynIp = mTag.String1
                Case 145
                  ReadMetServerSection.Version = mTag.String1
                Case Else 'Unsupported Tags
                  'Nag
                  Msg = "Server.met: Unsupported Special String tag.." _
& vbCrLf & "Tag: " & NumberOperations.CHex(mTag.Type) & " " _
& NumberOperations.ByteSwap(NumberOperations.CHex(mTag.Length)) & " " _
& NumberOperations.CHex(mTag.Ident) & vbCrLf _
  & "String: " & mTag.String1 _
  & vbCrLf & "If you like send an email to me so i can add support for it. Make sure you report your emule version, and if its a mod which one it is." _
& vbCrLf & "Press Cancel to ignore these messages for this load."

                  Form1.DefInstance.LogEntry(Msg, True, False, "Alert..")

                  ' The dialog shows only while neither the module flag nor SupressMsgs is set.
                  ' The log entry above is written either way.
                  If IgnoreUnknownServerTags = False And SupressMsgs = False Then
                    Result = CInt(MsgBox(Msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "Bang!"))
                    If Result = vbCancel Then
                      IgnoreUnknownServerTags = True
                    End If
                  End If
                  'Logentry with result
                  Form1.DefInstance.LogEntry("Unsupported tag.." _
                  & vbCrLf & "tag:" & CStr(ByteId) _
                      & vbCrLf & "Type:" & CStr(ByteType), True, False, "Alert..")
              End Select
            Else
              'Is a "normal" string tag.
              ServerName = mTag.String1 & mTag.String2
              ' A type-2 tag with a longer name is only reported, with String1 and String2 joined.
              ' No field of the record is set from it.
              Msg = "Server.met: Short string tag found:" & vbCrLf & ServerName

              Form1.DefInstance.LogEntry(Msg, True, False, "Alert..")

              ' This dialog is gated only by SupressMsgs, not by IgnoreUnknownServerTags.
              If SupressMsgs = False Then
                Result = CInt(MsgBox(Msg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Interesting"))
              End If
            End If
          Case 3
            If mTag.Length = 1 Then
              Select Case mTag.Ident
                Case 12
                  ReadMetServerSection.Ping = mTag.Dword1
                Case 14
                  ReadMetServerSection.Preference = mTag.Dword1
                Case 13
                  ReadMetServerSection.Failed = mTag.Dword1
                Case 133
                  ReadMetServerSection.DynIp = CStr(mTag.Dword1)
                Case 134
                  ReadMetServerSection.LastPing = mTag.Dword1
                Case 135
                  ReadMetServerSection.MaxUsers = mTag.Dword1
                Case 136
                  ReadMetServerSection.FileLimitSoft = mTag.Dword1
                Case 137
                  ReadMetServerSection.FileLimitHard = mTag.Dword1
                Case 144
                  ' LastPing (134) and NewLastPing (144) are kept as separate fields.
                  ' WriteServerMetSection writes back only one of them.
                  ReadMetServerSection.NewLastPing = mTag.Dword1
                Case 146
                  ReadMetServerSection.UDPFlags = mTag.Dword1
                Case Else
                  'Nag
                  Msg = "Server.met: Unsupported Special Dword tag.." _
& vbCrLf & "Tag: " & NumberOperations.CHex(mTag.Type) & " " _
& NumberOperations.ByteSwap(NumberOperations.CHex(mTag.Length)) & " " _
& NumberOperations.CHex(mTag.Ident) _
& vbCrLf & "Dword: " & NumberOperations.ByteSwap(NumberOperations.CHex(mTag.Dword1)) _
& vbCrLf & "If you like, send an email to me with the details (recorded in log window) in this message so i can add support for it. Make sure you report your emule version, and if its a mod which one it is." _
& vbCrLf & "Press Cancel to ignore these messages for this load."

                  Form1.DefInstance.LogEntry(Msg, True, False, "Alert..")
                  If IgnoreUnknownServerTags = False And SupressMsgs = False Then
                    Result = CInt(MsgBox(Msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "Bang!"))
                    If Result = vbCancel Then
                      IgnoreUnknownServerTags = True
                    End If
                  End If

              End Select
            Else 'Long name
              'Parse out tag1 name.
              Select Case mTag.String1.ToLower
                ' Long-form dword tags are matched by name, lower-cased and also compared as text,
                ' so 'USERS' matches. Other names are skipped without a message.
                Case "users"
                  ReadMetServerSection.Users = mTag.Dword1
                Case "files"
                  ReadMetServerSection.Files = mTag.Dword1
              End Select
            End If
          Case Else
            Msg = "Server.met: Unsupported tag.." _
 & vbCrLf & "Tag: " & NumberOperations.CHex(mTag.Type) & " " & NumberOperations.ByteSwap(NumberOperations.CHex(mTag.Length)) & " " _
& NumberOperations.CHex(mTag.Ident) _
& vbCrLf & "If you like, send an email to me with the details (recorded in log window) in this message so i can add support for it. Make sure you report your emule version, and if its a mod which one it is." _
& vbCrLf & "Press Cancel to ignore these messages for this load."
            ' Tag types other than 2 and 3 raise the dialog whenever the module flag is clear,
            ' even when SupressMsgs is True.
            If IgnoreUnknownServerTags = False Then
              Result = CInt(MsgBox(Msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "Error"))
              If Result = vbCancel Then
                IgnoreUnknownServerTags = True
              End If

            End If
            Form1.DefInstance.LogEntry(Msg, True, False, "Alert..")
        End Select
      End While
    Catch ex As Exception
      ' Err reflects the caught exception, so the number and text describe the failure.
      Result = MsgBox("There was an error processing this .met file." _
      & vbCrLf & CStr(Err.Number) & " : " & Err.Description _
      & vbCrLf & "The program may not be able to continue..", _
       MsgBoxStyle.Critical, "Damn.")

    End Try
    ' Returned on both paths. A partly read record looks like a full one to the caller, and
    ' NumberTags holds the count from the file, not the number decoded.
    Return ReadMetServerSection
  End Function

  ''' <summary>
  ''' Writes ServerBase(Id) in the layout RipServerMet reads. The tag count comes before the tags
  ''' but is only known afterward, so four bytes are skipped, the tags are written, and the count is
  ''' patched in by seeking back and then returning to the end. Nine tags are always written: name,
  ''' description, version, failed and preference from either branch, then users, files, ping and
  ''' one last-ping tag. MaxUsers, DynIp and UDPFlags each add one only when set.
  ''' </summary>
  Sub WriteServerMetSection(ByRef Id As Integer, Optional ByRef FileNo As Integer = 1)
    'Writes one server to the .met file
    Dim ServerTagCount As Integer
    Dim TagOffset As Integer
    Dim TmpSize As Integer
    Dim BTagId As Byte
    Dim STagvalue As String
    Dim TmpCount As Integer
    'Write server IP
    FilePut(FileNo, ServerBase(Id).IP)

    'Write Port
    FilePut(FileNo, ServerBase(Id).Port)

    'We cannot know how many tags until we process the tags, so make an assumption and seek past it.
    'Remember the position though
    TagOffset = CInt(Seek(FileNo))
    ' Seek positions are 1-based and the count is a four-byte Integer, so the tags start four
    ' bytes on.
    Seek(FileNo, TagOffset + 4)

    'Check strip server information flag
    If IniServerStripND = True Then
      'Do not write out name, description and version information(not empty tags)
      STagvalue = ""
      ' Stripping still writes all five tags, as empty strings and zeros, so the fixed count of
      ' nine stays true.
      BTagId = 1
      WriteTag(STagvalue, BTagId, FileNo)
      STagvalue = ""
      BTagId = 11
      WriteTag(STagvalue, BTagId, FileNo)
      STagvalue = ""
      BTagId = 145
      WriteTag(STagvalue, BTagId, FileNo)
      'Verified with hex editor that this kills server info.
      'Failed count.
      TmpCount = 0
      BTagId = 13
      WriteTag(TmpCount, BTagId, FileNo)
      TmpCount = 0
      BTagId = 14
      WriteTag(TmpCount, BTagId, FileNo)
    Else
      'Write Tag Name No. of
      BTagId = 1
      WriteTag(ServerBase(Id).Name, BTagId, FileNo)

      'Write Tag Desc.
      BTagId = 11
      WriteTag(ServerBase(Id).Description, BTagId, FileNo)

      'Write Tag Ver..
      BTagId = 145
      WriteTag(ServerBase(Id).Version, BTagId, FileNo)

      'Write Tag Failed
      BTagId = 13
      WriteTag(ServerBase(Id).Failed, BTagId, FileNo)

      'Write Tag Preference
      BTagId = 14
      WriteTag(ServerBase(Id).Preference, BTagId, FileNo)

    End If

    'Write Tag Users
    WriteTag("users", ServerBase(Id).Users, FileNo)

    'Write Tag Files
    WriteTag("files", ServerBase(Id).Files, FileNo)

    'Write Tag Ping
    BTagId = 12
    WriteTag(ServerBase(Id).Ping, BTagId, FileNo)

    'Write Tag LastPing
    If ServerBase(Id).NewLastPing <> 0 Then
      ' NewLastPing wins when non-zero; otherwise LastPing is written under its own identifier.
      ' Exactly one last-ping tag goes out, so it belongs to the fixed nine.
      BTagId = 144
      WriteTag(ServerBase(Id).NewLastPing, BTagId, FileNo)
    Else
      BTagId = 134
      WriteTag(ServerBase(Id).LastPing, BTagId, FileNo)
    End If

    'Write Tag MaxUsers
    If ServerBase(Id).MaxUsers <> 0 Then
      ' Optional tags are counted only as they are written. Zero or empty values are left out of
      ' the file.
      BTagId = 135
      WriteTag(ServerBase(Id).MaxUsers, BTagId, FileNo)
      ServerTagCount += 1
    End If

    'Write Tag DynIP
    If Len(ServerBase(Id).DynIp) <> 0 Then
      BTagId = 133
      WriteTag(ServerBase(Id).DynIp, BTagId, FileNo)
      ServerTagCount += 1
    End If

    'Write Tag UDPFlags
    If ServerBase(Id).UDPFlags <> 0 Then
      BTagId = 146
      WriteTag(ServerBase(Id).UDPFlags, BTagId, FileNo)
      ServerTagCount += 1
    End If

    ' Remembers the end of the tags. Example: with MaxUsers and UDPFlags set and no DynIp,
    ' ServerTagCount is 2, so 11 is patched in as the count.
    TmpSize = CInt(Seek(FileNo))

    'Go back to write tag count
    Seek(FileNo, TagOffset)

    'Write out number of tags fos this server=ServerTagCount
    'Normal tags written + 9 bodge tag init 204,2,203,2,   + normal tags count
    FilePut(FileNo, ServerTagCount + 9)

    ' Returning to the saved end is needed because the next server record is written at the
    ' current position. Without it, that record would overwrite these tags just after the count.
    Seek(FileNo, TmpSize)

  End Sub

  ''' <summary>
  ''' Short-form dword tag: type byte 3, a Short name length of 1, the identifier byte and a
  ''' four-byte Integer, eight bytes in all.
  ''' </summary>
  Sub WriteTag(ByRef Dword As Integer, ByRef Identifier As Byte, Optional ByRef FileNo As Integer = 1)
    'Write a dword tag
    FilePut(FileNo, CByte(3))    'Type
    FilePut(FileNo, CShort(1))        'NameLen
    FilePut(FileNo, Identifier)    'TagName
    FilePut(FileNo, Dword)   'Data
  End Sub

  ''' <summary>
  ''' Short-form string tag: type 2, name length 1, the identifier, a Short character count and the
  ''' characters. Len of Nothing is 0. A string longer than 32767 characters overflows CShort and
  ''' throws.
  ''' </summary>
  Sub WriteTag(ByRef TagString As String, ByRef Identifier As Byte, Optional ByRef FileNo As Integer = 1)
    'Write a string tag
    FilePut(FileNo, CByte(2)) 'Type
    FilePut(FileNo, CShort(1))      'NameLen
    FilePut(FileNo, Identifier)     'TagName
    FilePut(FileNo, CShort(Len(TagString)))      'TagLen
    FilePut(FileNo, TagString)      'String
  End Sub

  ''' <summary>
  ''' Long-form string tag: the name is written in full after its length, instead of as a single
  ''' identifier byte.
  ''' </summary>
  Sub WriteTag(ByRef StringName As String, ByRef StringInfo As String, Optional ByRef FileNo As Integer = 1)
    'Writes a string tag "longhand"
    FilePut(FileNo, CByte(2))        'Type
    FilePut(FileNo, CShort(Len(StringName)))      'TagNameLen
    FilePut(FileNo, StringName)      'TagName
    FilePut(FileNo, CShort(Len(StringInfo)))      'StringLen
    FilePut(FileNo, StringInfo)      'String
  End Sub

  ''' <summary>
  ''' Long-form dword tag, the shape that RipServerMet's long-name branch reads for 'users' and
  ''' 'files'. StringName.Length throws on Nothing, unlike Len in the other overloads.
  ''' </summary>
  Sub WriteTag(ByRef StringName As String, ByRef Dword As Integer, Optional ByRef FileNo As Integer = 1)
    'Write a dword tag in long form
    FilePut(FileNo, CByte(3))   'Type
    FilePut(FileNo, CShort(StringName.Length))  'Namelen
    FilePut(FileNo, StringName)   'TagNamer
    FilePut(FileNo, Dword)  'Data
  End Sub

  ''' <summary>
  ''' Delegates to each tag's own WriteTag in array order. An array with upper bound -1 writes
  ''' nothing.
  ''' </summary>
  Sub WriteTag(ByVal WrtTag() As clsTag, Optional ByVal FileNo As Integer = 1)
    'Writes out tag collection
    Dim Count As Integer

    For Count = 0 To WrtTag.GetUpperBound(0)
      WrtTag(Count).WriteTag(FileNo)
    Next

  End Sub

  ''' <summary>
  ''' The name length counts the identifier byte plus the characters of Number, so together they
  ''' form the tag name, followed by the four-byte value. Number is written with StringIsFixedLength
  ''' True.
  ''' </summary>
  Sub WriteTag(ByRef Identifier As Byte, ByRef Number As String, ByRef Dword As Integer, Optional ByRef FileNo As Integer = 1)
    'writes out a string with a byte identifier instead of a string 
    'e.g. 0x03000100 0x0c000344 0x00926deb
    FilePut(FileNo, CByte(3))                'Type
    FilePut(FileNo, CShort(Len(Number) + 1))    'NameLen
    FilePut(FileNo, Identifier)               'TagName
    FilePut(FileNo, Number, , True)     '?
    FilePut(FileNo, Dword)                'Data
  End Sub

  ''' <summary>
  ''' Type-4 tag holding a four-byte Single under a long-form name.
  ''' </summary>
  Sub WriteTag(ByRef StringName As String, ByRef Float As Single, Optional ByRef FileNo As Integer = 1)
    ' Write a float tag-Never used?
    FilePut(FileNo, CByte(4))                'Type
    FilePut(FileNo, CShort(StringName.Length))    'TagLen
    FilePut(FileNo, StringName, , True)     'Tagname
    FilePut(FileNo, Float)                'Data
  End Sub

  ''' <summary>
  ''' Reads a Short length, then that many characters. Pre-sizing with Space is what makes FileGet
  ''' read exactly that many.
  ''' </summary>
  Function ReadString(Optional ByVal FileNo As Integer = 1) As String
    'Read String tag ushort size and data
    Dim TagLength As Short
    Dim TagData As String = ""

    FileGet(FileNo, TagLength)
    TagData = Space(TagLength)
    FileGet(FileNo, TagData)
    Return TagData
  End Function

  ''' <summary>
  ''' Same as above, for a length the caller has already read.
  ''' </summary>
  Function ReadString(ByVal StrLen As Short, Optional ByVal FileNo As Integer = 1) As String
    'Read String tag data of the given size
    Dim TagData As String = New String(CChar(" "), StrLen)

    FileGet(FileNo, TagData)
    Return TagData
  End Function

  ''' <summary>
  ''' Example: 'C:\x\a.met' gives 'C:\x\', so callers can append a file name directly.
  ''' </summary>
  Function StripDirFromString(ByVal PathFileName As String) As String
    'Returns a TRAILING separator ('\' on Windows)
    Return System.IO.Path.GetDirectoryName(PathFileName) & System.IO.Path.DirectorySeparatorChar
  End Function
  Function StripFileNameFromString(ByVal PathFileName As String) As String
    Return System.IO.Path.GetFileName(PathFileName)
  End Function
  ''' <summary>
  ''' Returns the extension itself, with its dot, e.g. '.met' for 'a.met', not the name without it.
  ''' </summary>
  Function StripExtensionFromString(ByVal PathFileName As String) As String
    Return System.IO.Path.GetExtension(PathFileName)
  End Function

  ''' <summary>
  ''' Clears the way for writing Filename. When the file exists, it is deleted or moved to a backup
  ''' name according to Prefs.BackupMethod, after an optional confirmation. Returns True when the
  ''' caller may go on writing, including when there was no file, and False when the user cancels or
  ''' a delete or move fails.
  ''' </summary>
  Function BackupFile(ByVal Filename As String) As Boolean
    '1.2.8- Start system re-write. Hence VB6 removal.
    '1.2.8 - Backups are now dealt with in their own menu
    '2.2.1 - Dir is not stripped anymore. Makes Option Explicit easier to implement(ha ha).
    Dim DelFile As Boolean
    Dim BackupFileName As String
    Dim FileDir As String
    Dim BodyName As String
    Dim Extension As String
    ' Builds the unique suffix from the current culture's short date and time. '/' and ':' become
    ' '-' and any trailing dot is dropped so the suffix fits in a file name. Two backups in the
    ' same minute get the same name, and the older one is deleted before the move.
    Dim TimeAddition As String = System.DateTime.Today.ToShortDateString()
    TimeAddition &= "_" & System.DateTime.Now.ToShortTimeString
    TimeAddition = TimeAddition.Replace("/", "-").Replace(":", "-").TrimEnd("."c)
    '1.2.9
    FileDir = StripDirFromString(Filename)
    BodyName = IO.Path.GetFileNameWithoutExtension(Filename)
    Extension = IO.Path.GetExtension(Filename)
    'V1.2.9 this is now a single sweep function. Use it twice if you want to backup and write
    'for example.
    If IO.File.Exists(Filename) Then
      If IniVerbose Then Form1.DefInstance.LogEntry("BackupFile: Destination file exists, candidate for backup.", True, False, "Alert..")
      If Prefs.BackupShowNag = True Then
        If IniVerbose Then Form1.DefInstance.LogEntry("BackupFile: Showing File Exists nag.", True, False, "Alert..")
        'Is a nag nessicary?
        'Yes or no depends on what method they have selected.
        Select Case Prefs.BackupMethod
          Case BackupMethods.NoBackup
            Result = MessageBox.Show("Warning: File already exists." _
                & "You have chosen not to make backups, so it will be deleted. Want to continue", "Danger!", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
          Case BackupMethods.SingleBackup
            Result = MessageBox.Show("Warning: File already exists. Want to backup the file and continue?", "Warning!", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
          Case BackupMethods.UniqueBackup
            Result = MessageBox.Show("Warning: File already exists. Want to backup the file and continue?", "Warning.", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        End Select
        'The result of the question
        '1 = ok ; 2 = cancel
        Select Case Result
          Case vbOK
            If IniVerbose Then Form1.DefInstance.LogEntry("BackupFile: File exists, and user has elected to backup and continue.", True, False, "Alert..")
          ' OK and Cancel share their numeric values with DialogResult, so the MessageBox answer
          ' compares directly. Cancel returns before anything is touched.
          Case vbCancel
            If IniVerbose Then Form1.DefInstance.LogEntry("BackupFile: User cancelled backup process, and hence the process that called this.", True, False, "Alert..")
            Return False
        End Select
      End If
      'Ok.
      Try 'File IO can cause some errors.
        If IniVerbose Then Form1.DefInstance.LogEntry("BackupFile: Attempting to back up with appropriate method.", True, False, "Alert..")
        'Time to seperate evil file names from body and extensions and tweak 'em
        'The next big bugger problem is coming up with unique file names
        '(we dont want to dump all their backups every time they are processed now do we?)
        Select Case Prefs.BackupMethod
          Case BackupMethods.NoBackup
            If IniVerbose Then Form1.DefInstance.LogEntry("BackupFile: Destination file deleted, no backup desired. Method 0.", True, False, "Alert..")
            ' NoBackup deletes the existing file outright, leaving nothing to restore.
            System.IO.File.Delete(Filename)
          Case BackupMethods.SingleBackup
            If IniVerbose Then Form1.DefInstance.LogEntry("BackupFile: Destination file will be backed up to single file (" & BackupFileName & "). Method 1.", True, False, "Alert..")
            ' Example: 'C:\x\server.met' becomes 'C:\x\server.MetMedicBackup.met'. An older backup
            ' of that name is deleted first, because File.Move fails when the target exists.
            BackupFileName = FileDir & BodyName & ".MetMedicBackup" & Extension
            If IO.File.Exists(BackupFileName) Then
              If IniVerbose Then Form1.DefInstance.LogEntry("BackupFile: Backup File Exists already! Must delete (" & BackupFileName & "). Method 1.", True, False, "Alert..")
              'Kill backup
              System.IO.File.Delete(BackupFileName)
            End If
            System.IO.File.Move(Filename, BackupFileName)
          Case BackupMethods.UniqueBackup
            If IniVerbose Then Form1.DefInstance.LogEntry("BackupFile: Destination file will be backed up to unique file (" & BackupFileName & "). Method 1.", True, False, "Alert..")
            ' Same pattern with the timestamp between the marker and the extension, so earlier
            ' backups are kept unless one carries the same stamp.
            BackupFileName = FileDir & BodyName & ".MetMedicBackup." & TimeAddition & Extension
            If IO.File.Exists(BackupFileName) Then
              'Kill backup..
              If IniVerbose Then Form1.DefInstance.LogEntry("BackupFile: Backup File Exists already! Must delete (" & BackupFileName & "). Method 1.", True, False, "Alert..")
              System.IO.File.Delete(BackupFileName)
            End If
            System.IO.File.Move(Filename, BackupFileName)
        End Select
      Catch ex As System.FieldAccessException
        Result = MessageBox.Show("Could not write to or delete following file(s):" _
        & vbCrLf & Filename & vbCrLf & BackupFileName, "I/O error..", _
        MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Return False
      Catch ex As System.IO.FileNotFoundException
        Result = MessageBox.Show("Could not find following file(s):" _
        & vbCrLf & Filename & vbCrLf & BackupFileName, "I/O error..", _
        MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Return False
      Catch
        ' Any other exception, such as an IOException from a locked file, returns False without a
        ' message.
        Return False
      End Try
    Else
      If IniVerbose Then Form1.DefInstance.LogEntry("BackupFile: Destination file does not exist, no need to backup.", True, False, "Alert..")
    End If
    ' Reached after a successful delete or move, or when there was no file to back up.
    Return True
  End Function

End Module
