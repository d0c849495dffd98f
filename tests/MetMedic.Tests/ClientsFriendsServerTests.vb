Imports System.IO
Imports System.Net
Imports System.Reflection

''' <summary>
''' The Clients, Friends and Server frames through Form1's handlers and menus, on files written
''' here; then the rules of the readers and writers in MetFile.
''' </summary>
Public Class ClientsFriendsServerTests

#Region "Files and helpers"

    ''' <summary>
    ''' Builds a 16-byte hash whose bytes run N*16 to N*16+15, so each N gives a distinct hash;
    ''' CByte throws an overflow for any N above 15. For the two named Soft values it overwrites
    ''' bytes 5 and 14, and the load test expects exactly those hashes to be listed as eMule or
    ''' MLDonkey, and a hash without them as EDonkey.
    ''' </summary>
    Private Shared Function Hash(ByVal N As Integer, Optional ByVal Soft As String = "") As Byte()
        Dim H(15) As Byte
        For I As Integer = 0 To 15 : H(I) = CByte(N * 16 + I) : Next
        If Soft = "eMule" Then H(5) = &HE : H(14) = &H6F
        If Soft = "MLDonkey" Then H(5) = &H4D : H(14) = &H4C
        Return H
    End Function

    ''' <summary>
    ''' Maps each byte to the character with the same code, so a hash can be compared with UserHash,
    ''' which the append test holds as a string of that form.
    ''' </summary>
    Private Shared Function Str(ByVal H As Byte()) As String
        Return New String(H.Select(Function(b) ChrW(b)).ToArray())
    End Function

    ''' <summary>
    ''' Code page 28591 is ISO-8859-1, which stores one byte per character, so writing a Char array
    ''' puts exactly one byte per character into the file. That is also why tag names such as
    ''' ChrW(135) come out as the single byte 135.
    ''' </summary>
    Private Shared Function Bytes(ByVal Write As Action(Of BinaryWriter)) As Byte()
        Using M As New MemoryStream, W As New BinaryWriter(M, Text.Encoding.GetEncoding(28591))
            Write(W)
            Return M.ToArray()
        End Using
    End Function

    ''' <summary>A clients.met: version byte, count, then per client hash, totals, last seen (and key).</summary>
    Private Shared Function ClientsMet(ByVal Version As Byte, ByVal ParamArray Recs() As (H As Byte(), Up As Integer, Down As Integer)) As Byte()
        Return Bytes(Sub(W)
                         ' The header is a version byte followed by the record count as a
                         ' little-endian Int32, 5 bytes in all, which is the 5 in every size
                         ' assertion below.
                         W.Write(Version) : W.Write(Recs.Length)
                         For Each R In Recs
                             ' Each record is 16 + 4 + 4 + 4 + 8 + 2 = 38 bytes. The first Integer
                             ' is the one the append test reads back as Uploaded and the second
                             ' the one it reads as Downloaded.
                             W.Write(R.H) : W.Write(R.Up) : W.Write(R.Down) : W.Write(1100000000) : W.Write(0L) : W.Write(CShort(0))
                             ' Version 18 adds one byte with the value 76 and 80 key bytes to each
                             ' record, 38 + 1 + 80 = 119 bytes, so a two-record file is 5 + 2 *
                             ' 119 = 243 bytes.
                             If Version = 18 Then W.Write(CByte(76)) : W.Write(Enumerable.Range(0, 80).Select(Function(b) CByte(b)).ToArray())
                         Next
                     End Sub)
    End Function

    ''' <summary>
    ''' Writes a friends file with version byte 14, a count, then one record per friend, each ending
    ''' in one string tag that carries the name.
    ''' </summary>
    Private Shared Function FriendsMet(ByVal ParamArray Fr() As (H As Byte(), Port As Short, Name As String)) As Byte()
        Return Bytes(Sub(W)
                         W.Write(CByte(14)) : W.Write(Fr.Length)
                         For Each F In Fr
                             ' Written little-endian, &H100007F gives the address bytes 7F 00 00
                             ' 01, which the list shows as 127.000.000.001. After the port come
                             ' two Integers and a tag count of 1.
                             W.Write(F.H) : W.Write(&H100007F) : W.Write(F.Port) : W.Write(1100000000) : W.Write(1100000500) : W.Write(1)
                             ' This is the tag layout the Tag helper in ServerMet also uses: type
                             ' byte 2 for a string, a name length of 1, a one-byte name, then the
                             ' value's length and characters.
                             W.Write(CByte(2)) : W.Write(CShort(1)) : W.Write(CByte(1)) : W.Write(CShort(F.Name.Length)) : W.Write(F.Name.ToCharArray())
                         Next
                     End Sub)
    End Function

    ''' <summary>A server.met; Extra, if given, is one more tag on each server.</summary>
    Private Shared Function ServerMet(ByVal Extra As Byte(), ByVal ParamArray Sv() As (Ip As String, Name As String, Users As Integer, Ping As Integer)) As Byte()
        ' Writes one tag: type 2 with a length-prefixed value when Value is a String, otherwise
        ' type 3 with a 4-byte Integer. The name is length-prefixed, so one-character names are
        ' single bytes.
        Dim Tag = Sub(W As BinaryWriter, Name As String, Value As Object)
                      W.Write(CByte(If(TypeOf Value Is String, 2, 3))) : W.Write(CShort(If(Name.Length = 1, 1, Name.Length)))
                      W.Write(Name.ToCharArray())
                      If TypeOf Value Is String Then W.Write(CShort(Value.Length)) : W.Write(CStr(Value).ToCharArray()) Else W.Write(CInt(Value))
                  End Sub
        Return Bytes(Sub(W)
                         ' The header is &HE0 and the server count. Recount later overwrites that
                         ' count in place to produce a file whose count cannot be satisfied.
                         W.Write(CByte(&HE0)) : W.Write(Sv.Length)
                         For Each S In Sv
                             ' Each server is 4 address bytes in network order, port 4661, then a
                             ' tag count: 7 for the tags written below, or 8 when Extra adds one
                             ' raw tag after them.
                             W.Write(IPAddress.Parse(S.Ip).GetAddressBytes()) : W.Write(CShort(4661)) : W.Write(If(Extra Is Nothing, 7, 8))
                             ' The tag named 11 carries "about" plus the name, and the tests read
                             ' it back as the Description column. The "files" tag is ten times the
                             ' users, so the three test servers give 20,000 files in total.
                             Tag(W, ChrW(1), S.Name) : Tag(W, ChrW(11), "about " & S.Name) : Tag(W, ChrW(12), S.Ping) : Tag(W, ChrW(135), 1000)
                             Tag(W, "users", S.Users) : Tag(W, "files", S.Users * 10) : Tag(W, ChrW(144), 5000)
                             If Extra IsNot Nothing Then W.Write(Extra)
                         Next
                     End Sub)
    End Function

    Private Shared Sub ShowFrame(ByVal Main As Form1, ByVal Tag As String)
        ' Finds the toolbar button whose Tag equals the frame name and calls the click handler
        ' directly, just as a click would. First throws an exception when no button carries that
        ' tag.
        Dim Button As ToolBarButton = Main.MainToolBar.Buttons.Cast(Of ToolBarButton)().First(Function(b) Tag.Equals(b.Tag))
        CallHandler(Main, "MainToolBar_ButtonClick", New ToolBarButtonClickEventArgs(Button))
    End Sub

    ''' <summary>
    ''' Flattens the control tree depth-first, each control followed by its descendants, so text
    ''' boxes and buttons nested in panels of a dialog are found.
    ''' </summary>
    Private Shared Function AllControls(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>
    ''' Runs Action and answers its dialogs: a file dialog takes FilePath (its folder is made), an
    ''' input box takes Typed (OK), a message box is answered with the button Answer, else OK.
    ''' Returns the titles of all dialogs seen. Buttons are pressed after the watching timer's tick,
    ''' so that a message box they open is seen and closed in turn.
    ''' </summary>
    Private Shared Function Through(ByVal Main As Form1, ByVal Action As Action, Optional ByVal FilePath As String = Nothing, Optional ByVal Typed As String = Nothing, Optional ByVal Answer As String = "Yes") As List(Of String)
        ' Points the last-used and export folders and the save dialog at the target's folder,
        ' creating it first, so the dialog opens where FilePath lies.
        If FilePath IsNot Nothing Then
            Prefs.PathLastUsedDir = Directory.CreateDirectory(Path.GetDirectoryName(FilePath)).FullName & Path.DirectorySeparatorChar
            Prefs.PathLastExportFolder = Prefs.PathLastUsedDir
            Main.SaveFileDialog1.InitialDirectory = Prefs.PathLastUsedDir
        End If
        Return WithModalsDismissed(Action,
            Function(Dialog)
                ' A dialog counts as one of the form's file dialogs when its caption equals that
                ' dialog's Title; any other dialog is treated as an input or message box.
                Dim Picker As FileDialog = If(Main.OpenFileDialog1.Title = Dialog.Text, Main.OpenFileDialog1, If(Main.SaveFileDialog1.Title = Dialog.Text, CType(Main.SaveFileDialog1, FileDialog), Nothing))
                Dim Field = Function(Name As String) GetType(FileDialog).GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Picker)
                If Picker IsNot Nothing Then
                    ' Both the file-name box and the open/save button are private fields of
                    ' FileDialog, read by reflection from the picker found above.
                    CType(Field("fileNameComboBox"), ComboBox).Text = FilePath
                    ' The click is queued with BeginInvoke so it runs after this callback returns
                    ' and the dialog is fully shown; a click made straight away would act before
                    ' the modal loop starts.
                    Dialog.BeginInvoke(New Action(AddressOf CType(Field("openSaveButton"), Button).PerformClick))
                    Return True
                End If
                Dim Box As TextBox = AllControls(Dialog).OfType(Of TextBox)().FirstOrDefault()
                If Box IsNot Nothing AndAlso Typed IsNot Nothing Then Box.Text = Typed
                ' An input box that received Typed is confirmed with OK. Any other dialog gets
                ' Answer, which defaults to Yes, so confirmations go ahead unless a test passes No
                ' or Cancel.
                Dim Pressed As String = If(Box IsNot Nothing AndAlso Typed IsNot Nothing, "OK", Answer)
                Dim Buttons = AllControls(Dialog).OfType(Of Button)()
                ' Ampersands are stripped so that mnemonic captions such as "&Yes" match. When no
                ' button carries the wanted text, OK is pressed instead.
                Dim Btn As Button = If(Buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = Pressed), Buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK"))
                ' With neither button present, the dialog is reported as not handled to
                ' WithModalsDismissed.
                If Btn Is Nothing Then Return False
                Dialog.BeginInvoke(New Action(AddressOf Btn.PerformClick))
                Return True
            End Function)
    End Function

    Private Shared Function Column(ByVal Lv As ListView, ByVal Index As Integer) As String()
        ' Reads the texts of one column in display order, so the assertions follow any sorting. It
        ' throws an exception for a row that has fewer subitems than Index + 1.
        Return Lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(Index).Text).ToArray()
    End Function

    Private Shared Sub SelectRows(ByVal Lv As ListView, ByVal ParamArray Rows() As Integer)
        ' Sets every row, deselecting those not listed, so that any selection left from earlier is
        ' cleared.
        For Each Item As ListViewItem In Lv.Items
            Item.Selected = Rows.Contains(Item.Index)
        Next
    End Sub

    ''' <summary>
    ''' Fresh settings, a temp folder holding Files, Form1 started with Frame shown and its Process
    ''' button pressed on Loaded; then Job. The lists start unsorted, as at a program start.
    ''' </summary>
    ''' <summary>The dialogs seen while WithFrame loaded the file.</summary>
    Private Shared LoadSeen As List(Of String)

    Private Shared Sub WithFrame(ByVal Frame As String, ByVal Loaded As String, ByVal Files As Dictionary(Of String, Byte()), ByVal Job As Action(Of Form1, TempDir))
        ' The sort orders are shared state that a column click changes. Resetting them here makes
        ' the first click in each test sort the same way; in the tests below that first click
        ' sorts descending.
        ResetSettings()
        LvClientSortOrder = SortOrder.None : LvFriendSortOrder = SortOrder.None : LvServerSortOrder = SortOrder.None
        Using Temp As New TempDir
            For Each F In Files
                ' Keys such as "more\clients.met" name subfolders, which must exist before the
                ' file is written.
                Directory.CreateDirectory(Path.GetDirectoryName(Temp.Item(F.Key)))
                File.WriteAllBytes(Temp.Item(F.Key), F.Value)
            Next
            OnUiThread(Sub()
                           Dim Main As Form1 = StartForm1()
                           ShowFrame(Main, Frame)
                           Main.CmbMainPath.Text = Temp.Item(Loaded)
                           ' Any frame other than clients or friends loads through the server
                           ' handler.
                           Dim Process As String = If(Frame = "clients", "BtnClientsProcessFile_Click", If(Frame = "friends", "BtnFriendsProcessFile_Click", "BtnServerProcessFile_Click"))
                           ' The load's dialogs are kept in the shared LoadSeen so a Job can
                           ' assert on the messages the initial load raised.
                           LoadSeen = Through(Main, Sub() CallHandler(Main, Process))
                           Job(Main, Temp)
                       End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' The friends file sits next to clients.met. Its hashes 2 and 5 match clients, which the load
    ''' test shows as the names Alice and Bob; hash 9 has no client. The version 18 file repeats
    ''' hash 5 and adds hash 6, for the merge test.
    ''' </summary>
    Private Shared ReadOnly ClientFiles As New Dictionary(Of String, Byte()) From {
        {"clients.met", ClientsMet(17, (Hash(2, "eMule"), 50000000, 20000000), (Hash(3, "MLDonkey"), 1000, 3000000), (Hash(4), 7000000, 0), (Hash(5, "eMule"), 2000000, 9000000))},
        {"emfriends.met", FriendsMet((Hash(2, "eMule"), 4662, "Alice"), (Hash(5, "eMule"), 4672, "Bob"), (Hash(9), 1234, "Carol"))},
        {"more\clients.met", ClientsMet(18, (Hash(5, "eMule"), 5000000, 1000000), (Hash(6, "eMule"), 123, 456))}}

    ''' <summary>
    ''' The second friends file repeats Bob's hash 5 and adds Dave, so an append shows whether
    ''' duplicates are skipped.
    ''' </summary>
    Private Shared ReadOnly FriendFiles As New Dictionary(Of String, Byte()) From {
        {"emfriends.met", ClientFiles("emfriends.met")},
        {"more\emfriends.met", FriendsMet((Hash(5, "eMule"), 4672, "Bob"), (Hash(10), 999, "Dave"))}}

    ''' <summary>
    ''' The second server has a ping of 0 and the third has 0 users, and both feed the totals and
    ''' the dead count asserted in Server_Load.
    ''' </summary>
    Private Shared ReadOnly ServerFiles As New Dictionary(Of String, Byte()) From {
        {"server.met", ServerMet(Nothing, ("10.1.2.3", "First", 500, 40), ("192.168.5.6", "Second", 1500, 0), ("8.8.4.4", "Third", 0, 12))}}

