' Orders the rows of several ListViews and serves as the IComparer that a ListView calls while it
' sorts. The constructor fixes which column (SortIndex) and which list (CurListView) the comparer
' handles, and Compare casts both rows and passes them to the routine for that list. Each routine
' reads a row's Tag as an integer index into that list's shared collection (KnownMetDatabase,
' ClientDatabase, PartMetDatabase, ServerBase, FriendList, IpFilterDataBase, KmetBaseLeft or
' KmetBaseRight). It compares a record field for the columns it knows and compares sub-item text
' for all other columns. A sort-order variable for each list, kept outside this class, then keeps,
' negates or zeroes that raw result, so it must be set before the ListView sorts.
Imports System
Imports System.Collections
Imports System.Windows.Forms
Imports MetMedic.NumberOperations

Public Class ListViewSorter

    Implements System.Collections.IComparer

    ''' <summary>
    ''' Column to sort by. Each Comp routine matches this against its own column numbers, so the
    ''' same value means different fields in different lists.
    ''' </summary>
    Public SortIndex As Integer
    ''' <summary>
    ''' Selects the list routine in Compare: 0 known, 1 client, 2 download, 3 friend, 4 server, 5 IP
    ''' filter, 6 and 7 the left and right known-met lists.
    ''' </summary>
    Public CurListView As Integer
    Public SortMeth As Integer

    Sub New(ByVal SortIndex As Integer, ByVal ListViewId As Integer)
        Me.SortIndex = SortIndex
        CurListView = ListViewId
    End Sub

    ''' <summary>
    ''' Any CurListView outside 0 to 7 matches no case and reaches End Function, so VB returns the
    ''' default 0 and every pair of rows compares as equal.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim itemX As ListViewItem
        Dim itemY As ListViewItem

        ' Items that cannot be cast to ListViewItem compare as equal instead of throwing out of
        ' the sort.
        Try
            itemX = CType(x, ListViewItem)
            itemY = CType(y, ListViewItem)
        Catch
            Return 0
        End Try

        Select Case CurListView
            Case 0
                Return CompKnown(itemX, itemY)
            Case 1
                Return CompClient(itemX, itemY)
            Case 2
                Return CompDown(itemX, itemY)
            Case 3
                Return CompFriend(itemX, itemY)
            Case 4
                Return CompServer(itemX, itemY)
            Case 5
                Return CompIpFilter(itemX, itemY)
            Case 6
                Return CompKmmLeft(itemX, itemY)
            Case 7
                Return CompKmmRight(itemX, itemY)
        End Select
    End Function

    Private Function CompKnown(ByVal x As ListViewItem, ByVal y As ListViewItem) As Integer
        Dim TempInt As Integer
        Dim Item1 As Integer
        Dim Item2 As Integer
        Dim Rec1 As clsKnownMetRecord
        Dim Rec2 As clsKnownMetRecord

        ' Tag is converted implicitly to Integer and used as the index into KnownMetDatabase. Both
        ' records are fetched before the column switch, even for text columns that never read
        ' them.
        Item1 = x.Tag
        Item2 = y.Tag

        Rec1 = KnownMetDatabase(Item1)
        Rec2 = KnownMetDatabase(Item2)

        Select Case SortIndex
            Case 0
                ' The current sort order is passed so that CompareString can keep empty names last
                ' in either direction.
                TempInt = CompareString(x.Text, y.Text, LvKnownSortOrder)
            Case 2
                TempInt = CompareInt(Rec1.FileSize, Rec2.FileSize)
            Case 6
                TempInt = CompareInt(Rec1.time, Rec2.time)
            Case 8
                TempInt = CompareInt(Rec1.UnknownTags.Count, Rec2.UnknownTags.Count)
            Case 9
                TempInt = CompareInt(Rec1.PartHistory.Count, Rec2.PartHistory.Count)
            Case 10
                ' Subtraction gives only a sign with no fixed size: priorities 3 and 1 give 2, and
                ' the sort uses only the sign.
                TempInt = Rec1.UlPriority - Rec2.UlPriority
            Case 11
                TempInt = CompareInt(Rec1.statTransferred, Rec2.statTransferred)
            Case 12
                TempInt = CompareInt(Rec1.statRequested, Rec2.statRequested)
            Case 13
                TempInt = CompareInt(Rec1.statAccepted, Rec2.statAccepted)
            Case 14
                ' Comparing the Tag indexes restores the order in which records sit in the
                ' collection, e.g. index 5 against index 2 gives 3, so the row at index 5 sorts
                ' after it.
                TempInt = Item1 - Item2
            Case Else
                ' Columns that are not listed compare their displayed text as strings, so numeric
                ' text compares by character: "10" sorts before "9".
                TempInt = CompareString(x.SubItems(SortIndex).Text, y.SubItems(SortIndex).Text, LvKnownSortOrder)
        End Select

        ' Applies the list's direction to the raw result. A value other than the three SortOrder
        ' members matches no case and the function returns the default 0.
        Select Case LvKnownSortOrder
            Case SortOrder.Ascending
                Return TempInt
            Case SortOrder.Descending
                Return (TempInt * -1)
            Case SortOrder.None
                Return 0
        End Select
    End Function

    Private Function CompClient(ByVal x As ListViewItem, ByVal y As ListViewItem) As Integer
        Dim TempInt As Integer
        Dim Item1 As Integer
        Dim Item2 As Integer

        ' Tag indexes into ClientDatabase.List and is also passed straight to the score functions
        ' in NumberOperations.
        Item1 = x.Tag
        Item2 = y.Tag


        Select Case SortIndex
            Case 0
                TempInt = CompareString(x.Text, y.Text, LvClientSortOrder)
            Case 1
                TempInt = CompareInt(ClientDatabase.List(Item1).Uploaded, ClientDatabase.List(Item2).Uploaded)
            Case 2
                TempInt = CompareInt(ClientDatabase.List(Item1).Downloaded, ClientDatabase.List(Item2).Downloaded)
            Case 3
                ' Scores come from NumberOperations rather than from a stored field, so they are
                ' recomputed for every comparison the sort makes.
                TempInt = CompareInt(NumberOperations.GetScore(Item1), NumberOperations.GetScore(Item2))
            Case 4
                TempInt = CompareInt(NumberOperations.GetRevScore(Item1), NumberOperations.GetRevScore(Item2))
            Case 7
                TempInt = CompareInt(ClientDatabase.List(Item1).LastSeen, ClientDatabase.List(Item2).LastSeen)
            Case 8
                ' Sorts by position in the client list.
                TempInt = Item1 - Item2
            Case Else
                TempInt = CompareString(x.SubItems(SortIndex).Text, y.SubItems(SortIndex).Text, LvClientSortOrder)
        End Select

        Select Case LvClientSortOrder
            Case SortOrder.Ascending
                Return TempInt
            Case SortOrder.Descending
                Return (TempInt * -1)
            Case SortOrder.None
                Return 0
        End Select
    End Function

    Private Function CompDown(ByVal x As ListViewItem, ByVal y As ListViewItem) As Integer
        Dim TempInt As Integer
        Dim Item1 As Integer
        Dim Item2 As Integer
        Dim Tmp1 As Integer
        Dim Tmp2 As Integer

        ' Tag indexes into PartMetDatabase.
        Item1 = x.Tag
        Item2 = y.Tag

        Select Case SortIndex
            Case 0
                TempInt = CompareString(x.Text, y.Text, LvDownSortOrder)
            Case 1
                TempInt = CompareInt(PartMetDatabase(Item1).FileSize, PartMetDatabase(Item2).FileSize)
            Case 2 'Transferred
                TempInt = CompareInt(PartMetDatabase(Item1).Transferred, PartMetDatabase(Item2).Transferred)
            Case 3
                TempInt = CompareInt(PartMetDatabase(Item1).statTransferredReal, PartMetDatabase(Item2).statTransferredReal)
            Case 4
                TempInt = CompareInt(PartMetDatabase(Item1).statProgress, PartMetDatabase(Item2).statProgress)
            Case 5
                TempInt = CompareInt(PartMetDatabase(Item1).statCompression, PartMetDatabase(Item2).statCompression)
            ' Remaps DLPriority to a rank before comparing, so stored value 4 ranks lowest (0) and
            ' 0 to 3 follow it as 1 to 4. For example, priority 4 against priority 0 compares 0
            ' with 1 and gives -1, so 4 comes first in ascending order.
            Case 6
                Select Case PartMetDatabase(Item1).DLPriority
                    Case 4
                        Tmp1 = 0
                    Case 0
                        Tmp1 = 1
                    Case 1
                        Tmp1 = 2
                    Case 2
                        Tmp1 = 3
                    Case 3
                        Tmp1 = 4
                    Case 5
                        Tmp1 = 5
                End Select
                Select Case PartMetDatabase(Item2).DLPriority
                    Case 4
                        Tmp2 = 0
                    Case 0
                        Tmp2 = 1
                    Case 1
                        Tmp2 = 2
                    Case 2
                        Tmp2 = 3
                    Case 3
                        Tmp2 = 4
                    Case 5
                        Tmp2 = 5
                End Select
                TempInt = CompareInt(Tmp1, Tmp2)
            Case 7
                TempInt = CompareInt(PartMetDatabase(Item1).Status, PartMetDatabase(Item2).Status)
            ' Tries to compare the number before the first dot of each part file name, so "2.part"
            ' comes before "10.part" (2 against 10), where a string compare would put "10.part"
            ' first.
            Case 8
                Try
                    ' With no dot, IndexOf returns -1 and Substring(0, -1) throws. A non-numeric
                    ' prefix makes CInt throw. Both cases fall into the Catch.
                    Tmp1 = PartMetDatabase(Item1).PartFileName.IndexOf(".")
                    Tmp1 = CInt(PartMetDatabase(Item1).PartFileName.Substring(0, Tmp1))
                    Tmp2 = PartMetDatabase(Item2).PartFileName.IndexOf(".")
                    Tmp2 = CInt(PartMetDatabase(Item2).PartFileName.Substring(0, Tmp2))
                    TempInt = CompareInt(Tmp1, Tmp2)
                Catch
                    ' Fallback when either name has no numeric prefix: an ordinary string compare
                    ' of the whole file names.
                    TempInt = String.Compare(PartMetDatabase(Item1).PartFileName, PartMetDatabase(Item2).PartFileName)
                End Try
            Case 9 'Id
                TempInt = Item1 - Item2
            Case Else
                TempInt = CompareString(x.SubItems(SortIndex).Text, y.SubItems(SortIndex).Text, LvDownSortOrder)
        End Select

        Select Case LvDownSortOrder
            Case SortOrder.Ascending
                Return TempInt
            Case SortOrder.Descending
                Return (TempInt * -1)
            Case SortOrder.None
                Return 0
        End Select
    End Function

    Private Function CompServer(ByVal x As ListViewItem, ByVal y As ListViewItem) As Integer
        Dim TempInt As Integer
        Dim Item1 As Integer
        Dim Item2 As Integer

        ' Tag indexes into ServerBase.
        Item1 = x.Tag
        Item2 = y.Tag

        Select Case SortIndex
            Case 0 'Ip
                ' Compares addresses by value through CompareIP instead of by the text shown in
                ' the column.
                TempInt = CompareIP(ServerBase(Item1).IP, ServerBase(Item2).IP)
            Case 3 'Users
                TempInt = CompareInt(ServerBase(Item1).Users, ServerBase(Item2).Users)
            Case 4 'MaxUsers
                TempInt = CompareInt(ServerBase(Item1).MaxUsers, ServerBase(Item2).MaxUsers)
            Case 5 'Files
                TempInt = CompareInt(ServerBase(Item1).Files, ServerBase(Item2).Files)
            Case 6 'SoftFiles
                TempInt = CompareInt(ServerBase(Item1).FileLimitSoft, ServerBase(Item2).FileLimitSoft)
            Case 7 'HardFiles
                TempInt = CompareInt(ServerBase(Item1).FileLimitHard, ServerBase(Item2).FileLimitHard)
            Case 8 'FilesPerUser
                ' Tests for zero users before dividing. A server with no users sorts first
                ' ascending, and if both have none they compare as equal. Otherwise the ratio is
                ' compared, e.g. 5000 files / 100 users = 50.
                If ServerBase(Item1).Users = 0 Then
                    ' When the first server has no users, comparing 0 with the second server's
                    ' user count gives 0 if it also has none and -1 if it has users.
                    TempInt = CompareInt(0, ServerBase(Item2).Users)
                ElseIf ServerBase(Item2).Users = 0 Then
                    ' First server has users and the second has none, so the first sorts after it.
                    TempInt = 1
                Else
                    ' Both user counts are above zero here, so the division is safe. Both sides
                    ' are Doubles, so the Double overload of CompareInt is chosen.
                    TempInt = CompareInt(CDbl(ServerBase(Item1).Files) / CDbl(ServerBase(Item1).Users), CDbl(ServerBase(Item2).Files) / CDbl(ServerBase(Item2).Users))
                End If
            Case 9 'Ping
                TempInt = CompareInt(ServerBase(Item1).Ping, ServerBase(Item2).Ping)
            Case 10 'LastPing
                ' When both LastPing values are 0 the result is 0. Otherwise the NewLastPing
                ' fields decide the order, even if only one LastPing is 0.
                If ServerBase(Item1).LastPing = 0 And ServerBase(Item2).LastPing = 0 Then
                    TempInt = CompareInt(ServerBase(Item1).LastPing, ServerBase(Item2).LastPing)
                Else
                    TempInt = CompareInt(ServerBase(Item1).NewLastPing, ServerBase(Item2).NewLastPing)
                End If
            Case 11 'Failed
                TempInt = CompareInt(ServerBase(Item1).Failed, ServerBase(Item2).Failed)
            Case 12 'Position
                ' Sorts by position in ServerBase.
                TempInt = Item1 - Item2
            Case Else
                TempInt = CompareString(x.SubItems(SortIndex).Text, y.SubItems(SortIndex).Text, LvServerSortOrder)
        End Select

        Select Case LvServerSortOrder
            Case SortOrder.Ascending
                Return TempInt
            Case SortOrder.Descending
                Return (TempInt * -1)
            Case SortOrder.None
                Return 0
        End Select
    End Function

    Private Function CompFriend(ByVal x As ListViewItem, ByVal y As ListViewItem) As Integer
        Dim TempInt As Integer
        Dim Item1 As Integer
        Dim Item2 As Integer

        ' Tag indexes into FriendList.
        Item1 = x.Tag
        Item2 = y.Tag

        Select Case SortIndex
            Case 0 'Name
                TempInt = CompareString(x.Text, y.Text, LvFriendSortOrder)
            Case 2 'Ip
                TempInt = CompareIP(FriendList(Item1).LastIp, FriendList(Item2).LastIp)
            Case 3 'Port
                ' LastPort is converted with CInt so the Integer overload compares the ports as
                ' numbers.
                TempInt = CompareInt(CInt(FriendList(Item1).LastPort), CInt(FriendList(Item2).LastPort))
            Case 4 'LastSeen
                TempInt = CompareInt(FriendList(Item1).LastSeen, FriendList(Item2).LastSeen)
            Case 5 'ChatDate
                TempInt = CompareInt(FriendList(Item1).LastChatted, FriendList(Item2).LastChatted)
            Case 6 'Position
                ' Sorts by position in FriendList.
                TempInt = Item1 - Item2
            Case Else
                TempInt = CompareString(x.SubItems(SortIndex).Text, y.SubItems(SortIndex).Text, LvFriendSortOrder)
        End Select

        Select Case LvFriendSortOrder
            Case SortOrder.Ascending
                Return TempInt
            Case SortOrder.Descending
                Return (TempInt * -1)
            Case SortOrder.None
                Return 0
        End Select
    End Function

    Private Function CompIpFilter(ByVal x As ListViewItem, ByVal y As ListViewItem) As Integer
        Dim TempInt As Integer
        Dim Item1 As Integer
        Dim Item2 As Integer

        ' Tag indexes into IpFilterDataBase.
        Item1 = x.Tag
        Item2 = y.Tag

        Select Case SortIndex
            Case 0 'Ipstart
                ' Start and end addresses are compared through CompareIP, so ranges sort by
                ' address value rather than by text.
                TempInt = CompareIP(IpFilterDataBase(Item1).IpStart, IpFilterDataBase(Item2).IpStart)
            Case 1
                TempInt = CompareIP(IpFilterDataBase(Item1).IpEnd, IpFilterDataBase(Item2).IpEnd)
            Case 2
                ' CInt turns Block into an Integer, and the Integer overload of CompareInt then
                ' compares the two values.
                TempInt = CompareInt(CInt(IpFilterDataBase(Item1).Block), CInt(IpFilterDataBase(Item2).Block))
            Case Else
                TempInt = CompareString(x.SubItems(SortIndex).Text, y.SubItems(SortIndex).Text, LvIpFilterSortOrder)
        End Select

        Select Case LvIpFilterSortOrder
            Case SortOrder.Ascending
                Return TempInt
            Case SortOrder.Descending
                Return (TempInt * -1)
            Case SortOrder.None
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' The text columns here pass LvKmmLeft to CompareString, and the final direction also comes
    ''' from LvKmmLeft.
    ''' </summary>
    Private Function CompKmmLeft(ByVal x As ListViewItem, ByVal y As ListViewItem) As Integer
        Dim TempInt As Integer
        Dim Item1 As Integer
        Dim Item2 As Integer
        Dim Rec1 As clsKnownMetRecord
        Dim Rec2 As clsKnownMetRecord

        Item1 = x.Tag
        Item2 = y.Tag

        ' Same layout as CompKnown but reads from KmetBaseLeft with its own column numbering: time
        ' is column 4 and the statistics are columns 5 to 7.
        Rec1 = KmetBaseLeft(Item1)
        Rec2 = KmetBaseLeft(Item2)

        Select Case SortIndex
            Case 0
                TempInt = CompareString(x.Text, y.Text, LvKmmLeft)
            Case 2
                TempInt = CompareInt(Rec1.FileSize, Rec2.FileSize)
            Case 4
                TempInt = CompareInt(Rec1.time, Rec2.time)
            Case 5
                TempInt = CompareInt(Rec1.statTransferred, Rec2.statTransferred)
            Case 6
                TempInt = CompareInt(Rec1.statRequested, Rec2.statRequested)
            Case 7
                TempInt = CompareInt(Rec1.statAccepted, Rec2.statAccepted)
            Case 8
                ' Sorts by position in KmetBaseLeft.
                TempInt = Item1 - Item2
            Case Else
                TempInt = CompareString(x.SubItems(SortIndex).Text, y.SubItems(SortIndex).Text, LvKmmLeft)
        End Select

        Select Case LvKmmLeft
            Case SortOrder.Ascending
                Return TempInt
            Case SortOrder.Descending
                Return (TempInt * -1)
            Case SortOrder.None
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Mirror of CompKmmLeft for the right-hand list. Records come from KmetBaseRight, and
    ''' LvKmmRight supplies both the empty-text handling and the final direction.
    ''' </summary>
    Private Function CompKmmRight(ByVal x As ListViewItem, ByVal y As ListViewItem) As Integer
        Dim TempInt As Integer
        Dim Item1 As Integer
        Dim Item2 As Integer
        Dim Rec1 As clsKnownMetRecord
        Dim Rec2 As clsKnownMetRecord

        Item1 = x.Tag
        Item2 = y.Tag

        Rec1 = KmetBaseRight(Item1)
        Rec2 = KmetBaseRight(Item2)

        Select Case SortIndex
            Case 0
                TempInt = CompareString(x.Text, y.Text, LvKmmRight)
            Case 2
                TempInt = CompareInt(Rec1.FileSize, Rec2.FileSize)
            Case 4
                TempInt = CompareInt(Rec1.time, Rec2.time)
            Case 5
                TempInt = CompareInt(Rec1.statTransferred, Rec2.statTransferred)
            Case 6
                TempInt = CompareInt(Rec1.statRequested, Rec2.statRequested)
            Case 7
                TempInt = CompareInt(Rec1.statAccepted, Rec2.statAccepted)
            Case 8
                ' Sorts by position in KmetBaseRight.
                TempInt = Item1 - Item2
            Case Else
                TempInt = CompareString(x.SubItems(SortIndex).Text, y.SubItems(SortIndex).Text, LvKmmRight)
        End Select

        Select Case LvKmmRight
            Case SortOrder.Ascending
                Return TempInt
            Case SortOrder.Descending
                Return (TempInt * -1)
            Case SortOrder.None
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Reverses the byte order of each address through Union32andBytes before comparing, so the
    ''' byte held in Byte4 becomes the most significant one in the value that is compared.
    ''' </summary>
    Function CompareIP(ByVal IP1 As Integer, ByVal IP2 As Integer) As Integer
        Dim NewIp1 As Int64
        Dim NewIp2 As Int64
        Dim IpSwapped As Union32andBytes
        Dim IpSubstract As Union32andBytes

        ' The same two union variables are reused for the second address, so each Int32 must be
        ' read into NewIp1 before IP2 overwrites them.
        IpSubstract.Int32 = IP1
        IpSwapped.Byte1 = IpSubstract.Byte4
        IpSwapped.Byte2 = IpSubstract.Byte3
        IpSwapped.Byte3 = IpSubstract.Byte2
        IpSwapped.Byte4 = IpSubstract.Byte1
        ' CIntLng widens the swapped value to the Int64 used in the comparison below.
        NewIp1 = CIntLng(IpSwapped.Int32)

        IpSubstract.Int32 = IP2
        IpSwapped.Byte1 = IpSubstract.Byte4
        IpSwapped.Byte2 = IpSubstract.Byte3
        IpSwapped.Byte3 = IpSubstract.Byte2
        IpSwapped.Byte4 = IpSubstract.Byte1
        NewIp2 = CIntLng(IpSwapped.Int32)

        ' Compares the widened values and returns -1, 1 or 0 instead of a difference, so no
        ' subtraction can overflow.
        If NewIp1 < NewIp2 Then Return -1
        If NewIp1 > NewIp2 Then Return 1

        Return 0
    End Function

    ''' <summary>
    ''' Overload for addresses already held as Int64. It orders them by plain numeric value.
    ''' </summary>
    Function CompareIP(ByVal Ip1 As Int64, ByVal Ip2 As Int64) As Integer
        If Ip1 < Ip2 Then Return -1
        If Ip1 > Ip2 Then Return 1
        Return 0
    End Function

    ''' <summary>
    ''' Returns exactly -1, 0 or 1. The Long, Single and Double overloads below follow the same
    ''' pattern, and VB chooses among them by the argument types.
    ''' </summary>
    Function CompareInt(ByVal Int1 As Integer, ByVal Int2 As Integer) As Integer
        If Int1 < Int2 Then Return -1
        If Int1 = Int2 Then Return 0
        Return 1
    End Function

    Function CompareInt(ByVal Int1 As Long, ByVal Int2 As Long) As Integer
        If Int1 < Int2 Then Return -1
        If Int1 = Int2 Then Return 0
        Return 1
    End Function

    Function CompareInt(ByVal Int1 As Single, ByVal Int2 As Single) As Integer
        If Int1 < Int2 Then Return -1
        If Int1 = Int2 Then Return 0
        Return 1
    End Function

    Function CompareInt(ByVal Int1 As Double, ByVal Int2 As Double) As Integer
        If Int1 < Int2 Then Return -1
        If Int1 = Int2 Then Return 0
        Return 1
    End Function

    ''' <summary>
    ''' Parses both strings with CDbl before comparing. Text that is not numeric makes CDbl throw an
    ''' InvalidCastException, so only numeric strings should reach this overload.
    ''' </summary>
    Function CompareInt(ByVal Int1 As String, ByVal Int2 As String) As Integer
        Dim TempInt As Double
        Dim TempInt2 As Double

        TempInt = CDbl(Int1)
        TempInt2 = CDbl(Int2)
        If TempInt < TempInt2 Then Return -1
        If TempInt = TempInt2 Then Return 0
        Return 1
    End Function

    ''' <summary>
    ''' Empty strings end up after non-empty ones in both directions. Ascending forces the result to
    ''' 1 or -1, and Descending keeps String.Compare's result, which the caller then negates, e.g.
    ''' Compare("", "a") &lt; 0 becomes &gt; 0. If both strings are empty, the result is 0.
    ''' </summary>
    Function CompareString(ByVal St1 As String, ByVal St2 As String, Optional ByVal SrtOrder As SortOrder = SortOrder.None) As Integer
        Dim TempInt As Integer
        ' String.Compare gives the base result. Only Ascending changes it for empty strings, and
        ' the result is returned unsigned for the caller to negate if needed.
        TempInt = System.String.Compare(St1, St2)

        If SrtOrder = SortOrder.Ascending Then
            ' The checks run in order, so the last one decides when both strings are empty and the
            ' result becomes 0.
            If St1.Length = 0 Then TempInt = 1
            If St2.Length = 0 Then TempInt = -1
            If St1.Length = 0 And St2.Length = 0 Then TempInt = 0
        End If
        Return TempInt
    End Function

End Class
