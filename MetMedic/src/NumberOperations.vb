' Stateless numeric and text helpers: hex and byte-order conversion, unsigned widening of signed
' integers, grouped number formatting, file-size, duration and timestamp text, peer credit scores,
' and IP, colour and string utilities. Explicit-layout structures overlay integers, bytes and
' floats so bit patterns are reinterpreted without arithmetic, and the IP, colour, byte-swap and
' 64-bit split helpers all work through them. Results from these overlays assume a little-endian
' machine. Format_Number is the shared back end for the file-size and time formatters, which pick
' their style from Prefs. The score functions only read counters from ClientDatabase.List.
Imports System.IO
Imports System.Runtime.InteropServices

Module NumberOperations

    ''' <summary>
    ''' Maps only the low four bytes of Int64, in reverse: Byte4 is offset 0 and Byte1 offset 3, so
    ''' on a little-endian machine Byte1 is the most significant byte of the low 32 bits and the
    ''' upper 32 bits have no byte fields.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit)> Public Structure Union64andBytes
        <FieldOffset(0)> Public Int64 As Long
        <FieldOffset(3)> Public Byte1 As Byte
        <FieldOffset(2)> Public Byte2 As Byte
        <FieldOffset(1)> Public Byte3 As Byte
        <FieldOffset(0)> Public Byte4 As Byte
    End Structure

    ''' <summary>
    ''' Byte1..Byte4 sit at offsets 0..3 of Int32, so on a little-endian machine Byte1 is the least
    ''' significant byte.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit)> Public Structure Union32andBytes
        <FieldOffset(0)> Public Int32 As Integer
        <FieldOffset(0)> Public Byte1 As Byte
        <FieldOffset(1)> Public Byte2 As Byte
        <FieldOffset(2)> Public Byte3 As Byte
        <FieldOffset(3)> Public Byte4 As Byte
    End Structure

    ''' <summary>
    ''' Int32Lo overlays the first four bytes and Int32Hi the last four, giving the low and high
    ''' halves of Integer64 on a little-endian machine.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit)> Public Structure Union32and64
        <FieldOffset(0)> Public Integer64 As Long
        <FieldOffset(0)> Public Int32Lo As Integer
        <FieldOffset(4)> Public Int32Hi As Integer
    End Structure

    ''' <summary>
    ''' Both fields share the same four bytes, so writing Flt32 and reading Int32 yields the IEEE
    ''' single-precision bit pattern.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit)> Public Structure UnionIntFloat
        <FieldOffset(0)> Public Int32 As Integer
        <FieldOffset(0)> Public Flt32 As Single
    End Structure

    ''' <summary>
    ''' Hex of a byte has one or two digits; padding fixes the width at two, e.g. 10 gives "0A".
    ''' </summary>
    Public Function CHex(ByRef InputByte As Byte) As String
        CHex = Hex(InputByte).PadLeft(2, "0")
    End Function
    ''' <summary>
    ''' Negative values already come back as four digits from Hex (-1 gives "FFFF"), so the padding
    ''' only affects small positives.
    ''' </summary>
    Public Function CHex(ByRef InputInt As Short) As String
        CHex = Hex(InputInt).PadLeft(4, "0")
    End Function
    Public Function CHex(ByRef InputDword As Integer) As String
        CHex = Hex(InputDword).PadLeft(8, "0")
    End Function
    ''' <summary>
    ''' Formats the raw bit pattern, not the numeric value: 1.0 gives "3F800000".
    ''' </summary>
    Public Function CHex(ByRef InputFloat As Single) As String
        Dim tmpFloat As UnionIntFloat
        tmpFloat.Flt32 = InputFloat
        CHex = Hex(tmpFloat.Int32).PadLeft(8, "0")
    End Function
    ''' <summary>
    ''' Pads odd-length hex to the next even length so it always splits into whole bytes, e.g.
    ''' &amp;HABC gives "0ABC"; even lengths are left as they are.
    ''' </summary>
    Public Function CLngHex(ByRef Inputlong As Integer) As String
        CLngHex = Hex(Inputlong)
        Select Case Len(CLngHex)
            Case 1 : CLngHex = CLngHex.PadLeft(2, "0")
            Case 3 : CLngHex = CLngHex.PadLeft(4, "0")
            Case 5 : CLngHex = CLngHex.PadLeft(6, "0")
            Case 7 : CLngHex = CLngHex.PadLeft(8, "0")
        End Select
    End Function

    ''' <summary>
    ''' Reverses the order of two-character pairs, e.g. "A1B2C3" becomes "C3B2A1"; an odd-length
    ''' string is returned unchanged.
    ''' </summary>
    Public Function ByteSwap(ByRef ByteString As String) As String
        Dim i As Integer
        Dim ByteLen As Integer = ByteString.Length
        ' Float division equals integer division only when the length is even.
        If ByteLen / 2 = ByteLen \ 2 Then
            For i = ByteLen - 2 To 0 Step -2
                ByteSwap &= Mid(ByteString, i + 1, 2)
            Next i
        Else
            ByteSwap = ByteString
        End If
    End Function

    ''' <summary>
    ''' Reverses the four bytes at offsets 0..3, e.g. &amp;H11223344 becomes &amp;H44332211.
    ''' BytesOut starts zeroed, so the upper 32 bits of the result are always zero.
    ''' </summary>
    Public Function ByteSwap(ByVal BytesLong As Long) As Long
        Dim BytesIn As Union64andBytes
        Dim BytesOut As Union64andBytes
        BytesIn.Int64 = BytesLong
        BytesOut.Byte1 = BytesIn.Byte4
        BytesOut.Byte2 = BytesIn.Byte3
        BytesOut.Byte3 = BytesIn.Byte2
        BytesOut.Byte4 = BytesIn.Byte1
        Return BytesOut.Int64
    End Function

    ''' <summary>
    ''' Reads the 16 bits as unsigned: -1 becomes 65535, non-negative values pass through.
    ''' </summary>
    Public Function CShortInt(ByVal InShort As Short) As Integer
        'Overflow fixing over to infinity
        If InShort < 0 Then
            Return 65536 + InShort
        Else
            Return InShort
        End If
    End Function
    ''' <summary>
    ''' Reads the 32 bits as unsigned: -1 becomes 4294967295.
    ''' </summary>
    Public Function CIntLng(ByRef InLong As Integer) As Long
        'Overflow fixing over to infinity
        If InLong < 0 Then
            Return 4294967295 + CLng(InLong) + 1
        Else
            Return CLng(InLong)
        End If
    End Function
    ''' <summary>
    ''' Inverse of CIntLng: values from 2147483648 to 4294967295 fold back to negatives, e.g.
    ''' 4294967295 gives -1. Input outside -2147483648..4294967295 still overflows CInt and throws.
    ''' </summary>
    Public Function CLngInt(ByVal InNumber As Long) As Integer
        If InNumber > 2147483647 Then
            InNumber -= 4294967296
            Return CInt(InNumber)
        Else
            Return CInt(InNumber)
        End If
    End Function

    ''' <summary>
    ''' Builds a grouped whole part plus a fraction truncated (not rounded) or zero-padded to
    ''' DecimalPlaces. The decimal point is always "." while grouping follows the current culture.
    ''' Example: 1.5 with 2 places gives "1.50"; 1.99 with 1 place gives "1.9".
    ''' </summary>
    Public Function Format_Number(ByRef Number As Object, Optional ByRef DecimalPlaces As Integer = 0) As String
        Dim strLeftPart As String = ""
        Dim strRightPart As String = ""
        Dim strFinal As String = ""
        Dim intLeft As Integer = 0
        Dim intRight As Integer = 0
        Dim tmpString As String

        ' Int floors, so the fraction computed next is always in the range 0 to below 1.
        strLeftPart = Int(Number)
        ' Invariant culture keeps the fraction in the form "0" or "0.xxx" whatever the user's
        ' locale, which the string tests below rely on.
        strRightPart = CDbl(Number - Int(Number)).ToString("0.###############", Globalization.CultureInfo.InvariantCulture)
        ' A true zero returns "0" at once, since the grouping format below renders 0 as an empty
        ' string.
        If strLeftPart.Equals("0") And strRightPart.Equals("0") Then
            Return strLeftPart
        End If

        ' A whole part of 0 formats as "", so 0.5 with one place comes out as ".5" with no leading
        ' zero.
        tmpString = String.Format("{0:###,###,###,###,###}", Int(Number))

        If DecimalPlaces > 0 Then
            ' A fraction of exactly "0" becomes ".0"; otherwise the leading "0" of "0.25" is
            ' dropped to leave ".25".
            If Left(strRightPart, 2).Equals("0.") = False Then
                strRightPart = "." & strRightPart
            Else
                strRightPart = Right(strRightPart, Len(strRightPart) - 1)
            End If

            ' Length minus one is the digit count after the point; extra digits are cut off,
            ' missing ones are filled with zeros.
            If Len(strRightPart) - 1 > DecimalPlaces Then
                strRightPart = Left(strRightPart, DecimalPlaces + 1)
            ElseIf Len(strRightPart) - 1 < DecimalPlaces Then
                strRightPart &= New String("0", DecimalPlaces - (Len(strRightPart) - 1))
            End If
            tmpString &= strRightPart
        End If

        ' Covers the remaining empty case, e.g. 0.3 with no decimal places.
        If tmpString.Equals("") Then
            tmpString = "0"
        End If
        Return tmpString

    End Function

    ''' <summary>
    ''' Prefs.FormatFileSize selects the style: 0 uses coarse KB/MB steps, 1 keeps about three
    ''' significant digits, 2 shows the grouped byte count without a unit. Example in style 0:
    ''' 2,500,000 bytes is at least 1024000, so it shows whole KB, "2,441 KB".
    ''' </summary>
    Public Function FormatFileSize(ByVal FileSize As Integer) As String
        Select Case Prefs.FormatFileSize
            Case 0
                Select Case FileSize
                    Case 0 To 1023
                        FormatFileSize = CStr(FileSize) & " Bytes"
                    Case 1024 To 1024000
                        FormatFileSize = Format_Number(FileSize / 1024, 1) & " KB"
                    Case Is < 10485760
                        FormatFileSize = Format_Number(FileSize / 1024, 0) & " KB"
                    Case Else
                        FormatFileSize = Format_Number(FileSize / 1048576, 1) & " MB"
                End Select
            Case 1
                Select Case FileSize
                    Case 0 To 1023
                        FormatFileSize = CStr(FileSize) & " Bytes"
                    ' Style 1 shows two decimals below 10 units, one below 100, none up to 1024,
                    ' e.g. 5000 bytes gives "4.88 KB" after truncation.
                    Case 1024 To 10239
                        FormatFileSize = Format_Number(FileSize / 1024, 2) & " KB"
                    Case 10240 To 102399
                        FormatFileSize = Format_Number(FileSize / 1024, 1) & " KB"
                    Case 102400 To 1048575
                        FormatFileSize = Format_Number(FileSize / 1024, 0) & " KB"
                    Case 1048576 To 10485759
                        FormatFileSize = Format_Number(FileSize / 1048576, 2) & " MB"
                    Case 10485760 To 104857599
                        FormatFileSize = Format_Number(FileSize / 1048576, 1) & " MB"
                    Case Else
                        FormatFileSize = Format_Number(FileSize / 1048576, 0) & " MB"
                End Select
            Case 2
                FormatFileSize = Format_Number(FileSize, 0)
        End Select
    End Function

    ''' <summary>
    ''' Same styles as the Integer overload, extended to GB and TB. Fractional byte counts below
    ''' 1024 are printed through CStr unchanged.
    ''' </summary>
    Public Function FormatFileSize(ByRef FileSize As Double) As String
        Select Case Prefs.FormatFileSize
            Case 0
                Select Case FileSize
                    Case 0 To 1023
                        FormatFileSize = CStr(FileSize) & " Bytes"
                    Case 1024 To 1023999
                        FormatFileSize = Format_Number(FileSize / 1024, 1) & " KB"
                    Case 1024000 To 10485759
                        FormatFileSize = Format_Number(FileSize / 1024, 0) & " KB"
                    Case 10485760 To 1048575999
                        FormatFileSize = Format_Number(FileSize / 1048576, 1) & " MB"
                    Case 1048576000 To 10737418239
                        FormatFileSize = Format_Number(FileSize / 1048576, 0) & " MB"
                    Case 10737418240 To 1073741823999
                        FormatFileSize = Format_Number(FileSize / 1073741824, 1) & " GB"
                    Case Else
                        FormatFileSize = Format_Number(FileSize / 1099511627776.0#, 1) & " TB!"
                End Select
            Case 1
                Select Case FileSize
                    Case 0 To 1023
                        FormatFileSize = CStr(FileSize) & " Bytes"
                    Case 1024 To 10239
                        FormatFileSize = Format_Number(FileSize / 1024, 2) & " KB"
                    Case 10240 To 102399
                        FormatFileSize = Format_Number(FileSize / 1024, 1) & " KB"
                    Case 102400 To 1048575
                        FormatFileSize = Format_Number(FileSize / 1024, 0) & " KB"
                    Case 1048576 To 10485759
                        FormatFileSize = Format_Number(FileSize / 1048576, 2) & " MB"
                    Case 10485760 To 104857599
                        FormatFileSize = Format_Number(FileSize / 1048576, 1) & " MB"
                    Case 104857600 To 1073741823
                        FormatFileSize = Format_Number(FileSize / 1048576, 0) & " MB"
                    Case 1073741824 To 10737418239
                        FormatFileSize = Format_Number(FileSize / 1073741824, 2) & " GB"
                    Case 10737418240 To 107374182399
                        FormatFileSize = Format_Number(FileSize / 1073741824, 1) & " GB"
                    Case 107374182400 To 1099511627780
                        FormatFileSize = Format_Number(FileSize / 1073741824, 0) & " GB"
                    Case Else
                        FormatFileSize = Format_Number(FileSize / 1099511627776.0#, 2) & " TB!"
                End Select
            Case 2
                FormatFileSize = Format_Number(FileSize, 0)
        End Select
    End Function
    ''' <summary>
    ''' Mirrors the Double overload; dividing a Long with "/" yields a Double, so the fractions
    ''' reach Format_Number intact.
    ''' </summary>
    Public Function FormatFileSize(ByRef FileSize As Long) As String
        Select Case Prefs.FormatFileSize
            Case 0
                Select Case FileSize
                    Case 0 To 1023
                        FormatFileSize = CStr(FileSize) & " Bytes"
                    Case 1024 To 1023999
                        FormatFileSize = Format_Number(FileSize / 1024, 1) & " KB"
                    Case 1024000 To 10485759
                        FormatFileSize = Format_Number(FileSize / 1024, 0) & " KB"
                    Case 10485760 To 1048575999
                        FormatFileSize = Format_Number(FileSize / 1048576, 1) & " MB"
                    Case 1048576000 To 10737418239
                        FormatFileSize = Format_Number(FileSize / 1048576, 0) & " MB"
                    Case 10737418240 To 1073741823999
                        FormatFileSize = Format_Number(FileSize / 1073741824, 1) & " GB"
                    Case Else
                        FormatFileSize = Format_Number(FileSize / 1099511627776.0#, 1) & " TB!"
                End Select
            Case 1
                Select Case FileSize
                    Case 0 To 1023
                        FormatFileSize = CStr(FileSize) & " Bytes"
                    Case 1024 To 10239
                        FormatFileSize = Format_Number(FileSize / 1024, 2) & " KB"
                    Case 10240 To 102399
                        FormatFileSize = Format_Number(FileSize / 1024, 1) & " KB"
                    Case 102400 To 1048575
                        FormatFileSize = Format_Number(FileSize / 1024, 0) & " KB"
                    Case 1048576 To 10485759
                        FormatFileSize = Format_Number(FileSize / 1048576, 2) & " MB"
                    Case 10485760 To 104857599
                        FormatFileSize = Format_Number(FileSize / 1048576, 1) & " MB"
                    Case 104857600 To 1073741823
                        FormatFileSize = Format_Number(FileSize / 1048576, 0) & " MB"
                    Case 1073741824 To 10737418239
                        FormatFileSize = Format_Number(FileSize / 1073741824, 2) & " GB"
                    Case 10737418240 To 107374182399
                        FormatFileSize = Format_Number(FileSize / 1073741824, 1) & " GB"
                    Case 107374182400 To 1099511627780
                        FormatFileSize = Format_Number(FileSize / 1073741824, 0) & " GB"
                    Case Else
                        FormatFileSize = Format_Number(FileSize / 1099511627776.0#, 2) & " TB!"
                End Select
            Case 2
                FormatFileSize = Format_Number(FileSize, 0)
        End Select
    End Function

    ''' <summary>
    ''' Returns a multiplier from 1 to 10 based on this peer's traffic. Nothing applies until
    ''' Downloaded reaches 1,000,000 (a decimal million, not 1048576). The ratio
    ''' 2×Downloaded/Uploaded, or 10 with nothing uploaded, is capped at sqrt(Downloaded in MiB +
    ''' 2). Example: 20 MiB down and 5 MiB up gives ratio 8, capped to sqrt(22) ≈ 4.69.
    ''' </summary>
    Public Function GetScore(ByRef ref As Integer) As Single
        Try
            'Need to limit the application of ratio to 1:1
            'and not make the ratio larger than 1 until 1 MB uploaded.
            'Also make the ratio worth less than 1 MB at around 20 MB
            If ClientDatabase.List(ref).Downloaded < 1000000 Then Return 1.0#
            Dim DownloadRate As Single
            If ClientDatabase.List(ref).Uploaded = 0 Then
                DownloadRate = 10.0#
            Else
                DownloadRate = (ClientDatabase.List(ref).Downloaded * 2) / ClientDatabase.List(ref).Uploaded
            End If
            ' The square-root cap only reaches 10 at 98 MiB, so small totals cannot earn the top
            ' score.
            Dim MaxRate As Single = CSng(ClientDatabase.List(ref).Downloaded / 1048576)
            MaxRate += 2
            MaxRate = CSng(System.Math.Sqrt(MaxRate))
            If DownloadRate > MaxRate Then
                DownloadRate = MaxRate
            End If
            ' Final clamp keeps the result within 1 to 10 whatever the cap produced.
            If DownloadRate < 1 Then Return 1
            If DownloadRate > 10 Then Return 10
            Return DownloadRate
        Catch
            Return 1.0#
        End Try
    End Function
    ''' <summary>
    ''' Same calculation as GetScore with Uploaded and Downloaded exchanged: the threshold and cap
    ''' use Uploaded, and the ratio is 2×Uploaded/Downloaded.
    ''' </summary>
    Public Function GetRevScore(ByRef ref As Integer) As Single
        Try
            'Need to limit the application of ratio to 1:1
            'and not make the ratio larger than 1 until 1 MB uploaded.
            'Also make the ratio worth less than 1 MB at around 20 MB
            If ClientDatabase.List(ref).Uploaded < 1000000 Then Return 1.0#
            Dim DownloadRate As Single
            If ClientDatabase.List(ref).Downloaded = 0 Then
                DownloadRate = 10.0#
            Else
                DownloadRate = (ClientDatabase.List(ref).Uploaded * 2) / ClientDatabase.List(ref).Downloaded
            End If
            Dim MaxRate As Single = CSng(ClientDatabase.List(ref).Uploaded / 1048576)
            MaxRate += 2
            MaxRate = CSng(System.Math.Sqrt(MaxRate))
            If DownloadRate > MaxRate Then
                DownloadRate = MaxRate
            End If
            If DownloadRate < 1 Then Return 1
            If DownloadRate > 10 Then Return 10
            Return DownloadRate
        Catch
            Return 1.0#
        End Try
    End Function

    ''' <summary>
    ''' Picks the unit by magnitude; minutes and hours are floored by Format_Number. Example: 90000
    ''' ms gives "1 mins". Exactly 999 falls into the seconds branch and prints ".9 s" because the
    ''' zero whole part formats as empty.
    ''' </summary>
    Public Function FormatTimeMs(ByRef InputMs As Integer) As String
        Select Case InputMs
            Case Is < 999
                Return CStr(InputMs) & " ms"
            Case Is < 59999
                Return Format_Number(CDbl(InputMs / 1000), 1) & " s"
            Case Is < 5999999
                Return Format_Number(CDbl(InputMs / 60000), 0) & " mins"
            Case Else
                Return Format_Number(CDbl(InputMs / 3600000), 0) & " hours"
        End Select
    End Function

    ''' <summary>
    ''' Below 60 prints one decimal ("45.0 s"). Below an hour prints floored minutes and unpadded
    ''' seconds, so 125 gives "2:5s". Anything larger prints floored hours.
    ''' </summary>
    Public Function FormatTimeS(ByRef InputS As Integer) As String
        Select Case InputS
            Case Is < 60
                Return Format_Number(InputS, 1) & " s"
            Case Is < 3600
                Return Format_Number(InputS / 60, 0) & ":" & Format_Number(InputS Mod 60, 0) & "s"
            Case Else
                Return Format_Number(InputS / 3600, 0) & " hours"
        End Select
    End Function

    ''' <summary>
    ''' Format_Number handles zero itself, so 0 gives "0 ms" rather than " ms".
    ''' </summary>
    Public Function FormatTimePing(ByRef InputMs As Integer) As String
        Return Format_Number(CDbl(InputMs), 0) & " ms"
    End Function
    ''' <summary>
    ''' The values match the slot order FormatTime builds: day name, month, date, hour, minute,
    ''' second, year.
    ''' </summary>
    Public Enum TimeEnum
        Day = 0
        Month = 1
        Daite = 2
        Hour = 3
        Minute = 4
        Second = 5
        Year = 6
    End Enum
    ''' <summary>
    ''' Zero means no timestamp and gives "Unknown". Otherwise TimeFormat fills a 26-character
    ''' buffer, and the parsing below expects the first 24 characters to read "Www Mmm dd hh:mm:ss
    ''' yyyy".
    ''' </summary>
    Function FormatTime(ByRef time As Integer, Optional ByVal FormatOverride As Integer = -1) As String
        Dim StrOut As String
        Dim amounts(6) As String
        Dim newAmounts(10) As String
        If time = 0 Then
            Return "Unknown"
        End If
        StrOut = New String(" "c, 26)
        Result = TimeFormat(time, StrOut)
        ' Keeps only the 24 visible characters, dropping the rest of the buffer.
        StrOut = Left(StrOut, 24)
        ' -1 means no caller override, so the user's preference decides.
        If FormatOverride = -1 Then
            FormatOverride = Prefs.FormatTime
        End If
        Select Case FormatOverride
            Case 0 'Direct Dump To Screen
                Return StrOut
            Case 1 'result.Split or result & format %day% etc.
                amounts = StrOut.Split()
                ' Split yields five fields; seven slots are needed once the time field is broken
                ' into hour, minute and second.
                ReDim Preserve amounts(6)
                ' The year is moved out first because slot 4 is reused for minutes, and slot 3 is
                ' overwritten last because minutes and seconds are cut from it.
                amounts(6) = amounts(4)
                amounts(4) = amounts(3).Substring(3, 2)
                amounts(5) = amounts(3).Substring(6, 2)
                amounts(3) = amounts(3).Substring(0, 2)
                ' Each %name% placeholder in the user's template is replaced by its field; unknown
                ' placeholders stay as literal text.
                StrOut = Prefs.FormatTimeTemplate
                StrOut = StrOut.Replace("%day%", amounts(0))
                StrOut = StrOut.Replace("%month%", amounts(1))
                StrOut = StrOut.Replace("%date%", amounts(2))
                StrOut = StrOut.Replace("%hour%", amounts(3))
                StrOut = StrOut.Replace("%minute%", amounts(4))
                StrOut = StrOut.Replace("%second%", amounts(5))
                StrOut = StrOut.Replace("%year%", amounts(6))
                Return StrOut
            Case 2 'dd-mm-yyyy hh:mm:ss  mm=numeric
                amounts = StrOut.Split()
                ReDim Preserve amounts(6)
                amounts(6) = amounts(4)
                amounts(4) = amounts(3).Substring(3, 2)
                amounts(5) = amounts(3).Substring(6, 2)
                amounts(3) = amounts(3).Substring(0, 2)
                ' Output reads hour:minute.second year-month-date, e.g. "14:05.09 2004-03-17".
                StrOut = amounts(3).ToString & ":"
                StrOut &= amounts(4).ToString & "."
                StrOut &= amounts(5).ToString & " "
                StrOut &= amounts(6).ToString & "-"
                ' Maps the English month abbreviation to two digits; an unrecognised name adds
                ' nothing, so the date follows the year's dash directly.
                Select Case amounts(1).ToLower
                    Case "jan"
                        StrOut &= "01-"
                    Case "feb"
                        StrOut &= "02-"
                    Case "mar"
                        StrOut &= "03-"
                    Case "apr"
                        StrOut &= "04-"
                    Case "may"
                        StrOut &= "05-"
                    Case "jun"
                        StrOut &= "06-"
                    Case "jul"
                        StrOut &= "07-"
                    Case "aug"
                        StrOut &= "08-"
                    Case "sep"
                        StrOut &= "09-"
                    Case "oct"
                        StrOut &= "10-"
                    Case "nov"
                        StrOut &= "11-"
                    Case "dec"
                        StrOut &= "12-"
                End Select
                StrOut &= amounts(2).ToString
                Return StrOut
        End Select
    End Function

    ''' <summary>
    ''' Builds an 8.3-style name: spaces are removed from the base name, and names longer than 8
    ''' become the first six characters plus a fixed "~1". The extension, including its dot, is cut
    ''' to four characters, then everything is upper-cased. Example: "My Document.html" gives
    ''' "MYDOCU~1.HTM".
    ''' </summary>
    Function ShortPathName(ByVal FileName As String) As String
        Dim RefilledName As String = MetFile.StripDirFromString(FileName)
        Dim file As String = Path.GetFileNameWithoutExtension(FileName)
        Dim extension As String = Path.GetExtension(FileName)
        file = file.Replace(" ", "")
        If file.Length > 8 Then
            file = file.Substring(0, 6) & "~1"
        End If
        If extension.Length > 4 Then
            extension = extension.Substring(0, 4)
        End If
        Return file.ToUpper() & extension.ToUpper()
    End Function

    ''' <summary>
    ''' Splits InString on a multi-character Delimiter into OutArray from index 1 (slot 0 is unused)
    ''' and returns the piece count. Unless ReturnEmpty is set, empty pieces between delimiters are
    ''' skipped, but the trailing piece is always added even if empty. Example: "a,,b" gives "a","b"
    ''' (count 2), or "a","","b" with ReturnEmpty. An empty input gives one empty piece.
    ''' </summary>
    Public Function MySplitter(ByRef InString As String, ByRef OutArray() As String, ByRef Delimiter As String, Optional ByRef ReturnEmpty As Boolean = False) As Integer
        Dim FoundCount As Integer
        Dim InLen As Integer = Len(InString)
        Dim DelLen As Integer = Len(Delimiter)
        Dim i As Integer
        Dim LastFound As Integer
        ' At most InLen+1 pieces are possible, so InLen+2 slots are enough for 1-based storage.
        Dim tmpArray(InLen + 1) As String

        i = 0
        LastFound = 1
        While i <= InLen - DelLen
            i += 1
            'Check for delimitor
            If Mid(InString, i, DelLen) = Delimiter Then
                ' LastFound equal to i means the piece between the previous delimiter and this one
                ' is empty.
                If ReturnEmpty = False And LastFound = i Then
                    i += DelLen - 1
                    LastFound = i + 1
                Else
                    FoundCount += 1
                    tmpArray(FoundCount) = Mid(InString, LastFound, i - LastFound)
                    ' Jumps past the whole delimiter so its inner characters are not matched
                    ' again.
                    i += DelLen - 1
                    LastFound = i + 1
                End If
            End If
        End While
        FoundCount += 1
        tmpArray(FoundCount) = Mid(InString, LastFound, InLen - LastFound + 1)
        ReDim OutArray(FoundCount)
        For i = 1 To FoundCount
            OutArray(i) = tmpArray(i)
        Next
        MySplitter = FoundCount
    End Function

    ''' <summary>
    ''' Replaces every occurrence of Find in place through the ByRef argument; Nothing is left
    ''' unchanged.
    ''' </summary>
    Public Sub MyReplacer(ByRef InString As String, ByVal Find As String, ByVal Replace As String)
        If InString Is Nothing Then Exit Sub
        Dim tmpString As String = InString
        Dim i As Integer = 0
        While (i + Find.Length <= tmpString.Length)
            If tmpString.Substring(i, Find.Length).Equals(Find) Then
                tmpString = tmpString.Remove(i, Find.Length)
                tmpString = tmpString.Insert(i, Replace)
                ' Skips past the inserted text, so a Replace that contains Find is not matched
                ' again. For example, "a" to "aa" on "aaa" gives "aaaaaa" and stops.
                i += Replace.Length
            Else
                i += 1
            End If
        End While
        InString = tmpString
    End Sub

    Public Function ZeroPad(ByVal InputNumber As Integer, Optional ByVal NumberOfZeros As Integer = 15) As String
        ' Prepending zeros and keeping the rightmost characters pads short numbers but also
        ' truncates long ones, e.g. 123456 with width 4 gives "3456".
        Return Right(New String("0"c, NumberOfZeros) & CStr(InputNumber), NumberOfZeros)
    End Function

    Public Function SwitchIp(ByVal InputIp As Integer) As String
        Dim IpAddress As Union32andBytes
        IpAddress.Int32 = InputIp
        Return IpAddress.Byte1.ToString.PadLeft(3, "0"c) & "." & IpAddress.Byte2.ToString.PadLeft(3, "0"c) & "." & IpAddress.Byte3.ToString.PadLeft(3, "0"c) & "." & IpAddress.Byte4.ToString.PadLeft(3, "0"c)
    End Function
    ''' <summary>
    ''' Inverse of the Integer form, so leading zeros such as "010" parse back. CByte throws on
    ''' non-numeric or out-of-range parts. Any count of parts other than four returns 0.
    ''' </summary>
    Public Function SwitchIp(ByVal InputIp As String) As Integer
        Dim Result() As String = InputIp.Split(New Char() {"."c})
        Dim IpAddress As Union32andBytes
        If Result.GetUpperBound(0) = 3 Then
            IpAddress.Byte1 = CByte(Result(0))
            IpAddress.Byte2 = CByte(Result(1))
            IpAddress.Byte3 = CByte(Result(2))
            IpAddress.Byte4 = CByte(Result(3))
            Return IpAddress.Int32
        End If
    End Function
    Public Function SwitchIp64(ByVal InputIp As Long) As String
        Dim IpAddress As Union64andBytes
        IpAddress.Int64 = InputIp
        Return IpAddress.Byte1.ToString.PadLeft(3, "0"c) & "." & IpAddress.Byte2.ToString.PadLeft(3, "0"c) & "." & IpAddress.Byte3.ToString.PadLeft(3, "0"c) & "." & IpAddress.Byte4.ToString.PadLeft(3, "0"c)
    End Function
    Public Function SwitchIp64(ByVal InputIp As String) As Long
        Dim Result() As String = InputIp.Split(New Char() {"."c})
        Dim IpAddress As Union64andBytes
        If Result.GetUpperBound(0) = 3 Then
            IpAddress.Byte1 = CByte(Result(0))
            IpAddress.Byte2 = CByte(Result(1))
            IpAddress.Byte3 = CByte(Result(2))
            IpAddress.Byte4 = CByte(Result(3))
            Return IpAddress.Int64
        End If
    End Function
    ''' <summary>
    ''' True only when there are exactly four parts and each converts with CByte; other part counts
    ''' return the default False.
    ''' </summary>
    Public Function CheckIP(ByVal Ip As String) As Boolean
        Dim Result() As String
        Dim X As Integer
        Dim tmp As Byte
        Result = Ip.Split(New Char() {"."c})
        If Result.GetUpperBound(0) = 3 Then
            For X = 0 To 3
                Try
                    tmp = CByte(Result(X))
                Catch
                    Return False
                End Try
            Next X
            Return True
        End If
    End Function
    ''' <summary>
    ''' Uses the same CByte test as CheckIP, applied to a single octet.
    ''' </summary>
    Public Function CheckBlock(ByVal Block As String) As Boolean
        Dim tmp As Byte
        Try
            tmp = CByte(Block)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A negative LowInt keeps its raw bits, so MergeInt64(-1, 0) gives 4294967295.
    ''' </summary>
    Public Function MergeInt64(ByVal LowInt As Integer, ByVal HighInt As Integer) As Long
        Dim Num64 As Union32and64
        Num64.Int32Hi = HighInt
        Num64.Int32Lo = LowInt
        Return Num64.Integer64
    End Function
    ''' <summary>
    ''' Results come back through the two ByRef arguments.
    ''' </summary>
    Public Function SplitInt64(ByVal Number64 As Long, ByRef LowInt As Integer, ByRef HighInt As Integer)
        Dim Num64 As Union32and64
        Num64.Integer64 = Number64
        LowInt = Num64.Int32Lo
        HighInt = Num64.Int32Hi
    End Function
    Public Function GetHiInt64(ByVal Number64 As Long) As Integer
        Dim Num64 As Union32and64
        Num64.Integer64 = Number64
        Return Num64.Int32Hi
    End Function
    Public Function GetLowInt64(ByVal Number64 As Long) As Integer
        Dim Num64 As Union32and64
        Num64.Integer64 = Number64
        Return Num64.Int32Lo
    End Function
    ''' <summary>
    ''' Replaces the upper 32 bits and keeps the lower ones; SetLowInt64 does the reverse.
    ''' </summary>
    Public Function SetHiInt64(ByVal Number64 As Long, ByVal IntHi As Integer) As Long
        Dim Num64 As Union32and64
        Num64.Integer64 = Number64
        Num64.Int32Hi = IntHi
        Return Num64.Integer64
    End Function
    Public Function SetLowInt64(ByVal Number64 As Long, ByVal IntLo As Integer) As Long
        Dim Num64 As Union32and64
        Num64.Integer64 = Number64
        Num64.Int32Lo = IntLo
        Return Num64.Integer64
    End Function

    ''' <summary>
    ''' Exchanges the bytes at offsets 0 and 2 and leaves offsets 1 and 3 alone: &amp;H00112233
    ''' becomes &amp;H00332211.
    ''' </summary>
    Public Function SwapRB(ByVal InInt As Integer) As Integer
        Dim RGB As Union32andBytes
        Dim TmpByte As Byte
        RGB.Int32 = InInt
        TmpByte = RGB.Byte1
        RGB.Byte1 = RGB.Byte3
        RGB.Byte3 = TmpByte
        Return RGB.Int32
    End Function

    ''' <summary>
    ''' CHex always gives eight digits; dropping the first two removes the top byte, e.g.
    ''' &amp;H00FF8000 gives "#FF8000".
    ''' </summary>
    Public Function WebColour(ByVal intColour As Integer) As String
        Return "#" & CHex(intColour).Substring(2, 6)
    End Function
    ''' <summary>
    ''' Reads the hex after the last "#" and returns 0 if there is none. The top byte is forced to
    ''' FF: "#FF8000" becomes &amp;HFFFF8000, which CLngInt folds into the Integer -32768.
    ''' </summary>
    Public Function WebColour(ByVal StrColour As String) As Integer
        Dim Location As Integer = StrColour.LastIndexOf("#"c)
        If Location = -1 Then Return 0
        Return CLngInt(CLng("&HFF" & StrColour.Substring(Location + 1, StrColour.Length - (Location + 1))))
    End Function

End Module
