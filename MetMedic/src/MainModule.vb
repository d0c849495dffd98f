' Holds the program's shared state and helpers: the loaded databases, open forms, list sort
' orders, the enums and structures for met data, a checksum cache, a recent-path list and an
' online version check. The checksum cache lives in HashSet. LoadHashSet fills it from hashset.bin
' beside the executable, the Get and Add routines read and update it by hash, and WriteHashSet
' saves it back, so HashSet has to be allocated before any Get or Add call. CheckVersion ends by
' suspending VersionCheckThread. CheckVersionThread, a tick handler on CheckTimer, then finds the
' thread suspended, ends it and re-enables the About form's check button.
Option Compare Text

''' <summary>
''' Option Compare Text makes every string = and &lt;&gt; in this file case-insensitive. The hash
''' lookups use StrComp with a binary comparison instead. Array.IndexOf is unaffected by it.
''' </summary>
Module MainModule
    Public Const ClassID As String = "{60294470-6F39-4340-AEA8-66DCE5D38078}"
    Public VersionCheckThread As System.Threading.Thread
    Public CheckTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Both functions come from the native FastCrc32.dll. If the DLL cannot be found, the failure
    ''' shows up as an exception on the first call, not at startup.
    ''' </summary>
    Declare Function crc32file Lib "FastCrc32.dll" (ByVal FileName As String) As Integer
    Declare Function TimeFormat Lib "FastCrc32.dll" (ByVal Time_t As Integer, ByVal ReturnBuffer As String) As Integer
    Public MAXPUBKEYSIZE As Integer = 80

    Public KnownMetDatabase As ClsKnownMet
    Public PartMetDatabase As ClsPartMet

    Public KmetBaseLeft As ClsKnownMerge
    Public KmetBaseRight As ClsKnownMerge

    Public CrcPercent As Integer
    Public CrcStatus As String
    Public Crcwork As Boolean

    Public SharedDirList() As String              'list of all shared directories that the server will have in its vector
    ''' <summary>
    ''' Entries loaded from hashset.bin start at index 1. LoadHashSet leaves index 0 with empty
    ''' fields and WriteHashSet never saves it, yet the lookup and add routines scan from 0.
    ''' </summary>
    Public HashSet() As HashList
    Public CatArray() As Catagory
    Public CatsLoaded As Boolean

    Public IniCheckForOrphanedDownloads As Boolean

    Public ClientDatabase As DatabaseClient

    Public ServerBase() As ServerM
    Public NewServer As ServerM
    Public IniServerStripND As Boolean

    Public ClientFriends() As Friends
    Public ClientFriendCount As Integer
    Public FriendList() As Friends
    Public FriendCount As Integer
    Public Const FF_NAME As Integer = 1
    Public IniFriendsDupe As Boolean
    Public IpFilterDataBase As ClsIpFilter

    Public SplashImage As Image
    Public SplashWeapon As Image
    ''' <summary>
    ''' Shared result of the last message box shown by CheckVersion; it is held as an Integer and
    ''' compared against MsgBoxResult values.
    ''' </summary>
    Public Result As Integer
    Public IconArray(5) As Icon
    Public Previewer As New clsPreviewer

    Public Const ZeroString As String = "000000000000000"           'used as a semi-neutral symbol

    ''' <summary>
    ''' 9500 × 1024 = 9,728,000 bytes, so a 20,000,000-byte file covers two full parts of this size
    ''' plus 544,000 bytes.
    ''' </summary>
    Public Const PartSize As Integer = 9728000                     'size of each part (9500kb - 9.5mb)
    ''' <summary>
    ''' Space16 and Space4 serve both as the placeholder for a missing MD5 or CRC and as the width
    ''' of each hash set field, so their lengths must stay 16 and 4.
    ''' </summary>
    Public Const Space16 As String = "                "
    Public Const Space4 As String = "    "

    Public LvClientSortOrder As SortOrder
    Public LvDownSortOrder As SortOrder
    Public LvFriendSortOrder As SortOrder
    Public LvIpFilterSortOrder As SortOrder
    Public LvKmmLeft As SortOrder
    Public LvKmmRight As SortOrder
    Public LvKnownSortOrder As SortOrder
    Public LvServerSortOrder As SortOrder

    Public IniVerbose As Boolean

    Public IniFile As ClsIniFile

    Public Prefs As clsPreferences

    'the big one.. onee form for each type of document.. jesus

    Public FormAbout As clsfrmAbout
    Public FormPreviewerAdd As frmAddPreviewer
    Public FormAviPreviewCFrontend As clsFrmAviPreviewCfrontend
    Public FormChecksum As clsFrmChecksum
    Public FormIpFilterAdd As clsFrmIpFilterAdd
    Public FormKnownMetEditor As clsFrmKnownMetEditor
    Public FormKnownMetMerger As clsfrmKnownMetMerger
    Public FormPartMetTools As clsFrmPartMetTools
    Public FormServerAdd As clsFrmServerAdd

    'declare props, this is a pain but.. just do it..

    Public FrmDetailsAbout As ClsIniFile.structSubFormProps
    Public FrmDetailsKnownMetMerger As ClsIniFile.structSubFormProps
    Public FrmDetailsPartInfo As ClsIniFile.structSubFormProps
    Public FrmDetailsChecksum As ClsIniFile.structSubFormProps

    ''' <summary>
    ''' The numeric values do not follow rank: Low is 0 and VeryLow is 4, so comparing priorities by
    ''' value puts VeryLow above VeryHigh.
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
    ''' Backed by Byte, so every tag id must stay within 0 to 255; the members are not listed in
    ''' numeric order.
    ''' </summary>
    Public Enum FileTag As Byte
        FileName = 1
        FileSize = 2
        FileType = 3
        FileFormat = 4
        LastSeenComplete = 5
        Transferred = 8
        Gap_Start = 9
        Gap_End = 10
        PartFileName = 18
        Status = 20
        Sources = 21
        Permissions = 22
        Dl_Priority = 24
        Ul_Priority = 25
        Priority_Old = 19
        Ul_Priority_Old = 23
        Stat_Transferred = 80
        Stat_TransferredHigh = 84
        Stat_Requests = 81
        Stat_Accepted = 82
        SpreadBar_Start = 112
        SpreadBar_End = 113
        SpreadBar_Count = 114
        Category = 83
        Release = 120
        KadLastPublishKey = 32
        KadLastPublishSrc = 33
        Media_Artist = 208
        Media_Album = 209
        Media_Title = 210
        Media_Length = 211
        Media_Bitrate = 212
        Media_Codec = 213
    End Enum

    ''' <summary>
    ''' Two pairs share a value (Known and Friends are &amp;HE, Part and Server are &amp;HE0).
    ''' ToString or Enum.GetName on such a value can return either name, and the value alone cannot
    ''' tell those file kinds apart.
    ''' </summary>
    Public Enum MetVersion As Byte
        Known = &HE
        Part = &HE0
        Friends = &HE
        Clients = &H11
        Clients2 = &H12
        Server = &HE0
    End Enum

    Public Enum CategoryError
        NoError = 0
        FileNotFound = 1
        NoCatagories = 2
    End Enum

    Public Enum PartMetLoadFromFileErrors
        NoError = 0
        CouldNotFindFile = 1
        FileCorrupt = 2
        FileVersionWrong = 3
        Unknown = 4
    End Enum

    Public Enum ServerTag As Byte
        Name = 1
        Description = 11
        Ping = 12
        FailCount = 13
        Preference = 14
        DynIP = 133
        LastPing = 134
        MaxUsers = 135
        FileLimit_Soft = 136
        FileLimit_Hard = 137
        NewLastPing = 144
        Version = 145
        UDPFlags = 146
    End Enum

    Public Enum SmallImageList
        Folder = 0
        Help = 1
        Info = 2
        PieChart = 3
        ClientFriend = 4
        ClientEdonkeyHybrid = 5
        ClientMLDonkey = 6
        ClientEmule = 7
        RedExclamationMark = 8
    End Enum

    Public Enum ListViewId
        Known = 0
        Clients = 1
        Part = 2
        Friends = 3
        Server = 4
        IpFilter = 5
        KmmLeft = 6
        KmmRight = 7
    End Enum

    Public Enum ListIdIndex
        Known = &HE
        Server = &HC
        Part = &H9
        Friends = &H6
        Clients = &H8
    End Enum


    ''' <summary>
    ''' The three strings are stored in hashset.bin as fixed widths of 16, 4 and 16 characters, in
    ''' the order Hash, Crc32, MD5.
    ''' </summary>
    Public Structure HashList
        Dim Hash As String
        Dim Crc32 As String
        Dim MD5 As String
    End Structure

    Public Structure Catagory
        Dim Title As String
        Dim Incoming As String
        Dim Comment As String
        Dim Color As Integer
    End Structure

    Public Structure Friends
        Dim Id As String
        Dim LastIp As Integer
        Dim LastPort As Short
        Dim LastSeen As Integer
        Dim LastChatted As Integer
        Dim Name As String
    End Structure

    ''' <summary>
    ''' Reads a 4-byte count, then that many fixed-width records into indices 1 to count. For a
    ''' count of 2 the array becomes HashSet(0 To 2) with records at 1 and 2. If the file is absent,
    ''' HashSet is left as it was, which may still be unallocated.
    ''' </summary>
    Public Sub LoadHashSet()
        Dim FHandle As Integer
        Dim Count As Integer
        Dim MaxCount As Integer


        If System.IO.File.Exists(Application.StartupPath & "\hashset.bin") Then
            FHandle = FreeFile()
            FileOpen(FHandle, Application.StartupPath & "\hashset.bin", OpenMode.Binary, OpenAccess.Read)
            ' MaxCount is the upper bound that WriteHashSet saved, so ReDim gives one extra slot
            ' at index 0.
            FileGet(FHandle, MaxCount)
            ReDim HashSet(MaxCount)
            For Count = 1 To MaxCount
                ' These blanks give each field its expected width of 4 and 16 characters before
                ' FileGet fills it, matching the widths WriteHashSet stored.
                HashSet(Count).Crc32 = Space4
                HashSet(Count).MD5 = Space16
                HashSet(Count).Hash = Space16
                FileGet(FHandle, HashSet(Count).Hash, , False)
                FileGet(FHandle, HashSet(Count).Crc32, , False)
                FileGet(FHandle, HashSet(Count).MD5, , False)
            Next Count
            FileClose(FHandle)
        End If
    End Sub

    ''' <summary>
    ''' Recreates hashset.bin from HashSet: the upper bound as a 4-byte Integer, then records 1 to
    ''' that bound, leaving index 0 unwritten. HashSet(0 To 3), for example, writes 3 followed by
    ''' three records, which LoadHashSet reads back into the same indices. HashSet must already be
    ''' allocated, since GetUpperBound is called on it.
    ''' </summary>
    Public Sub WriteHashSet()
        Dim FHandle As Integer
        Dim Count As Integer
        Dim HashCount As Integer

        FHandle = FreeFile()
        ' The old file is deleted first because opening an existing file in Binary mode does not
        ' truncate it, so a smaller set would leave stale bytes after the new data.
        If System.IO.File.Exists(Application.StartupPath & "\hashset.bin") Then
            System.IO.File.Delete(Application.StartupPath & "\hashset.bin")
        End If
        HashCount = HashSet.GetUpperBound(0)
        FileOpen(FHandle, Application.StartupPath & "\hashset.bin", OpenMode.Binary, OpenAccess.Write)
        FilePut(FHandle, HashCount)
        For Count = 1 To HashCount
            ' True writes each string with no length descriptor. Every entry needs exactly 16, 4
            ' and 16 characters here, or each later record shifts when read back. An entry created
            ' by only one of the Add routines has its other checksum filled with spaces.
            FilePut(FHandle, HashSet(Count).Hash, , True)
            FilePut(FHandle, HashSet(Count).Crc32, , True)
            FilePut(FHandle, HashSet(Count).MD5, , True)
        Next Count
        FileClose(FHandle)
    End Sub

    ''' <summary>
    ''' Linear search that returns the first match. An unknown hash, or a checksum still filled with
    ''' spaces, gives "".
    ''' </summary>
    Public Function GetHashSetCrc(ByRef InHash As String) As String
        Dim Count As Integer

        GetHashSetCrc = ""

        For Count = 0 To HashSet.GetUpperBound(0)
            If StrComp(HashSet(Count).Hash, InHash, CompareMethod.Binary) = 0 Then
                If StrComp(HashSet(Count).Crc32, Space4, CompareMethod.Binary) = 0 Then Return ""
                Return HashSet(Count).Crc32
            End If
        Next Count
    End Function

    ''' <summary>
    ''' Mirror of GetHashSetCrc for the MD5 field: the first entry whose hash matches returns its
    ''' MD5. It gives "" when that MD5 is still Space16 or when no entry matches.
    ''' </summary>
    Public Function GetHashSetMd5(ByRef InHash As String) As String
        Dim Count As Integer

        GetHashSetMd5 = ""

        For Count = 0 To HashSet.GetUpperBound(0)
            If StrComp(HashSet(Count).Hash, InHash, CompareMethod.Binary) = 0 Then
                If StrComp(HashSet(Count).MD5, Space16, CompareMethod.Binary) = 0 Then Return ""
                Return HashSet(Count).MD5
            End If
        Next Count
    End Function

    ''' <summary>
    ''' Stores a CRC for a hash, either replacing the CRC of the first matching entry or appending a
    ''' new entry. With HashSet(0 To 2) and a new hash, the array grows to 0 To 3 and entry 3
    ''' receives the hash and the CRC. GetUpperBound throws if HashSet has never been allocated, so
    ''' it must be allocated first.
    ''' </summary>
    Public Sub AddHashSetCrc(ByRef InHash As String, ByRef InCrc As String)
        Dim Count As Integer
        Dim HashCount As Integer
        Dim Found As Boolean

        Found = False
        HashCount = HashSet.GetUpperBound(0)

        For Count = 0 To HashCount
            If StrComp(HashSet(Count).Hash, InHash, CompareMethod.Binary) = 0 Then
                Found = True
                Exit For
            End If
        Next Count

        ' After Exit For, Count still holds the matching index. A new hash is appended past the
        ' current bound, copying the array once per insert, and its MD5 is filled with spaces.
        If Not Found Then
            ReDim Preserve HashSet(HashCount + 1)
            HashSet(HashCount + 1).Hash = InHash
            HashSet(HashCount + 1).Crc32 = InCrc
            HashSet(HashCount + 1).MD5 = Space16
        ElseIf Found = True Then
            HashSet(Count).Crc32 = InCrc
        End If

    End Sub

    ''' <summary>
    ''' Stores an MD5 for a hash by the same search-then-append steps as AddHashSetCrc; an existing
    ''' entry keeps its CRC and only its MD5 is replaced.
    ''' </summary>
    Public Sub AddHashSetmd5(ByRef InHash As String, ByRef InMd5 As String)
        Dim Count As Integer
        Dim HashCount As Integer
        Dim Found As Boolean

        Found = False
        HashCount = HashSet.GetUpperBound(0)

        For Count = 0 To HashCount
            If StrComp(HashSet(Count).Hash, InHash, CompareMethod.Binary) = 0 Then
                Found = True
                Exit For
            End If
        Next Count

        ' Same rule as the CRC version: Count is the matching index, and a new entry has Crc32
        ' filled with spaces.
        If Not Found Then
            ReDim Preserve HashSet(HashCount + 1)
            HashSet(HashCount + 1).Hash = InHash
            HashSet(HashCount + 1).MD5 = InMd5
            HashSet(HashCount + 1).Crc32 = Space4
        ElseIf Found = True Then
            HashSet(Count).MD5 = InMd5
        End If

    End Sub

    ''' <summary>
    ''' Returns the last RightCount characters. MyRight("abcdef", 2) gives "ef". A count of 0 or
    ''' less gives "", and a count at or past the length gives the whole string.
    ''' </summary>
    Public Function MyRight(ByVal InString As String, ByVal RightCount As Integer) As String
        If RightCount <= 0 Then Return ""
        If RightCount >= InString.Length Then Return InString
        Return InString.Substring(InString.Length - RightCount, RightCount)
    End Function

    ''' <summary>
    ''' Environment.TickCount counts milliseconds since system start and wraps to negative after
    ''' about 24.9 days, so elapsed times should be taken as differences between readings.
    ''' </summary>
    Public Function GetTickCount() As Integer
        GetTickCount = Environment.TickCount
    End Function

    ''' <summary>
    ''' Keeps a most-recent-first list of existing paths by putting NewPath at index 0. A path
    ''' already present is moved up; otherwise every entry shifts down. A path that does not exist
    ''' as a file (or as a directory when IsDir is set) leaves the list unchanged.
    ''' </summary>
    Public Sub AddPathArray(ByRef StringArray() As String, ByVal NewPath As String, Optional ByVal IsDir As Boolean = False)
        Dim FindNext As Boolean
        Dim FoundPos As Integer
        Dim UBound As Integer
        Dim Count As Integer


        If IsDir Then
            FindNext = System.IO.Directory.Exists(NewPath)
        Else
            FindNext = System.IO.File.Exists(NewPath)
        End If

        If Not FindNext Then Exit Sub

        ' A two-slot array whose first slot is empty counts as a fresh list. With Option Compare
        ' Text, an empty string in slot 0 also matches Nothing.
        If StringArray.GetUpperBound(0) = 1 And StringArray(0) = Nothing Then
            StringArray(0) = NewPath
            Exit Sub
        End If

        ' IndexOf matches exactly, so a path that differs only in letter case is added as a new
        ' entry.
        FoundPos = Array.IndexOf(StringArray, NewPath)

        UBound = StringArray.GetUpperBound(0)

        If FoundPos = -1 Then
            ' Grows by one and shifts from the end backwards, so no entry is overwritten before it
            ' is copied.
            ReDim Preserve StringArray(UBound + 1)
            For Count = UBound To 0 Step -1
                StringArray(Count + 1) = StringArray(Count)
            Next
            StringArray(0) = NewPath

        Else
            ' Entries above the match move down one slot and overwrite the old copy. For
            ' {"a","b","c"} and NewPath "c", the result is {"c","a","b"} with the length
            ' unchanged.
            For Count = FoundPos - 1 To 0 Step -1
                StringArray(Count + 1) = StringArray(Count)
            Next Count
            StringArray(0) = NewPath
        End If

        ' UBound is the bound before any growth. When it exceeded 5, the list is cut to indices 0
        ' to 5, dropping the oldest entries.
        If UBound > 5 Then
            ReDim Preserve StringArray(5)
        End If


    End Sub

#Region "Version checking"

    ''' <summary>
    ''' Returns a negative, zero or positive value as FirstVersion is older than, equal to or newer
    ''' than SecondVersion. "2.0" against "1.9.9" returns positive at the first part, and "1.2"
    ''' equals "1.2.0". A part that is not a plain integer makes Integer.Parse throw.
    ''' </summary>
    Private Function CompareVersions(ByVal FirstVersion As String, ByVal SecondVersion As String) As Integer
        Dim FirstParts() As String = FirstVersion.Split("."c)
        Dim SecondParts() As String = SecondVersion.Split("."c)
        Dim Count As Integer
        Dim FirstValue, SecondValue As Integer

        For Count = 0 To Math.Max(FirstParts.Length, SecondParts.Length) - 1
            FirstValue = 0
            SecondValue = 0
            If Count < FirstParts.Length Then FirstValue = Integer.Parse(FirstParts(Count))
            If Count < SecondParts.Length Then SecondValue = Integer.Parse(SecondParts(Count))
            If FirstValue <> SecondValue Then Return FirstValue.CompareTo(SecondValue)
        Next Count
        Return 0
    End Function

    ''' <summary>
    ''' Downloads the version page and compares its version with this program's. It reports the
    ''' outcome in the log and in a message box, then suspends VersionCheckThread so
    ''' CheckVersionThread can finish it off.
    ''' </summary>
    Public Sub CheckVersion()
        Dim Results As String
        Dim VersionFromPage As String
        Dim ByteResults() As Byte
        Dim WebAddress As String
        Dim WebClient As System.Net.WebClient
        Dim VersInPage, VersInPageEnds As Integer
        Dim DebugMessage As String
        Dim Consequence As Integer

        DebugMessage = "CheckVersionThread: Checking for new metmedic versions now. Thread (me) is running."
        Form1.DefInstance.LogEntry(DebugMessage, True, False, "Alert..")

        Try

            ' The page's address is the setting VersionCheckAddress in MetMedic.ini's [Options].
            WebAddress = IniFile.ReadIniString("Options", "VersionCheckAddress", "http://203.0.113.10/tools.example/versioncheck.php")
            WebClient = New System.Net.WebClient
            ByteResults = WebClient.DownloadData(WebAddress)
            ' The bytes are decoded as ASCII, so any non-ASCII character becomes "?"; only the
            ' ASCII marker text matters here.
            Results = System.Text.Encoding.ASCII.GetString(ByteResults)


            ' The version is the text between "MetMedic v" (10 characters, hence + 10) and the
            ' next "<br>". A page holding "MetMedic v1.4.2<br>" yields "1.4.2". If no "<br>"
            ' follows, the length passed to Substring is negative, and the general Catch handles
            ' the exception.
            VersInPage = Results.IndexOf("MetMedic v") + 10
            VersInPageEnds = Results.IndexOf("<br>", VersInPage)
            VersionFromPage = Results.Substring(VersInPage, VersInPageEnds - VersInPage)



            ' Each dot-separated part is compared as a number, missing parts counting as 0, so
            ' "1.10.0" sorts after "1.9.0".
            Consequence = CompareVersions(Application.ProductVersion, VersionFromPage)

            If Consequence < 0 Then
                Results = "Latest version detected on the webpage is v" & VersionFromPage & ". This program is out of date, and you should download the newest one. Do you want to go to the download page now?"
                DebugMessage = "CheckVersionThread: " & Results
                Form1.DefInstance.LogEntry(DebugMessage, True, False, "Alert..")
                Result = MessageBox.Show(Results, "Your MetMedic is now.. Obsolete..", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                ' MessageBox.Show returns DialogResult.Yes, whose value 6 equals MsgBoxResult.Yes,
                ' so this comparison works across the two enums.
                If Result = MsgBoxResult.Yes Then
                    Try
                        System.Diagnostics.Process.Start("http://203.0.113.10/tools.example/downloads.php")
                    Catch ex As Exception
                        DebugMessage = "CheckVersionThread: Could not goto the download page."
                        Form1.DefInstance.LogEntry(DebugMessage, True, False, "Alert..")
                    End Try

                End If


            ElseIf Consequence = 0 Then
                Results = "Latest version detected on the webpage is v" & VersionFromPage & ". You have the latest version."
                DebugMessage = "CheckVersionThread: " & Results
                Form1.DefInstance.LogEntry(DebugMessage, True, False, "Alert..")
                Result = MessageBox.Show(Results, "Nothing to see here..", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ElseIf Consequence > 0 Then
                Results = "Latest version detected on the webpage is v" & VersionFromPage & ". You have a newer version than that. Youre probably a beta tester, so i wont bother you."
                DebugMessage = "CheckVersionThread: " & Results
                Form1.DefInstance.LogEntry(DebugMessage, True, False, "Alert..")
                Result = MessageBox.Show(Results, "Aren't you special?", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If

            Console.WriteLine(Results)
        Catch TimeOutEx As System.Net.WebException
            DebugMessage = "CheckVersionThread: There was an internet error, could not access my webpage."
            Form1.DefInstance.LogEntry(DebugMessage, True, False, "Alert..")
        Catch ex As Exception
            DebugMessage = "CheckVersionThread: There was an error of some kind, significant enough to stop me checking for the latest version. Error Details:" & ex.ToString
            Form1.DefInstance.LogEntry(DebugMessage, True, False, "Alert..")
        End Try

        DebugMessage = "CheckVersionThread: End of checking procedure.. Suspending thread (me) now.."
        Form1.DefInstance.LogEntry(DebugMessage, True, False, "Alert..")
        ' The thread parks itself instead of ending, so the timer handler finds it Suspended and
        ' does the cleanup.
        VersionCheckThread.Suspend()
    End Sub

    ''' <summary>
    ''' Tick handler for CheckTimer that polls VersionCheckThread. While the thread is still
    ''' running, neither branch applies and the next tick checks again. Once it is suspended or
    ''' aborted, the thread reference is cleared and the About form's button and flag are reset.
    ''' </summary>
    Public Sub CheckVersionThread(ByVal sender As Object, ByVal e As EventArgs)
        Dim DebugMessage As String

        If IniVerbose Then
            DebugMessage = "CheckVersionTimer: Checking thread status: " & VersionCheckThread.ThreadState.ToString
            Form1.DefInstance.LogEntry(DebugMessage, True, False, "Alert..")
        End If

        If VersionCheckThread.ThreadState = System.Threading.ThreadState.Suspended Then
            If IniVerbose Then
                DebugMessage = "CheckVersionTimer: Thread is in suspended state, killing now."
                Form1.DefInstance.LogEntry(DebugMessage, True, False, "Alert..")
            End If
            ' The timer is stopped before the thread is touched, so no further tick runs this
            ' cleanup again.
            CheckTimer.Stop()
            CheckTimer.Dispose()
            ' Aborting a suspended thread throws ThreadStateException, so the thread is resumed
            ' first.
            VersionCheckThread.Resume()

            If IniVerbose Then
                DebugMessage = "CheckVersionTimer: Thread woken up.."
                Form1.DefInstance.LogEntry(DebugMessage, True, False, "Alert..")
            End If
            VersionCheckThread.Abort()
            If IniVerbose Then
                DebugMessage = "CheckVersionTimer: Thread slaughtered."
                Form1.DefInstance.LogEntry(DebugMessage, True, False, "Alert..")
            End If

            VersionCheckThread = Nothing
            FormAbout.BtnVersionCheck.Enabled = True
            FormAbout.IsCheckingVersion = False
        ElseIf VersionCheckThread.ThreadState = 256 Then
            If IniVerbose Then
                DebugMessage = "CheckVersionTimer: Whoops, thread found murdered already!! Who could have done such a thing.."
                Form1.DefInstance.LogEntry(DebugMessage, True, False, "Alert..")
            End If
            VersionCheckThread = Nothing
            FormAbout.BtnVersionCheck.Enabled = True
            FormAbout.IsCheckingVersion = False
        End If
    End Sub