#End Region

#Region "Clients"

    <Fact>
    Public Sub Clients_Load_NamesFriendsScoresAndClientSoft()
        WithFrame("clients", "clients.met", ClientFiles,
            Sub(Main, Temp)
                Assert.True(Main.FrmClients.ClientRectangle.Contains(Main.BtnClientsProcessFile.Bounds))
                ' Column 5 takes the friend name for a matching hash; the clients with hashes 3
                ' and 4 have no friend and show empty text.
                Assert.Equal({"Alice", "", "", "Bob"}, Column(Main.LvClients, 5))
                Assert.Equal({"eMule", "MLDonkey", "EDonkey", "eMule"}, Column(Main.LvClients, 6))
                Assert.Equal({"1.00", "2.20", "1.00", "3.25"}, Column(Main.LvClients, 3))
                Assert.Equal({"5.00", "1.00", "2.94", "1.00"}, Column(Main.LvClients, 4))
                Assert.Equal("Total Clients: 4", Main.Label1.Text)
                ' The MLDonkey client is one of four, hence 25.0%.
                Assert.Equal("MlDonkey: 1 (25.0%)", Main.CmbClientDetails.Items(2))
            End Sub)
    End Sub

    <Fact>
    Public Sub Clients_Append_MergesByHash()
        WithFrame("clients", "clients.met", ClientFiles,
            Sub(Main, Temp)
                ' The file dialog is answered with the version 18 file, and the "Bugger" warning
                ' the append raises is answered Yes.
                Dim Seen As List(Of String) = Through(Main, Sub() Main.CMenuClientsAppend.PerformClick(), Temp.Item("more\clients.met"))
                Assert.Contains("Bugger", Seen)
                Assert.Equal({"1", "2", "3", "4", "5"}, Column(Main.LvClients, 8))
                ' List is indexed from 1 in load order, so List(4) is hash 5. Its totals are
                ' added: 2,000,000 + 5,000,000 = 7,000,000 uploaded and 9,000,000 + 1,000,000 =
                ' 10,000,000 downloaded, while the new hash 6 takes slot 5.
                Assert.Equal(7000000L, ClientDatabase.List(4).Uploaded)
                Assert.Equal(10000000L, ClientDatabase.List(4).Downloaded)
                Assert.Equal(Str(Hash(6, "eMule")), ClientDatabase.List(5).UserHash)
            End Sub)
    End Sub

    <Fact>
    Public Sub Clients_SaveAs_WritesTheCreatedExtendedStructureAndLoadsBack()
        WithFrame("clients", "clients.met", ClientFiles,
            Sub(Main, Temp)
                ' The typed 16 sets the size of the extended block; the following save then gives
                ' each record 16 more bytes.
                Through(Main, Sub() Main.CMenuClientsCreateExtended.PerformClick(), Typed:="16")
                Through(Main, Sub() Main.CMenuClientsWrite.PerformClick(), Temp.Item("ext\clients.met"))
                ' The four records at 38 + 16 bytes each, plus the 5-byte header, make 221 bytes.
                Assert.Equal(5 + 4 * (38 + 16), New FileInfo(Temp.Item("ext\clients.met")).Length)
                ' Clicking WriteExtended turns the extended write off, so the next save is the
                ' plain 5 + 4 * 38 = 157 bytes.
                Main.CMenuClientsWriteExtended.PerformClick()
                Through(Main, Sub() Main.CMenuClientsWrite.PerformClick(), Temp.Item("plain\clients.met"))
                Assert.Equal(5 + 4 * 38, New FileInfo(Temp.Item("plain\clients.met")).Length)

                Main.CmbMainPath.Text = Temp.Item("ext\clients.met")
                Dim Seen As List(Of String) = Through(Main, Sub() CallHandler(Main, "BtnClientsProcessFile_Click"))
                ' Reading the extended file back raises the corruption warning, which is answered
                ' Yes, and the 16 added bytes are read as zeros.
                Assert.Contains("Possible corruption/mangling", Seen)
                Assert.Equal(New String(ChrW(0), 16), ClientDatabase.List(4).ExtendedBytes)
                ' The sizes shown come from the first Integer of each record: 50,000,000 bytes is
                ' shown as 47.6 MB and 7,000,000 as 6,835 KB.
                Assert.Equal({"47.6 MB", "1000 Bytes", "6,835 KB", "1,953 KB"}, Column(Main.LvClients, 1))
            End Sub)
    End Sub

    <Fact>
    Public Sub Clients_RemoveSelectedAndClear()
        WithFrame("clients", "clients.met", ClientFiles,
            Sub(Main, Temp)
                ' Rows 0 and 2 are clients 1 and 3 in load order, which leaves clients 2 and 4.
                SelectRows(Main.LvClients, 0, 2)
                Main.CMenuClientsRemove.PerformClick()
                Assert.Equal({"2", "4"}, Column(Main.LvClients, 8))
                Assert.Equal("Clients.met: 2 items removed.", Main.StatusBar1.Panels(0).Text)
                Main.CMenuClientsClear.PerformClick()
                Assert.Equal(0, Main.LvClients.Items.Count)
                ' After Clear, only slot 0 of the 1-based list is left.
                Assert.Equal(0, ClientDatabase.List.GetUpperBound(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub Clients_CsvListInListOrder_AfterSortingByColumn()
        WithFrame("clients", "clients.met", ClientFiles,
            Sub(Main, Temp)
                ' The first click sorts column 1 descending by the sizes behind it (50,000,000,
                ' 7,000,000, 2,000,000, 1,000), not by the text, and the second click reverses the
                ' order.
                CallHandler(Main, "LvClients_ColumnClick", New ColumnClickEventArgs(1))
                Assert.Equal({"1", "3", "4", "2"}, Column(Main.LvClients, 8))
                CallHandler(Main, "LvClients_ColumnClick", New ColumnClickEventArgs(1))
                Assert.Equal({"2", "4", "3", "1"}, Column(Main.LvClients, 8))
                Through(Main, Sub() Main.CMenuClientsOutCsv.PerformClick(), Temp.Item("list.csv"))
                Dim Lines As String() = File.ReadAllLines(Temp.Item("list.csv"))
                Assert.Equal("User Hash" & vbTab & "Downloaded" & vbTab & "Uploaded" & vbTab & "Score" & vbTab & "Reverse Score" & vbTab & "Client Base", Lines(0))
                ' The CSV follows the row order on screen, so its first data line is client 2, the
                ' smallest after the ascending sort. Its hash is written through BytestoString.
                Assert.Equal(BytestoString(ClientDatabase.List(2).UserHash) & vbTab & "3000000" & vbTab & "1000" & vbTab & "2.204773" & vbTab & "1" & vbTab & "Old MLDonkey", Lines(1))
                Assert.Equal(5, Lines.Length)
            End Sub)
    End Sub

#End Region

#Region "Friends"

    <Fact>
    Public Sub Friends_Load_ListsEachFriend()
        WithFrame("friends", "emfriends.met", FriendFiles,
            Sub(Main, Temp)
                Assert.Equal({"Alice", "Bob", "Carol"}, Column(Main.LvFriends, 0))
                ' The address is shown with each octet padded to three digits, and the port comes
                ' from the record's Short.
                Assert.Equal({"127.000.000.001", "4662"}, {Main.LvFriends.Items(0).SubItems(2).Text, Main.LvFriends.Items(0).SubItems(3).Text})
                Assert.Equal(BitConverter.ToString(Hash(9)).Replace("-", ""), Main.LvFriends.Items(2).SubItems(1).Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Friends_Append_SkipsDuplicatesOnlyWhenChecked()
        WithFrame("friends", "emfriends.met", FriendFiles,
            Sub(Main, Temp)
                ' Duplicate skipping is on by default, so the first append adds only Dave, because
                ' Bob's hash is already present.
                Assert.True(Main.CMenuFriendsDupes.Checked)
                Through(Main, Sub() Main.CMenuFriendsAppend.PerformClick(), Temp.Item("more\emfriends.met"))
                Assert.Equal({"Alice", "Bob", "Carol", "Dave"}, Column(Main.LvFriends, 0))
                Assert.Equal(Temp.Item("more") & Path.DirectorySeparatorChar, Prefs.PathLastUsedDir)
                ' Clicking the menu item turns the check off, after which the same file adds Bob
                ' and Dave again.
                Main.CMenuFriendsDupes.PerformClick()
                Through(Main, Sub() Main.CMenuFriendsAppend.PerformClick(), Temp.Item("more\emfriends.met"))
                Assert.Equal({"Alice", "Bob", "Carol", "Dave", "Bob", "Dave"}, Column(Main.LvFriends, 0))
                ' The ports are compared as numbers, descending: 999 falls below 1234, where a
                ' text sort would put it above.
                CallHandler(Main, "LvFriends_ColumnClick", New ColumnClickEventArgs(3))
                Assert.Equal({"4672", "4672", "4662", "1234", "999", "999"}, Column(Main.LvFriends, 3))
            End Sub)
    End Sub

    <Fact>
    Public Sub Friends_RefusedFile_ThenAGoodOneLoads()
        ' Loading a clients file in the friends frame raises the "Damn" refusal; the frame still
        ' loads a proper friends file afterwards.
        WithFrame("friends", "clients.met", ClientFiles,
            Sub(Main, Temp)
                Assert.Contains("Damn", LoadSeen)
                Main.CmbMainPath.Text = Temp.Item("emfriends.met")
                CallHandler(Main, "BtnFriendsProcessFile_Click")
                Assert.Equal({"Alice", "Bob", "Carol"}, Column(Main.LvFriends, 0))
            End Sub)
    End Sub

    <Fact>
    Public Sub Friends_SaveAs_LoadsBackTheSame()
        WithFrame("friends", "emfriends.met", FriendFiles,
            Sub(Main, Temp)
                Through(Main, Sub() Main.CMenuFriendsAppend.PerformClick(), Temp.Item("more\emfriends.met"))
                Through(Main, Sub() Main.CMenuFriendsSave.PerformClick(), Temp.Item("saved\emfriends.met"))
                ' Column 1 holds the hash text, which must survive the save and reload unchanged.
                Dim Before As String() = Column(Main.LvFriends, 1)
                Main.CmbMainPath.Text = Temp.Item("saved\emfriends.met")
                CallHandler(Main, "BtnFriendsProcessFile_Click")
                Assert.Equal({"Alice", "Bob", "Carol", "Dave"}, Column(Main.LvFriends, 0))
                Assert.Equal(Before, Column(Main.LvFriends, 1))
                Assert.Equal({"4662", "4672", "1234", "999"}, Column(Main.LvFriends, 3))
            End Sub)
    End Sub

    <Fact>
    Public Sub Friends_ExportTxt_WritesTheNamesInListOrder()
        WithFrame("friends", "emfriends.met", FriendFiles,
            Sub(Main, Temp)
                ' The first click on the name column sorts descending, and the export writes the
                ' names in that order, one per line with CRLF.
                CallHandler(Main, "LvFriends_ColumnClick", New ColumnClickEventArgs(0))
                Through(Main, Sub() Main.CMenuFriendsExport.PerformClick(), Temp.Item("friends.txt"))
                Assert.Equal("Carol" & vbCrLf & "Bob" & vbCrLf & "Alice" & vbCrLf, File.ReadAllText(Temp.Item("friends.txt")))
            End Sub)
    End Sub

    <Fact>
    Public Sub Friends_RemoveSelectedAndClear()
        WithFrame("friends", "emfriends.met", FriendFiles,
            Sub(Main, Temp)
                SelectRows(Main.LvFriends, 1)
                Main.CMenuFriendsRemove.PerformClick()
                Assert.Equal({"Alice", "Carol"}, Column(Main.LvFriends, 0))
                Main.CMenuFriendsClear.PerformClick()
                Assert.Equal(0, Main.LvFriends.Items.Count)
                Assert.Equal(0, FriendList.GetUpperBound(0))
            End Sub)
    End Sub

#End Region

#Region "Server"

    <Fact>
    Public Sub Server_Load_ShowsTotalsAndMortality()
        WithFrame("server", "server.met", ServerFiles,
            Sub(Main, Temp)
                ' Each octet is padded to three digits and the port follows a colon.
                Assert.Equal({"010.001.002.003:4661", "192.168.005.006:4661", "008.008.004.004:4661"}, Column(Main.LvServer, 0))
                Assert.Equal({"about First", "about Second", "about Third"}, Column(Main.LvServer, 2))
                Assert.Equal({"10.0", "10.0", "0"}, Column(Main.LvServer, 8))
                ' 2,000 is 500 + 1,500 + 0 users.
                Assert.Equal("Total Users:2,000 : 66.67% load", Main.lblUsers.Text)
                Assert.Equal("Total Files:20,000", Main.LblFiles.Text)
                ' One of the three servers is counted as dead, which gives 33.33%.
                Assert.Equal("Servers: 3 Dead: 1 : 33.33% Mortality Rate", Main.LblNoServers.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Server_Add_TakesAValidServerRefusesABadIpAndCancelAddsNothing()
        WithFrame("server", "server.met", ServerFiles,
            Sub(Main, Temp)
                Dim Refused As Boolean
                ' Answering Cancel on the add dialog must leave the three loaded servers as they
                ' were.
                Through(Main, Sub() Main.CMenuServerAdd.PerformClick(), Answer:="Cancel")
                Assert.Equal(3, Main.LvServer.Items.Count)
                WithModalsDismissed(Sub() Main.CMenuServerAdd.PerformClick(),
                    Function(Dialog)
                        Dim Add As clsFrmServerAdd = TryCast(Dialog, clsFrmServerAdd)
                        If Add Is Nothing Then Return False
                        Add.TxtName.Text = "Fourth" : Add.TxtDescription.Text = "four" : Add.TxtIp.Text = "300.1.2.3" : Add.TxtPort.Text = "50000"
                        Add.BeginInvoke(New Action(Sub()
                                                       Add.BtnOk.PerformClick()
                                                       Refused = Add.Visible
                                                       Add.TxtIp.Text = "1.2.3.4"
                                                       Add.BtnOk.PerformClick()
                                                   End Sub))
                        Return True
                    End Function)
                Assert.True(Refused)
                ' The new fourth row shows its address padded to three digits per octet, with the
                ' port that was typed.
                Assert.Equal({"001.002.003.004:50000", "Fourth", "four"}, Column(Main.LvServer, 0).Skip(3).Concat(Column(Main.LvServer, 1).Skip(3)).Concat(Column(Main.LvServer, 2).Skip(3)))
                Assert.Equal("4", Main.LvServer.Items(3).SubItems(12).Text)
            End Sub)
    End Sub

    Private Shared Sub RightClick(ByVal Main As Form1, ByVal Row As Integer)
        Dim At As Rectangle = Main.LvServer.Items(Row).Bounds
        ' OnMouseDown is protected, so it is invoked by reflection. The right-button press at a
        ' point 4 and 3 pixels inside the row's bounds makes the form's handler remember that row
        ' for the context menu.
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Main.LvServer, {New MouseEventArgs(MouseButtons.Right, 1, At.X + 4, At.Y + 3, 0)})
    End Sub

    <Fact>
    Public Sub Server_EditNameAndDescription_OfTheRightClickedRowAfterSorting()
        WithFrame("server", "server.met", ServerFiles,
            Sub(Main, Temp)
                ' The users column sorts descending, 1,500, 500, 0, so the third display row is
                ' the server loaded third.
                CallHandler(Main, "LvServer_ColumnClick", New ColumnClickEventArgs(3))
                Assert.Equal({"Second", "First", "Third"}, Column(Main.LvServer, 1))
                RightClick(Main, 2)
                Through(Main, Sub() Main.CMenuServerEditName.PerformClick(), Typed:="Renamed")
                Through(Main, Sub() Main.CMenuServerEditDescription.PerformClick(), Typed:="described")
                Assert.Equal({"Second", "First", "Renamed"}, Column(Main.LvServer, 1))
                Assert.Equal({"about Second", "about First", "described"}, Column(Main.LvServer, 2))
                ' ServerBase is indexed from 1 in load order, so the edit reached the record
                ' behind the clicked row rather than the record at that display position.
                Assert.Equal("Renamed", ServerBase(3).Name)
                Assert.Equal("described", ServerBase(3).Description)
            End Sub)
    End Sub

    <Fact>
    Public Sub Server_RemoveSelectedAndClear()
        WithFrame("server", "server.met", ServerFiles,
            Sub(Main, Temp)
                SelectRows(Main.LvServer, 0, 1)
                Main.CMenuServerRemove.PerformClick()
                Assert.Equal({"Third"}, Column(Main.LvServer, 1))
                ' After the removal the remaining row is at display index 0, and the edit must
                ' find its record there.
                RightClick(Main, 0)
                Through(Main, Sub() Main.CMenuServerEditName.PerformClick(), Typed:="Renamed")
                Assert.Equal({"Renamed"}, Column(Main.LvServer, 1))
                Main.CMenuServerClear.PerformClick()
                Assert.Equal(0, Main.LvServer.Items.Count)
                Assert.Equal(0, ServerBase.GetUpperBound(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub Server_SaveAs_LoadsBackTheSame_AndStripped()
        WithFrame("server", "server.met", ServerFiles,
            Sub(Main, Temp)
                ' A snapshot of columns 0 to 11 without column 10, used to compare the list before
                ' and after a save and reload.
                Dim Rows = Function() Enumerable.Range(0, 12).Where(Function(c) c <> 10).Select(Function(c) Column(Main.LvServer, c)).ToArray()
                Dim Before As String()() = Rows()
                Through(Main, Sub() Main.CMenuServerSave.PerformClick(), Temp.Item("saved\server.met"))
                ' The menu item turns IniServerStripND on, so the next save leaves out names and
                ' descriptions while the other values are kept.
                Main.CMenuServerSaveStripND.PerformClick()
                Assert.True(IniServerStripND)
                Through(Main, Sub() Main.CMenuServerSave.PerformClick(), Temp.Item("stripped\server.met"))

                Main.CmbMainPath.Text = Temp.Item("saved\server.met")
                CallHandler(Main, "BtnServerProcessFile_Click")
                Assert.Equal(Before, Rows())
                Main.CmbMainPath.Text = Temp.Item("stripped\server.met")
                CallHandler(Main, "BtnServerProcessFile_Click")
                Assert.Equal({"", "", ""}, Column(Main.LvServer, 1))
                Assert.Equal({"", "", ""}, Column(Main.LvServer, 2))
                Assert.Equal(Before(3), Column(Main.LvServer, 3))
            End Sub)
    End Sub

    <Fact>
    Public Sub Server_ClipboardCopies_OfTheRightClickedRow()
        WithFrame("server", "server.met", ServerFiles,
            Sub(Main, Temp)
                RightClick(Main, 1)
                Main.CMenuServerClipboardCopyName.PerformClick()
                Assert.Equal("Second", Clipboard.GetText())
                Main.CMenuServerClipboardCopyDescription.PerformClick()
                Assert.Equal("about Second", Clipboard.GetText())
                Main.CMenuServerClipboardCopyLink.PerformClick()
                ' The link is built from the same padded address text and the port.
                Assert.Equal("ed2k://|server|192.168.005.006|4661|/", Clipboard.GetText())
            End Sub)
    End Sub

#End Region

#Region "Readers and writers"

    <Fact>
    Public Sub ClientRecords_AreSizedByVersion_AndTheKeyIsKept()
        Dim V18 As New Dictionary(Of String, Byte()) From {{"clients.met", ClientFiles("more\clients.met")}}
        WithFrame("clients", "clients.met", V18,
            Sub(Main, Temp)
                Assert.Equal(2, Main.LvClients.Items.Count)
                Through(Main, Sub() Main.CMenuClientsWrite.PerformClick(), Temp.Item("saved\clients.met"))
                Dim Saved As Byte() = File.ReadAllBytes(Temp.Item("saved\clients.met"))
                ' The version 18 file comes back byte for byte, including the 80 key bytes of each
                ' record.
                Assert.Equal(ClientFiles("more\clients.met"), Saved)
                Assert.Equal(5 + 2 * 119, Saved.Length)
            End Sub)
    End Sub

    ''' <summary>File with the count after its version byte replaced by Count.</summary>
    Private Shared Function Recount(ByVal File As Byte(), ByVal Count As Integer) As Byte()
        ' The count is bytes 1 to 4 after the version byte. The new count is written in the
        ' machine's byte order, which matches the little-endian count BinaryWriter wrote on common
        ' platforms.
        Return File.Take(1).Concat(BitConverter.GetBytes(Count)).Concat(File.Skip(5)).ToArray()
    End Function

    <Fact>
    Public Sub Readers_RefuseACountTheFileCannotHold()
        ' Each file claims or holds a different amount from what its bytes allow. The server and
        ' friends counts exceed the records present. One clients file has 5 bytes too many, and
        ' the other stops 19 bytes into its third record, at 100 bytes.
        Dim Bad As New Dictionary(Of String, Byte()) From {
            {"server.met", Recount(ServerMet(Nothing, ("10.1.2.3", "First", 500, 40)), 1000)},
            {"odd\emfriends.met", Recount(FriendsMet((Hash(2), 1, "A")), 500)},
            {"odd\clients.met", ClientsMet(17, (Hash(2), 1, 1), (Hash(3), 1, 1), (Hash(4), 1, 1)).Concat({1, 2, 3, 4, 5}.Select(Function(b) CByte(b))).ToArray()},
            {"cut\clients.met", ClientsMet(17, (Hash(2), 1, 1), (Hash(3), 1, 1), (Hash(4), 1, 1)).Take(5 + 2 * 38 + 19).ToArray()}}
        WithFrame("server", "server.met", Bad,
            Sub(Main, Temp)
                ' The refused server file adds no rows, leaves IsProcessing cleared and explains
                ' the refusal in the status bar.
                Assert.Equal(0, Main.LvServer.Items.Count)
                Assert.False(Main.IsProcessing)
                Assert.Contains("does not match the file size", Main.StatusBar1.Panels(0).Text)

                ShowFrame(Main, "friends")
                ' A friends count of 500 in a one-friend file raises "Damn" and adds nothing.
                Assert.Contains("Damn", Through(Main, Sub() Main.CMenuFriendsAppend.PerformClick(), Temp.Item("odd\emfriends.met")))
                Assert.Equal(0, FriendList.GetUpperBound(0))

                ShowFrame(Main, "clients")
                Main.CmbMainPath.Text = Temp.Item("odd\clients.met")
                ' Five trailing bytes raise only the "Bugger" question. Answering No loads
                ' nothing.
                Assert.Equal({"Bugger"}, Through(Main, Sub() CallHandler(Main, "BtnClientsProcessFile_Click"), Answer:="No"))
                Assert.Equal(0, ClientDatabase.List.GetUpperBound(0))
                ' A file cut short within its last record is read on Yes, and its end is reported.
                Main.CmbMainPath.Text = Temp.Item("cut\clients.met")
                ' Answering Yes reads the two whole records. The log then notes the cut last
                ' record and does not report the file as loaded.
                Assert.Equal({"Bugger"}, Through(Main, Sub() CallHandler(Main, "BtnClientsProcessFile_Click")))
                Assert.Contains(Main.LvLog.Items.Cast(Of ListViewItem)(), Function(i) i.SubItems(2).Text.Contains("ends before its last record"))
                Assert.DoesNotContain(Main.LvLog.Items.Cast(Of ListViewItem)(), Function(i) i.SubItems(2).Text.Contains("Client file loaded"))
            End Sub)
    End Sub

    <Fact>
    Public Sub UnknownServerTag_IsReportedUntilCancelled_AndTheRestLoads()
        ' Extra is one more tag in the layout the Tag helper writes: type 3, a one-byte name &H99
        ' and the value 7, added to each of the two servers.
        Dim Unknown As New Dictionary(Of String, Byte()) From {
            {"server.met", ServerMet({3, 1, 0, &H99, 7, 0, 0, 0}, ("10.1.2.3", "First", 500, 40), ("192.168.5.6", "Second", 1500, 0))}}
        Dim Seen As List(Of String) = Nothing
        WithFrame("server", "server.met", Unknown,
            Sub(Main, Temp)
                ' With the default Yes answer, the unknown tag is reported once per server and
                ' both servers still load.
                Assert.Equal({"Bang!", "Bang!"}, LoadSeen)
                Assert.Equal({"First", "Second"}, Column(Main.LvServer, 1))
                Assert.Equal({"500", "1,500"}, Column(Main.LvServer, 3))
                Main.CmbMainPath.Text = Temp.Item("server.met")
                ' Cancel on the first report stops further reports, so the reload shows only one.
                Seen = Through(Main, Sub() CallHandler(Main, "BtnServerProcessFile_Click"), Answer:="Cancel")
            End Sub)
        Assert.Equal({"Bang!"}, Seen)
    End Sub

#End Region

End Class
