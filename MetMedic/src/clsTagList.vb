Public Class clsTagList

''a tag list is a collection of TagObjects.


    Public clsTagArray As New System.Collections.ArrayList 'Arraylist for the tags

    ''' <summary>
    ''' Idents stay unique: a tag whose ident is already present is dropped unless OverwriteExisting
    ''' is True, and a replacement keeps the old tag's position.
    ''' </summary>
    Public Sub Add( _
                   ByVal Tag As clsTag, _
                    Optional ByVal OverwriteExisting As Boolean = False _
                  )
        Dim intIndex As Integer = Me.IndexOf(Tag.Ident)
        If intIndex = -1 Then
            'tag doesn't exist, add it
            clsTagArray.Add(Tag)
        Else
            If OverwriteExisting = True Then
                'the tag already exists, replace it.
                'only does it if OverwriteExisting = true.
                clsTagArray.Item(intIndex) = Tag
            End If
        End If
    End Sub


    'This allows you to access the value easily, which are otherwise hidden
    'in the actual class.
    'It also makes this class easly derrived for the linking dict object in 
    '   clsTagGroup.
    Default Public Property Item(ByVal Ident As Byte)
        'This passes back an object
        '  of varying type... which is ok, since late binding can support this
        '  for other compilers.
        '   Alternatively, I could add on 4 functions in this class,
        '   for when the user wants to specify what flavor/type (int, bytearray,
        '   etc.) they want to get the value ad.  eg: tlist.GetAsString(Ident).
        '  but I think it's cleaner this way.
        Get
            Dim tag As New clsTag
            ' A missing ident reads as Nothing, and so does a tag whose Type matches no case
            ' below.
            Dim index As Integer = Me.IndexOf(Ident)
            If index <> -1 Then
                tag = Me.clsTagArray.Item(index)
                If Not tag.isSpecial Then
                    Return Nothing
                End If
                Select Case tag.Type
                    Case clsTag.MTypes.Type_String
                        Return tag.String1
                    ' String and StringPointer tags both keep their text in String1.
                    Case clsTag.MTypes.Type_StringPointer
                        Return tag.String1
                    Case clsTag.MTypes.Type_DWord
                        Return tag.Dword1
                    Case clsTag.MTypes.Type_Float
                        Return tag.Float
                End Select
            End If
        End Get
        Set(ByVal NewValue)
            'Sets the value object in the corresponding clsTag class.
            Dim tag As New clsTag 'Reference to Tag Class
            Dim index As Integer = Me.IndexOf(Ident)
            ' Setting an ident that is not in the list adds no tag, so the value is silently
            ' dropped.
            If index <> -1 Then
                tag = Me.clsTagArray(index)
                If Not tag.isSpecial Then
                    Exit Property
                End If
                Select Case tag.Type
                    Case clsTag.MTypes.Type_String
                        tag.String1 = NewValue
                    Case clsTag.MTypes.Type_StringPointer
                        tag.String1 = NewValue
                    Case clsTag.MTypes.Type_DWord
                        tag.Dword1 = NewValue
                    Case clsTag.MTypes.Type_Float
                        ' CSng narrows to Single, so a Double of 0.1 reads back as the nearest
                        ' Single and not the exact Double.
                        tag.Float = CSng(NewValue)
                End Select
            End If
        End Set
    End Property

    ''' <summary>
    ''' The scan is linear, and it stops at the first tag with a matching ident.
    ''' </summary>
    Private Function IndexOf(ByVal Ident As Byte) As Integer
        'looks for the index number of an element given the ID
        'if the index does not exist, then return -1.
        Dim i As Integer = 0
        ' The flag is needed because when nothing matches, i ends one past the last index (3 for a
        ' three-tag list).
        Dim found As Boolean = False
        'loop through each tag in the list and if the ident
        'is found, stop looking.
        For i = 0 To Me.clsTagArray.Count - 1
            ' ident is late bound on ArrayList items, so this needs Option Strict Off and every
            ' item must expose ident.
            If clsTagArray(i).ident = Ident Then
                'meaning we found it!
                'return the current index number...
                found = True
                Exit For
            End If
        Next i
        'return the variable =)
        If found Then
            Return i
        Else
            Return -1
        End If
    End Function

End Class