#End Region

    Public Structure DatabaseClient
        Dim Version As Byte
        Dim List() As CreditStruct
        Dim ExtendedDataCount As Integer
        Dim HasRSAKey As Boolean
    End Structure

    Public Structure CreditStruct
        Dim UserHash As String 'the identifying hash, uniquely identifies the peer
        Dim UploadedLo As Integer ' data packet misc.. unsure too..
        Dim DownloadedLo As Integer ' data packet misc.. unsure too..
        Dim LastSeen As Integer 'last time that this was seen.. in epochs
        Dim UploadedHi As Integer ' data packet misc.. unsure too..
        Dim DownloadedHi As Integer ' data packet misc.. unsure too..
        Dim Reserved3 As Short ' data packet misc.. unsure too..
        Dim KeyLength As Byte
        Dim RsaKey As String 'only ever 80
        Dim ExtendedBytes As String 'somehow can be any length, eek.. thanks emule..
        Dim Uploaded As Long 'actual concatenated values from UploadedLo and UploadedHi
        Dim Downloaded As Long 'actual concatenated values from DownloadedLo and DownloadedHi
    End Structure

    Public Enum ClientErrors
        NoError = 0
        FileNotFound = 1
        FilesIncompatable = 2
        Cancelled = 3 'cancelled by user
    End Enum

    ''' <summary>
    ''' Explicit layout pins each field at the given byte offset: five Integers at 0 through 16 and
    ''' a Short at 20. That is 22 bytes of data, in the same order as the numeric fields of
    ''' CreditStruct from UploadedLo to Reserved3.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Explicit)> _
    Public Structure ClientStruct
        <System.Runtime.InteropServices.FieldOffset(0)> Public UploadedLo As Integer ' data packet misc.. unsure too..
        <System.Runtime.InteropServices.FieldOffset(4)> Public DownloadedLo As Integer ' data packet misc.. unsure too..
        <System.Runtime.InteropServices.FieldOffset(8)> Public LastSeen As Integer 'last time that this was seen.. in epochs
        <System.Runtime.InteropServices.FieldOffset(12)> Public UploadedHi As Integer ' data packet misc.. unsure too..
        <System.Runtime.InteropServices.FieldOffset(16)> Public DownloadedHi As Integer ' data packet misc.. unsure too..
        <System.Runtime.InteropServices.FieldOffset(20)> Public Reserved3 As Int16 ' data packet misc.. unsure too..
    End Structure

    Public Structure ServerM
        Dim Name As String
        Dim Description As String
        Dim Ping As Integer
        Dim Preference As Integer
        Dim Failed As Integer
        Dim DynIp As String
        Dim LastPing As Integer 'epoch seconds
        Dim FileLimitSoft As Integer
        Dim FileLimitHard As Integer
        Dim Users As Integer
        Dim Files As Integer
        Dim IP As Integer
        Dim Port As Short
        Dim NumberTags As Integer
        Dim MaxUsers As Integer
        Dim NewLastPing As Integer 'epoch seconds
        Dim Version As String
        Dim UDPFlags As Integer
    End Structure

    Public Enum BackupMethods
        NoBackup = 0
        SingleBackup = 1
        UniqueBackup = 2
    End Enum

    Public Enum OutputSfvType
        m8_3 = 0
        mLongFN = 1
        mPath = 2
    End Enum

End Module
