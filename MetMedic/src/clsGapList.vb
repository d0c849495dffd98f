''' <summary>
''' Keeps clsGap objects in an ArrayList sorted by Start64 in ascending order. Add inserts before
''' the first entry whose Start64 is strictly greater, so a gap with an equal start lands after the
''' existing ones. Remove and the default indexer do nothing for indexes outside 0 to Count-1, and
''' the getter then returns Nothing. The setter can store any object without re-sorting.
''' </summary>
Public Class clsGapList
    Dim clsGapArray As New ArrayList


    Public Sub Add(ByVal NewGap As clsGap)
        Dim I As Int32
        Dim pass As Boolean
        For I = 0 To clsGapArray.Count - 1
            If clsGapArray.Item(I).start64 > NewGap.Start64 Then
                clsGapArray.Insert(I, NewGap)
                pass = True
                Exit For
            End If
        Next I
        If pass = False Then
            clsGapArray.Add(NewGap)
        End If
    End Sub

    Public Sub Remove(ByVal Index As Int32)
        If Index >= 0 And Index < clsGapArray.Count Then
            clsGapArray.RemoveAt(Index)
        End If
    End Sub

    Default Public Property Items(ByVal Index As Integer) As Object
        Get
            If Index >= 0 And Index < clsGapArray.Count Then
                Return clsGapArray.Item(Index)
            End If
        End Get
        Set(ByVal Value As Object)
            If Index >= 0 And Index < clsGapArray.Count Then
                clsGapArray.Item(Index) = Value
            End If
        End Set
    End Property
End Class
