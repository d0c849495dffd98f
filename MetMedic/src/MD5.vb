' Produces file checksums as strings: an MD5 digest from a native library and a CRC-32 written as
' eight hex digits, each passed through StringtoBytes.
Option Compare Text
Option Explicit On 
Option Strict On


Module MD5

    Private Declare Sub MDFile Lib "aamd532.dll" (ByVal f As String, ByVal r As String)
    Private Declare Sub MDStringFix Lib "aamd532.dll" (ByVal f As String, ByVal t As Integer, ByVal r As String)

    Public Function MD5File(ByRef f As String) As String
        Dim s As String = New String(" "c, 32) 'make string 32 spaces long
        MDFile(f, s)
        MD5File = StringtoBytes(s)
    End Function

    Public Function GenerateCrc32(ByRef FileName As String) As String
        Dim sReturnString As String = UCase(Hex(crc32file(FileName)))

        ' Left-pads with zeros to eight characters, so a Hex result of "1A2B" becomes "00001A2B".
        Dim sPadded As String = Right("00000000" & sReturnString, 8)
        sReturnString = StringtoBytes(sPadded)

        Return sReturnString

    End Function

End Module
