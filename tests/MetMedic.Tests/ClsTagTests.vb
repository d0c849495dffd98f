Imports System.IO
Imports System.Text

''' <summary>clsTag reads each tag form and writes it back as it was, here through a part.met.</summary>
Public Class ClsTagTests

    Public Sub New()
        RunAsProgram()
    End Sub

    Private Shared Sub LengthPrefixed(ByVal W As BinaryWriter, ByVal Text As String)
        W.Write(CShort(Text.Length))
        W.Write(Encoding.ASCII.GetBytes(Text))
    End Sub

    <Fact>
    Public Sub EachTagType_ComesBackAsWritten()
        Using Temp As New TempDir
            Dim Data As New MemoryStream
            Using W As New BinaryWriter(Data)
                W.Write(CByte(224))                                       ' part.met version
                W.Write(1234567890)                                       ' time
                W.Write(Encoding.ASCII.GetBytes("0123456789ABCDEF"))      ' hash
                W.Write(CShort(0))                                        ' no part hashes
                W.Write(9)                                                ' tag count
                W.Write(CByte(2)) : LengthPrefixed(W, Chr(1)) : LengthPrefixed(W, "a file.avi")      ' string, ident
                W.Write(CByte(3)) : LengthPrefixed(W, Chr(2)) : W.Write(123456789)        ' dword, ident
                W.Write(CByte(4)) : LengthPrefixed(W, Chr(&H15)) : W.Write(1.5F)          ' float, ident
                W.Write(CByte(2)) : LengthPrefixed(W, "comment") : LengthPrefixed(W, "some text")   ' string, named
                W.Write(CByte(3)) : LengthPrefixed(W, "bitrate") : W.Write(128)           ' dword, named
                W.Write(CByte(4)) : LengthPrefixed(W, "rate") : W.Write(-2.25F)           ' float, named
                W.Write(CByte(1)) : W.Write(Encoding.ASCII.GetBytes("FEDCBA9876543210")) ' 16 characters
                W.Write(CByte(3)) : LengthPrefixed(W, Chr(9) & "0") : W.Write(100)        ' gap start
                W.Write(CByte(3)) : LengthPrefixed(W, Chr(10) & "0") : W.Write(300)       ' gap end
            End Using
            Dim Original As Byte() = Data.ToArray()
            File.WriteAllBytes(Temp.Item("1.part.met"), Original)

            Dim Record As New ClsPartMetRecord
            Assert.Equal(0, Record.LoadfromFile(Temp.Item("1.part.met")))
            Assert.Equal("a file.avi", Record.clsNewTagList.Item(1))
            Assert.Equal(1.5F, Record.clsNewTagList.Item(&H15))
            Record.WriteFile(Temp.Item("2.part.met"))

            ' Written in the order read: ident tags, the other tags, the gaps.
            Assert.Equal(Original, File.ReadAllBytes(Temp.Item("2.part.met")))
        End Using
    End Sub

    <Fact>
    Public Sub NewIdentTag_IsFoundThroughTheTagList()
        Dim List As New clsTagList
        List.Add(New clsTag(208, "an artist"))
        List.Add(New clsTag(211, 245))
        Assert.Equal("an artist", List.Item(208))
        Assert.Equal(245, List.Item(211))
    End Sub

End Class
