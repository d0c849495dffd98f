' Keeps an in-memory list of IP address ranges, each with a block level and a description, and
' merges each new range against the list so that overlapping entries are resized, split or joined
' instead of stored twice. Text lines in the "start - end , block , description" form or the
' "description:start-end" form become records through the record's Line and LinePeerGuardian
' setters, which log and rethrow on bad input; the ClsIpFilter wrappers catch that and drop the
' line. ClsIpFilter.AddItem compares a new record with existing entries, edits matching entries in
' place, flags them with HasChanged, and calls itself again to place trimmed pieces. List
' positions act as database ids: GetListViewItem stores them in each row's Tag, and Remove shifts
' later ones down. Lower block values count as more severe, and entries below the preference
' threshold are the ones shown in red and written out in the second form.
Imports System.Drawing

Public Class ClsIpFilter
    'Handles duplicate ranges? (Off, will merge)
    Dim HandleDupes As Boolean
    ''' <summary>
    ''' Holds clsIpFilterRecord objects, and an entry's index is its database id.
    ''' </summary>
    Public IpFilterList As New ArrayList

    ''' <summary>
    ''' The default property lets callers index the filter directly, as Filter(3). An index below 0
    ''' or past the last entry (ListCount is the last index) gets Nothing, and the setter silently
    ''' ignores such an index.
    ''' </summary>
    Default Public Property Item(ByVal Number As Integer) As clsIpFilterRecord
        Get
            If Number < 0 Or Number > ListCount Then Return Nothing
            Return IpFilterList.Item(Number)

        End Get
        Set(ByVal value As clsIpFilterRecord)
            If Number < 0 Or Number > ListCount Then Exit Property
            IpFilterList.Item(Number) = value
        End Set
    End Property

    ''' <summary>
    ''' Merges one record into the list when Prefs.IpFilterMergeDupes is on, and otherwise appends
    ''' it. The scan stops at the first existing entry that fits one of the cases below, so each
    ''' call settles the new range against one entry. Leftover pieces go back through AddItem
    ''' recursively, which checks them against the whole list again.
    ''' </summary>
    Public Sub AddItem(ByVal IpFilterToAdd As clsIpFilterRecord)
        Dim IpStartNew As Long = 0, IpEndNew As Long = 0, BlockNew As Byte = 0
        Dim IpStartOld As Long = 0, IpEndOld As Long = 0, BlockOld As Byte = 0
        Dim NewRecord As New clsIpFilterRecord, OldRecord As New clsIpFilterRecord
        Dim WasAdded As Boolean = False
        Dim ChangesMade As Boolean = False
        WasAdded = False
        Dim J As Integer = 0

        If Prefs.IpFilterMergeDupes = True Then

            ' On an empty list ListCount is -1, so the loop body never runs and the record is
            ' appended at the end.
            For J = 0 To ListCount

                IpStartNew = IpFilterToAdd.IpStart
                IpEndNew = IpFilterToAdd.IpEnd
                BlockNew = IpFilterToAdd.Block
                ' NewRecord and OldRecord both refer to the stored entry itself, because records
                ' are class instances, so each change to OldRecord below edits the list at once,
                ' before the write-back after the cases.
                NewRecord = CType(IpFilterList.Item(J), clsIpFilterRecord)
                IpStartOld = NewRecord.IpStart
                IpEndOld = NewRecord.IpEnd
                BlockOld = NewRecord.Block
                OldRecord = CType(IpFilterList.Item(J), clsIpFilterRecord)
                ChangesMade = False

                'In these cases we are comparing a range to be added
                'to a range that is already in the database.
                'For example, the first condition is used if an IP Filter range is exactly the same as the one being compared to
                If IpStartNew = IpStartOld And IpEndNew = IpEndOld Then
                    'Always record the most severe block.
                    If BlockNew < BlockOld Then
                        OldRecord.Block = BlockNew
                        OldRecord.HasChanged = True
                        ChangesMade = True
                        If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add: .|------|. -> .|======|. = .|------|. 1 entry modified." & vbNewLine _
                                                    & "Database entry's block value changed." & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                    ElseIf BlockNew >= BlockOld Then
                    End If
                    ' An identical range never adds an entry, and an equal or less severe block
                    ' leaves the stored record as it was.
                    WasAdded = True
                    'Add range : ...........|xxxxxxxxxxxxxxxxxxxx|.........| = IP range already exists in database
                ElseIf IpStartNew > IpStartOld And IpStartNew < IpEndOld And IpEndNew > IpStartOld And IpEndNew < IpEndOld Then
                    ' Example: old 100-200 block 100 and new 150-160 block 50 make old 100-149.
                    ' The recursive call adds 150-160, and a third entry 161-200 with block 100
                    ' keeps the rest of the old range.
                    If BlockNew < BlockOld Then
                        OldRecord.IpEnd = IpStartNew - 1
                        OldRecord.HasChanged = True
                        ChangesMade = True
                        ' The old entry now ends before the new start, so the recursive call no
                        ' longer finds it overlapping and places the new range against other
                        ' entries or appends it.
                        Call AddItem(IpFilterToAdd)
                        NewRecord = New clsIpFilterRecord
                        NewRecord.IpStart = IpEndNew + 1
                        NewRecord.IpEnd = IpEndOld
                        NewRecord.Block = BlockOld
                        NewRecord.Description = OldRecord.Description
                        Call AddItem(NewRecord)
                        If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add: ...|-|.... -> .|======|. = .|=|-|==|. 1 entry modified, 2 added." & vbNewLine _
                                                     & "Database entry split and range inserted." & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                    Else
                        ' With an equal or less severe block the new range already lies inside the
                        ' old one, so only the description grows, e.g. "A" becomes "A, B", unless
                        ' that text is already present.
                        If OldRecord.Description.IndexOf(IpFilterToAdd.Description) = -1 Then
                            OldRecord.Description &= ", " & IpFilterToAdd.Description
                            ChangesMade = True
                        End If
                        If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add: ...|-|.... -> .|======|. = .|======|. 0 entries modified. Not neccesary." & vbNewLine _
                                                    & "Range already exists" & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                    End If
                    WasAdded = True
                    'Add Range:  |----|............|xxxxxxxxxxxxxxxxxxxx|...... = IP Range is being overwritten by a another entry that has more severe values for 'block'
                ElseIf IpStartNew < IpStartOld And IpEndNew >= IpStartOld And IpEndNew <= IpEndOld Then
                    ' This case covers a new range that starts before the old one and ends inside
                    ' it, e.g. new 50-150 against old 100-200. A less severe new range is cut to
                    ' 50-99 and re-added, and the old entry is untouched.
                    If BlockNew > BlockOld Then
                        ' This trims the caller's own record object before it goes back through
                        ' AddItem.
                        NewRecord = IpFilterToAdd
                        NewRecord.IpEnd = IpStartOld - 1
                        Call AddItem(NewRecord)
                        If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add: |---|..... -> ...|=====| = |--|=====| 1 entry modified, 1 added." & vbNewLine & _
                                                    "Range added was resized to make way for existing range." & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                    ElseIf BlockNew < BlockOld Then
                        ' A more severe new range wins the overlap: old becomes 151-200 and 50-150
                        ' is added whole.
                        OldRecord.IpStart = IpEndNew + 1
                        OldRecord.HasChanged = True
                        ChangesMade = True
                        Call AddItem(IpFilterToAdd)
                        If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add: |---|..... -> ...|=====| = |---|====| 1 entry modified, 1 added." & vbNewLine & _
                                                    "Database item resized to make way for range to be added" & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                    Else
                        ' With equal blocks the old entry grows to 50-200 and the new record is
                        ' not stored separately.
                        OldRecord.IpStart = IpStartNew
                        If OldRecord.Description.IndexOf(IpFilterToAdd.Description) = -1 Then OldRecord.Description &= ", " & IpFilterToAdd.Description
                        OldRecord.HasChanged = True
                        ChangesMade = True
                        If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add: |---|..... -> ...|=====| = |========| 1 entry modified." & vbNewLine & _
                                                    "Ranges Merged" & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                    End If
                    WasAdded = True
                    'Add Range: ............|xxxxxxxxxxxxxxxxxxxx|--------| = IP range overlaps the end of a range in the database
                ElseIf IpStartNew >= IpStartOld And IpStartNew <= IpEndOld And IpEndNew > IpEndOld Then
                    ' This mirrors the case above at the other end, e.g. new 150-250 against old
                    ' 100-200. A less severe new range is cut to 201-250 and re-added.
                    If BlockNew > BlockOld Then
                        NewRecord = IpFilterToAdd
                        NewRecord.IpStart = IpEndOld + 1
                        Call AddItem(NewRecord)
                        If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add: .....|---| -> .|=====|.. = .|=====|-| 1 added." & vbNewLine & _
                                                    "Range to be added was resized to make way for existing range." & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                    ElseIf BlockNew < BlockOld Then
                        ' A more severe new range cuts old to 100-149, and 150-250 is added whole.
                        OldRecord.IpEnd = IpStartNew - 1
                        OldRecord.HasChanged = True
                        ChangesMade = True
                        Call AddItem(IpFilterToAdd)
                        If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add: .....|---| -> .|=====|.. = .|===|---| 1 modified, 1 added." & vbNewLine & _
                                                    "Database range resized to make way for addition." & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                    Else
                        ' With equal blocks the old entry stretches to 100-250.
                        OldRecord.IpEnd = IpEndNew
                        If OldRecord.Description.IndexOf(IpFilterToAdd.Description) = -1 Then OldRecord.Description &= ", " & IpFilterToAdd.Description
                        OldRecord.HasChanged = True
                        ChangesMade = True
                        If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add: .....|---| -> .|=====|.. = .|=======| 1 entry modified." & vbNewLine & _
                                                    "Ranges Merged." & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                    End If
                    WasAdded = True
                    'Add Range: ...........|---------------|xxxxxxxxxxxxxxx| = The range being added is greater than the database, Split it and shift around the new half
                ElseIf IpStartNew < IpStartOld And IpEndNew > IpEndOld Then
                    ' The new range covers the old one on both sides, e.g. new 50-250 against old
                    ' 100-200. A less severe new range is added as 50-99 and 201-250 around the
                    ' untouched old entry.
                    If BlockNew > BlockOld Then
                        ' NewRecord now points at the incoming record, so the second piece is
                        ' built as a fresh object from the saved IpEndNew and the incoming
                        ' description.
                        NewRecord = IpFilterToAdd
                        NewRecord.IpEnd = IpStartOld - 1
                        Call AddItem(NewRecord)
                        NewRecord = New clsIpFilterRecord
                        NewRecord.IpStart = IpEndOld + 1
                        NewRecord.IpEnd = IpEndNew
                        NewRecord.Block = BlockNew
                        NewRecord.Description = IpFilterToAdd.Description
                        Call AddItem(NewRecord)
                        If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add: |--------| -> ..|====|.. = |-|====|-| 1 modified, 2 added." & vbNewLine & _
                                                    "Range to be added was split, and two halves added around database range." & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                    Else
                        ' A more severe new range replaces the old one outright: old becomes
                        ' 50-250 with the new block.
                        If BlockNew < BlockOld Then
                            OldRecord.IpStart = IpStartNew
                            OldRecord.IpEnd = IpEndNew
                            OldRecord.Block = BlockNew
                            If OldRecord.Description.IndexOf(IpFilterToAdd.Description) = -1 Then OldRecord.Description &= ", " & IpFilterToAdd.Description
                            OldRecord.HasChanged = True
                            ChangesMade = True
                            If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add: |--------| -> ..|====|.. = |--------| 1 modified." & vbNewLine & _
                                                        "Database range overwritten with addition" & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                        Else
                            ' With equal blocks the old entry simply takes the wider bounds,
                            ' 50-250.
                            OldRecord.IpStart = IpStartNew
                            OldRecord.IpEnd = IpEndNew
                            If OldRecord.Description.IndexOf(IpFilterToAdd.Description) = -1 Then OldRecord.Description &= ", " & IpFilterToAdd.Description
                            OldRecord.HasChanged = True
                            ChangesMade = True
                            If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add: |--------| -> ..|====|.. = |========| 1 modified." & vbNewLine & _
                                                        "Database range resized to the added range" & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                        End If
                    End If
                    WasAdded = True

                ElseIf IpStartNew = IpStartOld And IpEndNew = IpEndOld And BlockNew = BlockOld Then
                    WasAdded = True
                    If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add: |========| -> |========| = |========| Exactly the same. " & vbNewLine & _
                                                "No change neccesary" & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                    'Ranges starting at the same address
                ElseIf IpStartNew = IpStartOld Then
                    If BlockNew < BlockOld Then
                        OldRecord.IpStart = IpEndNew + 1
                        OldRecord.HasChanged = True
                        ChangesMade = True
                        Call AddItem(IpFilterToAdd)
                        If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add:  .|---|.... -> .|=====|.. = .|---|=|.. 1 entry modified, 1 added" & vbNewLine & _
                                                    "Database Range Changed." & vbNewLine & "Database range resized to the added range" & vbNewLine & "Item Adding: " & _
                                                    IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                    ElseIf IniVerbose Then
                        Form1.DefInstance.LogEntry("IpFilter Class.Add:  ...|---|.. -> .|=====|.. = .|=====|.. No change." & vbNewLine & "No Change." _
                                                   & vbNewLine & "Database range resized to the added range" & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                    End If
                    WasAdded = True
                    'Ranges ending at the same address
                ElseIf IpEndNew = IpEndOld Then
                    If BlockNew < BlockOld Then
                        ' Example: old 100-200 and a more severe new 150-200 make old 100-149, and
                        ' the new range is added separately.
                        OldRecord.IpEnd = IpStartNew - 1
                        OldRecord.HasChanged = True
                        ChangesMade = True
                        Call AddItem(IpFilterToAdd)
                        If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add:  ...|---|.. -> .|=====|.. = .|=|---|.. 1 entry modified, 1 added" & vbNewLine & _
                                                    "Database Range Changed." & vbNewLine & "Database range resized to the added range" & vbNewLine & "Item Adding: " & _
                                                    IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                    ElseIf IniVerbose Then
                        Form1.DefInstance.LogEntry("IpFilter Class.Add:  ...|---|.. -> .|=====|.. = .|=====|.. No change." & vbNewLine & "No Change." _
                                   & vbNewLine & "Database range resized to the added range" & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                    End If
                    WasAdded = True
                    'In this case the IP Filters are adjacent, for example .|----|xxxxxxxx|=====| this will not result in additions
                ElseIf (IpEndNew = IpStartOld - 1 Or IpEndNew = IpStartOld) And BlockNew = BlockOld And Prefs.IpFilterMergeNeighboringDupes Then 'Adjacent addition condition.
                    'Special condiction, when the blocks are equal these ranges can be joined and there is no addition
                    OldRecord.IpStart = IpStartNew
                    If OldRecord.Description.IndexOf(IpFilterToAdd.Description) = -1 Then OldRecord.Description &= ", " & IpFilterToAdd.Description
                    OldRecord.HasChanged = True
                    ChangesMade = True
                    WasAdded = True
                    If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add: |---|..... -> ....|===|. = |=======|. 1 modified." & vbNewLine & _
                                                "Ranges joined" & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")

                ElseIf (IpStartNew = IpEndOld + 1 Or IpStartNew = IpEndOld) And BlockNew = BlockOld And Prefs.IpFilterMergeNeighboringDupes Then
                    OldRecord.IpEnd = IpEndNew
                    If OldRecord.Description.IndexOf(IpFilterToAdd.Description) = -1 Then OldRecord.Description &= ", " & IpFilterToAdd.Description
                    OldRecord.HasChanged = True
                    ChangesMade = True
                    WasAdded = True
                    If IniVerbose Then Form1.DefInstance.LogEntry("IpFilter Class.Add: .....|---| -> .|===|.... = .|=======| 1 modified." & vbNewLine & _
                                                "Ranges joined" & vbNewLine & "Item Adding: " & IpFilterToAdd.Line & vbNewLine & "Database Item: " & IpFilterList.Item(J).line, True, False, "Alert..")
                End If

                'Don't change count if it was a modify

                If ChangesMade Then
                    ' This writes the edited entry back at the same index after any recursive
                    ' calls. Appends made by those calls land at the end, so index J still names
                    ' this entry.
                    IpFilterList.Item(J) = OldRecord
                End If

                If WasAdded = True Then Exit For
            Next
        End If
        ' Reached when merging is off, the list is empty, or no existing entry overlaps or borders
        ' the new range.
        If Not WasAdded Then IpFilterList.Add(IpFilterToAdd)
    End Sub

    ''' <summary>
    ''' The record's Line setter logs and rethrows on a malformed line, so the line is logged a
    ''' second time here and dropped without reaching the list.
    ''' </summary>
    Public Sub AddItem(ByVal Line As String)
        Dim NewRecord As New clsIpFilterRecord
        Try
            NewRecord.Line = Line
            Call AddItem(NewRecord)
        Catch
            Form1.DefInstance.LogEntry("clsIpFilter.AddItem: Bad Line.. Not adding it. " & Line, True, False, "Alert..")
        End Try
    End Sub

    ''' <summary>
    ''' This follows the same path as AddItem(String), but parses the "description:start-end" form,
    ''' and each imported range gets block 0.
    ''' </summary>
    Public Sub AddPeerGuardianItem(ByVal Line As String)
        Dim NewRecord As New clsIpFilterRecord
        Try
            NewRecord.LinePeerGuardian = Line
            Call AddItem(NewRecord)
        Catch
            Form1.DefInstance.LogEntry("clsIpFilter.AddPeerGuardianItem: Bad Line.. Not adding it. " & Line, True, False, "Alert..")
        End Try
    End Sub

    ''' <summary>
    ''' RemoveAt shifts every later entry down by one, so ids stored earlier in list view Tags name
    ''' the next entry for items after the removed one.
    ''' </summary>
    Public Sub Remove(ByVal DatabaseId As Integer)
        IpFilterList.RemoveAt(DatabaseId)

    End Sub

    Public Sub Clear()
        ' This replaces the list rather than emptying it. Capacity reserved with IncreaseSize is
        ' lost, and anyone still holding the old IpFilterList reference keeps the old entries.
        IpFilterList = New ArrayList
    End Sub

    Public Sub IncreaseSize(ByVal Number As Integer)
        ' This reserves room before many lines are loaded, so the ArrayList need not regrow
        ' repeatedly. Number is added to the current capacity, not to the count.
        IpFilterList.Capacity += Number
    End Sub
    Public ReadOnly Property ListCount() As Integer
        Get
            ' This is the last valid index, -1 when the list is empty, and the loops and bounds
            ' checks above use it as an inclusive upper bound.
            Return IpFilterList.Count - 1
        End Get

    End Property

    Public ReadOnly Property RealCount() As Integer
        Get
            ' This is the number of entries, one more than ListCount.
            Return IpFilterList.Count
        End Get

    End Property

    ''' <summary>
    ''' This builds one list view row with four columns: start address, end address, block and
    ''' description.
    ''' </summary>
    Public Function GetListViewItem(ByVal DatabaseId As Integer) As ListViewItem
        'Create a new ListViewItem and fill it in
        'with the information of the database entry.

        Dim TempListViewItem As New ListViewItem
        If DatabaseId < 0 Or DatabaseId > IpFilterList.Count Then Return TempListViewItem

        Dim CurrentRecord As clsIpFilterRecord = CType(IpFilterList.Item(DatabaseId), clsIpFilterRecord)

        ' The text and sub items are the display strings
        ' for each column title.
        TempListViewItem.Text = SwitchIp64(CurrentRecord.IpStart)
        TempListViewItem.SubItems.Add(SwitchIp64(CurrentRecord.IpEnd))
        ' The block is zero-padded to three digits, e.g. 5 shows as "005", so the column sorts as
        ' text in numeric order.
        TempListViewItem.SubItems.Add(CurrentRecord.Block.ToString.PadLeft(3, CChar("0")))
        TempListViewItem.SubItems.Add(CurrentRecord.Description)

        ' So We can reference it later... And search intelligently.
        TempListViewItem.Tag = DatabaseId

        ' Lets set the color.
        If CurrentRecord.IsComment Then
            ' The first matching rule picks the colour: comments are gray, then merged or edited
            ' entries dark blue, then entries below the block threshold dark red, and all others
            ' dark green.
            TempListViewItem.ForeColor = Color.Gray
        ElseIf CurrentRecord.HasChanged Then
            TempListViewItem.ForeColor = Color.DarkBlue
        ElseIf CurrentRecord.Block < Prefs.IpFilterBlockThreshold Then
            TempListViewItem.ForeColor = Color.DarkRed
        Else
            TempListViewItem.ForeColor = Color.DarkGreen
        End If

        Return TempListViewItem

    End Function

    Public Function IpsBlocked(ByVal DatabaseId As Integer) As Long
        ' This counts addresses inclusively, e.g. 100 to 200 gives 101. A negative id gives 0.
        If DatabaseId < 0 Or DatabaseId > IpFilterList.Count Then Return 0
        Return IpFilterList.Item(DatabaseId).IpEnd - IpFilterList.Item(DatabaseId).IpStart + 1
    End Function
End Class

''' <summary>
''' This class stores one range as two Longs with a Byte block level from 0 to 255, a description, a
''' comment flag, and the HasChanged flag that ClsIpFilter.AddItem sets when a merge edits the
''' record.
''' </summary>
Public Class clsIpFilterRecord
    ' Encapsulating Datastore for our Items.
    ' Private Variables

    Private clsIpStart As Long
    Private clsIpEnd As Long
    Private clsBlock As Byte
    Private clsDescription As String
    Private clsIsComment As Boolean
    Private clsHasChanged As Boolean

    Public Property IpStart() As Long
        Get
            Return clsIpStart
        End Get
        Set(ByVal value As Long)
            clsIpStart = value
        End Set
    End Property
    Public Property IpEnd() As Long
        Get
            Return clsIpEnd
        End Get
        Set(ByVal value As Long)
            clsIpEnd = value
        End Set
    End Property
    Public Property Block() As Byte
        Get
            Return clsBlock
        End Get
        Set(ByVal value As Byte)
            clsBlock = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return clsDescription
        End Get
        Set(ByVal value As String)
            clsDescription = value
        End Set
    End Property
    Public Property IsComment() As Boolean
        Get
            Return clsIsComment
        End Get
        Set(ByVal value As Boolean)
            clsIsComment = value
        End Set
    End Property
    Public Property HasChanged() As Boolean
        Get
            Return clsHasChanged
        End Get
        Set(ByVal value As Boolean)
            clsHasChanged = value
        End Set
    End Property

    Public Property Line() As String
        Get
            Dim ReturnLine As String = SwitchIp64(clsIpStart) & " - " & SwitchIp64(clsIpEnd) & " , " & clsBlock.ToString.PadLeft(3, CChar("0")) & " , " & clsDescription
            ' Comment entries keep their range data and only gain the "# " prefix, so the Line
            ' setter can read them back.
            If clsIsComment Then ReturnLine = "# " & ReturnLine
            Return ReturnLine
        End Get
        Set(ByVal value As String)
            ' This parses "start - end , block , description". Any failure lands in the catch
            ' block, which logs and rethrows, so callers must expect an exception.
            Dim TempLine As String = ""
            Dim Loc1 As Integer = 0
            Dim Loc2 As Integer = 0
            Dim sIpStart As String = ""
            Dim sIpEnd As String = ""
            Dim sBlock As String = ""
            Dim sDescription As String = ""
            Dim ExtraVar1 As String = ""
            Dim ExtraVar2 As Long = 0
            Try
                TempLine = value.Trim
                ' Every leading '#' and the spaces after them are removed, and the rest is still
                ' parsed as a normal range that is flagged as a comment.
                If TempLine.StartsWith("#") Then
                    clsIsComment = True
                    TempLine = TempLine.TrimStart(CChar("#")).TrimStart()
                End If
                'Format: IpStart - IpEnd , Block , Description

                Loc1 = TempLine.IndexOf("-")
                sIpStart = Trim(TempLine.Substring(0, Loc1))
                Loc1 += 1
                Loc2 = TempLine.IndexOf(",", Loc1)
                sIpEnd = Trim(TempLine.Substring(Loc1, Loc2 - Loc1))
                Loc2 += 1
                Loc1 = TempLine.IndexOf(",", Loc2)
                sBlock = Trim(TempLine.Substring(Loc2, Loc1 - Loc2))
                Loc1 += 1
                ' The description is everything after the second comma, so it may contain more
                ' commas.
                sDescription = Trim(TempLine.Substring(Loc1, TempLine.Length - Loc1))

                ' A failed check throws into the catch, so the whole line is rejected.
                If Not CheckIP(sIpStart) Then Throw New Exception
                clsIpStart = SwitchIp64(sIpStart)

                If Not CheckIP(sIpEnd) Then Throw New Exception
                clsIpEnd = SwitchIp64(sIpEnd)
                If clsIpStart > clsIpEnd Then
                    ExtraVar2 = clsIpStart
                    clsIpStart = clsIpEnd
                    clsIpEnd = ExtraVar2
                End If

                ' CheckBlock runs before CByte, so a block text that fails the check is rejected
                ' through the catch.
                If Not CheckBlock(sBlock) Then Throw New Exception
                clsBlock = CByte(sBlock)
                clsDescription = sDescription

            Catch
                ' A line that fails to parse is logged here and handed on, so AddItem leaves it out.
                Form1.DefInstance.LogEntry("clsIpFilterRecord.Line.Set: Bad Line.. Not adding it. " & TempLine, True, False, "Alert..")
                ' The rethrow lets the AddItem(String) wrapper drop the line instead of storing a
                ' half-filled record.
                Throw
            End Try
        End Set
    End Property

    Public Property LinePeerGuardian() As String
        Get
            If clsBlock < Prefs.IpFilterBlockThreshold Then
                Return clsDescription & ":" & SwitchIp64(clsIpStart) & "-" & SwitchIp64(clsIpEnd)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            Dim TempLine As String = ""
            Dim Loc1 As Integer = 0
            Dim Loc2 As Integer = 0
            Dim sIpStart As String = ""
            Dim sIpEnd As String = ""
            Dim sBlock As String = ""
            Dim sDescription As String = ""
            Dim ExtraVar1 As String = ""
            Dim ExtraVar2 As Long = 0
            Try
                TempLine = value
                'Description:iprange
                Loc1 = TempLine.LastIndexOf(":")
                sDescription = TempLine.Substring(0, Loc1)
                Loc1 += 1
                ' The last dash is the range separator, so a dash inside the description does not
                ' move the split.
                Loc2 = TempLine.LastIndexOf("-")
                sIpStart = Trim(TempLine.Substring(Loc1, Loc2 - Loc1))
                Loc2 += 1
                sIpEnd = Trim(TempLine.Substring(Loc2, TempLine.Length - Loc2))

                If Not CheckIP(sIpStart) Then Throw New Exception
                clsIpStart = SwitchIp64(sIpStart)

                If Not CheckIP(sIpEnd) Then Throw New Exception
                clsIpEnd = SwitchIp64(sIpEnd)
                If clsIpStart > clsIpEnd Then
                    ExtraVar2 = clsIpStart
                    clsIpStart = clsIpEnd
                    clsIpEnd = ExtraVar2
                End If

                ' This form carries no block level, so every imported range gets 0, the lowest
                ' byte value and the most severe level in the merge rules.
                clsBlock = 0

                clsDescription = sDescription

            Catch
                Form1.DefInstance.LogEntry("clsIpFilterRecord.LinePeerGuardian.Set: Bad Line.. Not adding it. " & TempLine, True, False, "Alert..")
                ' The rethrow lets AddPeerGuardianItem drop the line after both log entries are
                ' written.
                Throw
            End Try
        End Set

    End Property
End Class
