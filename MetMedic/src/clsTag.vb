''' <summary>
''' One tag of a .met file: its type, its name (an ident byte when Length is 1, else a name of
''' Length characters in String1) and its value. ReadTag and WriteTag use the layouts read in
''' ClsKnownMerge and written in MetFile.
''' </summary>
Public Class clsTag

    Public Enum MTypes As Byte
        Type_StringPointer = 1 ' 16 characters, no name
        Type_String = 2
        Type_DWord = 3
        Type_Float = 4
    End Enum

    Public Type As Byte
    Public Length As Short
    Public Ident As Byte
    Public Dword1 As Integer
    Public Float As Single
    Public String1 As String = ""
    Public String2 As String = ""
    Public isSpecial As Boolean

    Public Sub New()
    End Sub

    Public Sub New(ByVal Ident As Byte, ByVal Value As String)
        Me.New(Ident, MTypes.Type_String)
        String1 = Value
    End Sub

    Public Sub New(ByVal Ident As Byte, ByVal Value As Integer)
        Me.New(Ident, MTypes.Type_DWord)
        Dword1 = Value
    End Sub

    Private Sub New(ByVal Ident As Byte, ByVal Type As MTypes)
        Me.Type = Type
        Me.Length = 1
        Me.Ident = Ident
        Me.isSpecial = True
    End Sub

    Public Function ReadTag(Optional ByVal FileNo As Integer = 1) As Boolean
        Return CBool(ClsKnownMerge.ReadTag(Me, FileNo))
    End Function

    ''' <summary>
    ''' Writes the tag back in the form it was read in; False for an unknown type or a write error.
    ''' </summary>
    Public Function WriteTag(Optional ByVal FileNo As Integer = 1) As Boolean
        Try
            Select Case Type
                Case MTypes.Type_StringPointer
                    FilePut(FileNo, Type)
                    FilePut(FileNo, String1.PadRight(16).Substring(0, 16), , True)
                Case MTypes.Type_String
                    If Length = 1 Then MetFile.WriteTag(String1, Ident, FileNo) Else MetFile.WriteTag(String1, String2, FileNo)
                Case MTypes.Type_DWord
                    If Length = 1 Then
                        MetFile.WriteTag(Dword1, Ident, FileNo)
                    ElseIf isSpecial Then
                        MetFile.WriteTag(Ident, String1, Dword1, FileNo)
                    Else
                        MetFile.WriteTag(String1, Dword1, FileNo)
                    End If
                Case MTypes.Type_Float
                    If Length = 1 Then
                        FilePut(FileNo, Type)
                        FilePut(FileNo, Length)
                        FilePut(FileNo, Ident)
                        FilePut(FileNo, Float)
                    Else
                        MetFile.WriteTag(String1, Float, FileNo)
                    End If
                Case Else
                    Return False
            End Select
        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>The value, with its type.</summary>
    Public Function GetTagDesc() As String
        Select Case Type
            Case MTypes.Type_DWord : Return "DWord: " & Dword1
            Case MTypes.Type_Float : Return "Float: " & Float
            Case MTypes.Type_String : Return "String: " & If(Length = 1, String1, String2)
            Case Else : Return "String: " & String1
        End Select
    End Function

    ''' <summary>Type, name length and ident in hex, then the name of a long tag.</summary>
    Public Overrides Function ToString() As String
        Dim Desc As String = NumberOperations.CHex(Type) & " " & NumberOperations.ByteSwap(NumberOperations.CHex(Length)) & " " & NumberOperations.CHex(Ident)
        If Length <> 1 Then Desc &= " " & String1
        Return Desc & " " & GetTagDesc()
    End Function

End Class
