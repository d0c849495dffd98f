' Reads and writes settings in an INI file through the kernel32 ANSI private-profile functions.
' The constructor uses the given path if that file exists; otherwise it falls back to MetMedic.ini
' in the startup folder, creating it empty and logging an alert. Each WriteIni overload turns its
' value into text. Each string read fills a 255-character buffer and keeps only the length the API
' reports. File and directory list reads pass through CompatableSplit, which drops entries that no
' longer exist on disk. The previewer and sub-form helpers build on these single-key calls to
' store whole structures under fixed section and key names.
Option Compare Text

Imports MetMedic
Namespace Global.MetMedic : Public Class ClsIniFile
    ''' <summary>
    ''' Every read and write uses this file, except the External functions. The Path setter replaces
    ''' it without checking that the file exists.
    ''' </summary>
    Private IniPath As String

    Public Declare Ansi Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Int32, ByVal lpFileName As String) As Int32
    Public Declare Ansi Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Int32, ByVal lpFileName As String) As Int32
    Private Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As UInteger, ByVal lpFileName As String) As Int32
    ''' <summary>
    ''' Each WriteIni overload converts its value to a String before this call, so this
    ''' LPStr-marshalled declaration is the one they resolve to.
    ''' </summary>
    Private Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpString As String, ByVal lpFileName As String) As Int32

    ''' <summary>
    ''' Only Location and Size are saved and restored by the sub-form helpers; State is never
    ''' written to the file.
    ''' </summary>
    Public Structure structSubFormProps
        Dim Size As Size
        Dim Location As Point
        Dim State As Integer
    End Structure

    ' load existing ini file
    Public Sub New(Optional ByVal Path As String = "")
        ' An empty or nonexistent path falls through to the default file in the startup folder.
        If System.IO.File.Exists(Path) And Path.Length > 0 Then
            IniPath = Path
        Else
            ' if not found then use this one
            ' create it if it doesn't exist
            IniPath = System.Windows.Forms.Application.StartupPath & "\MetMedic.ini"
            ' File.Create returns an open stream, and closing it at once releases the handle so
            ' the profile API can write to the file later.
            If Not System.IO.File.Exists(IniPath) Then System.IO.File.Create(IniPath).Close()
            Form1.DefInstance.LogEntry("ClsIniFile: Ini file not found.. Created: " & IniPath, True, False, "Alert..")
        End If
    End Sub

    ' change the path of the INI file
    Public Property Path() As String
        Get
            Return IniPath
        End Get
        Set(ByVal Path As String)
            IniPath = Path
        End Set
    End Property

    ''' <summary>
    ''' Splits a stored list of paths and keeps only those that exist as files, or as directories
    ''' when IsDirs is set. Any "|" marks the newer format; otherwise commas are the delimiter.
    ''' Tracing "C:\a|C:\b|": trimming gives "C:\a|C:\b", and the pieces are "C:\a" and then, with
    ''' no delimiter left, "C:\b" up to the end.
    ''' </summary>
    Public Function CompatableSplit(ByVal Inputstring As String, Optional ByVal IsDirs As Boolean = False) As String()
        'This function provides backwards compatability with the old ini file record format
        ' which was comma delimited. Newer file records use vertical lines
        ' and can contain delimited file names with commas!
        Dim Result As Int32
        Dim Delimiter As String
        If Inputstring.IndexOf("|") = -1 Then
            Delimiter = "," 'use old style if necessary
        Else
            Delimiter = "|"
        End If

        Dim Start As Int32, Index As Int32, Pass As Boolean, Items(), StrBuf As String
        ' Strips leading and trailing delimiters so the loop never starts or ends on an empty
        ' piece.
        Inputstring = Inputstring.Trim(CChar(Delimiter))
        ' The string length is an upper bound on the number of pieces, so the array never
        ' overflows inside the loop.
        ReDim Items(Inputstring.Length)
        Do
            Index = Inputstring.IndexOf(Delimiter, Start)
            If Start <> -1 Then
                ' get the separator position
                If Index = -1 Then Index = Inputstring.Length
                StrBuf = Inputstring.Substring(Start, Index - Start) ' extract the path
                If IsDirs Then
                    Pass = System.IO.Directory.Exists(StrBuf) ' make sure file or directory actually exists
                Else
                    Pass = System.IO.File.Exists(StrBuf) ' make sure file or directory actually exists
                End If
                If Pass = True Then ' if so add it
                    Items(Result) = StrBuf
                    Result += 1
                End If
                Start = Index + 1 ' skip over the separator
                ' The loop ends once the last piece has run to the end of the string. For empty
                ' input it runs once on "", which fails the existence test.
                If Index = Inputstring.Length Or Start = Inputstring.Length Then Exit Do 'done with string
            End If
        Loop
        ' Shrinks the array to the kept count; when nothing is kept, Result-1 is -1 and the array
        ' is empty.
        ReDim Preserve Items(Result - 1)
        Return Items
    End Function

    Public Overloads Sub WriteIni(ByVal strGroup As String, ByVal strName As String, ByVal StringToWrite As String)
        ' convert crlf to non crlf ;-)
        MyReplacer(StringToWrite, vbCrLf, "%newline%")
        Result = WritePrivateProfileString(strGroup, strName, StringToWrite, IniPath)
    End Sub

    Public Overloads Sub WriteIni(ByVal strGroup As String, ByVal strName As String, ByVal StringToWrite() As String, Optional ByVal strDelim As String = "|")
        ' The default "|" delimiter matches ReadIniStringArray and the newer format that
        ' CompatableSplit recognises.
        Dim StrBuf As String = Join(StringToWrite, strDelim)
        Result = WritePrivateProfileString(strGroup, strName, StrBuf, IniPath)
    End Sub

    Public Overloads Sub WriteIni(ByVal strGroup As String, ByVal strName As String, ByVal DwordToWrite As Int32)
        Dim StrBuf As String = CStr(DwordToWrite) ' convert to string
        Result = WritePrivateProfileString(strGroup, strName, StrBuf, IniPath)
    End Sub

    Public Overloads Sub WriteIni(ByVal strGroup As String, ByVal strName As String, ByVal BoolToWrite As Boolean)
        ' handle boolean and byte values..  store as string..
        Dim StrBuf As String = BoolToWrite.ToString
        Result = WritePrivateProfileString(strGroup, strName, StrBuf, IniPath)
    End Sub

    Public Overloads Sub WriteIni(ByVal strGroup As String, ByVal strName As String, ByVal ByteToWrite As Byte)
        ' handle boolean and byte values..  store as string..
        Dim StrBuf As String = CStr(CInt(ByteToWrite)) ' convert to string
        Result = WritePrivateProfileString(strGroup, strName, StrBuf, IniPath)
    End Sub

    Public Function ReadIniString(ByVal strGroup As String, ByVal strName As String, Optional ByVal strDefault As String = "") As String
        Dim StrBuf As String
        Dim ReturnedString As String
        ' The API copies at most 254 characters plus a terminator and returns the count copied.
        ' The Substring keeps only those characters, so longer values come back truncated.
        StrBuf = New String(" "c, 255)
        Result = GetPrivateProfileString(strGroup, strName, strDefault, StrBuf, 255, IniPath)
        ReturnedString = StrBuf.Substring(0, Result)
        Return Replace(ReturnedString, "%newline%", vbCrLf)
    End Function

    ' read a string array from the ini file
    Public Function ReadIniStringArray(ByVal strGroup As String, ByVal strName As String, Optional ByVal strDelim As String = "|", Optional ByVal strDefault As String = "") As String()
        Dim StrBuf As String = New String(" "c, 255)
        Result = GetPrivateProfileString(strGroup, strName, strDefault, StrBuf, 255, IniPath)
        ' An empty stored value splits into a single empty string.
        Dim Items As String() = Split(StrBuf.Substring(0, Result), strDelim, , CompareMethod.Text)
        ' An empty array becomes a one-element array holding Nothing, so callers can always index
        ' 0.
        If Items Is Nothing Or Items.length = 0 Then
            ReDim Items(0)
        End If
        Return Items
    End Function


    ' read a string array from the ini file, checks for file existance..
    Public Function ReadIniFileArray(ByVal strGroup As String, ByVal strName As String, Optional ByVal strDefault As String = "") As String()
        Dim StrBuf As String = New String(" "c, 255)
        Result = GetPrivateProfileString(strGroup, strName, strDefault, StrBuf, 255, IniPath)
        ' Comma- or pipe-delimited entries are kept only if the file still exists.
        Dim Items As String() = CompatableSplit(StrBuf.Substring(0, Result))
        If Items Is Nothing Or Items.length = 0 Then
            ReDim Items(0)
        End If
        Return Items
    End Function

    ' read a string array from the ini file, checks for file existance..
    Public Function ReadIniDirArray(ByVal strGroup As String, ByVal strName As String, Optional ByVal strDefault As String = "") As String()
        Dim StrBuf As String = New String(" "c, 255)
        Result = GetPrivateProfileString(strGroup, strName, strDefault, StrBuf, 255, IniPath)
        ' Same as the file list, except that entries are checked as directories.
        Dim Items As String() = CompatableSplit(StrBuf.Substring(0, Result), True)
        If Items Is Nothing Or Items.length = 0 Then
            ReDim Items(0)
        End If
        Return Items
    End Function


    Public Function ReadIniDword(ByVal strGroup As String, ByVal strName As String, Optional ByVal DwordDefault As Int32 = 0) As Int32
        ' The API parses the value as an integer and returns DwordDefault when the key is missing.
        ReadIniDword = GetPrivateProfileInt(strGroup, strName, DwordDefault, IniPath)
    End Function

    Public Function ReadIniBool(ByVal strGroup As String, ByVal strName As String, Optional ByVal BoolDefault As Boolean = True) As Boolean
        Dim StrBuf As String = New String(" "c, 255)
        ' The default is passed as text so that a missing key goes through the same comparison
        ' below.
        Dim Default2 As String = BoolDefault.ToString
        Result = GetPrivateProfileString(strGroup, strName, Default2, StrBuf, 255, IniPath)
        StrBuf = StrBuf.Substring(0, Result)

        ' Only "1" or "true", in any case and ignoring surrounding spaces, give True; any other
        ' text, such as "yes", gives False.
        If StrBuf.Trim.ToLower.Equals("1") Or StrBuf.Trim.ToLower.Equals("true") Then
            Return True
        Else : Return False
        End If
    End Function

    Public Function ReadIniByte(ByVal strGroup As String, ByVal strName As String, Optional ByVal ByteDefault As Byte = 0) As Byte
        ' The Int32 result is narrowed to Byte on return, so a stored value outside 0 to 255
        ' raises an overflow exception.
        Return GetPrivateProfileInt(strGroup, strName, ByteDefault, IniPath)
    End Function


    ' read dword from external ini file
    Public Function ReadIniIntExternal(ByVal strFileName As String, ByVal strGroup As String, ByVal strName As String, Optional ByVal DwordDefault As Int32 = 0) As Int32
        ' Reads from strFileName and leaves IniPath untouched.
        Return GetPrivateProfileInt(strGroup, strName, DwordDefault, strFileName)
    End Function

    ' read string from external ini file
    Public Function ReadIniStringExternal(ByVal strFileName As String, ByVal strGroup As String, ByVal strName As String, Optional ByVal strDefault As String = "") As String
        Dim StrBuf As String = New String(" "c, 255)
        Result = GetPrivateProfileString(strGroup, strName, strDefault, StrBuf, 255, strFileName)
        ' Unlike ReadIniString, this does not turn %newline% back into vbCrLf.
        Return StrBuf.Substring(0, Result)
    End Function

    Public Function ReadIniPreviewer(ByVal intNumber As Int32) As clsPreviewer.structPreviewer
        ' Section numbers are zero-padded to three digits, so 7 becomes "Previewer #007"; numbers
        ' of 1000 and above are left as they are.
        Dim strNumber As String = intNumber.ToString.PadLeft(3, "0")
        Dim strBuf As clsPreviewer.structPreviewer
        ' If any read throws, the fields not yet filled keep their default values and the partly
        ' filled structure is still returned.
        Try
            strBuf.ProgramName = ReadIniString("Previewer #" & strNumber, "ProgramName")
            strBuf.ProgramPath = ReadIniString("Previewer #" & strNumber, "ProgramPath")
            ' A trailing "|" is dropped before splitting, so "txt|log|" gives {"txt","log"} and
            ' not a third empty entry.
            strBuf.Extensions = Split(ReadIniString("Previewer #" & strNumber, "Extensions").TrimEnd("|"c), "|", , CompareMethod.Text)
            strBuf.Command = ReadIniString("Previewer #" & strNumber, "Command")
            strBuf.Comment = ReadIniString("Previewer #" & strNumber, "Comment")
        Catch
        End Try
        Return strBuf
    End Function

    Public Sub WriteIniPreviewer(ByVal intNumber As Int32, ByVal strPreviewer As clsPreviewer.structPreviewer)
        Dim strNumber As String = intNumber.ToString.PadLeft(3, "0")
        WriteIni("Previewer #" & strNumber, "ProgramName", strPreviewer.ProgramName)
        WriteIni("Previewer #" & strNumber, "ProgramPath", strPreviewer.ProgramPath)
        ' Joined with "|" to match the split in ReadIniPreviewer.
        WriteIni("Previewer #" & strNumber, "Extensions", Join(strPreviewer.Extensions, "|"))
        WriteIni("Previewer #" & strNumber, "Command", strPreviewer.Command)
        WriteIni("Previewer #" & strNumber, "Comment", strPreviewer.Comment)
    End Sub

    ' write the location and size of a sub window..
    Public Sub WriteIniSubForm(ByVal strGroup As String, ByVal StrName As String, ByVal strSubWindowDetails As structSubFormProps)
        ' Saved as "X|Y|Width|Height"; for example, location (10,20) and size 300x200 become
        ' "10|20|300|200".
        Me.WriteIni(strGroup, StrName, strSubWindowDetails.Location.X.ToString + "|" + strSubWindowDetails.Location.Y.ToString + "|" + strSubWindowDetails.Size.Width.ToString + "|" + strSubWindowDetails.Size.Height.ToString)
    End Sub

    ' read the location and size of a sub window..
    Public Sub ReadIniSubForm(ByVal strGroup As String, ByVal StrName As String, ByRef frmSubWindow As structSubFormProps)
        Dim strBuf As String = ReadIniString(strGroup, StrName)
        ' A missing or empty key leaves the caller's ByRef structure unchanged.
        If strBuf = Nothing Then Exit Sub
        If strBuf.Length = 0 Then Exit Sub
        ' At least four fields are expected: fewer raise an index exception, and non-numeric text
        ' makes CInt throw.
        Dim x As String() = strBuf.Split("|"c)
        frmSubWindow.Location.X = CInt(x(0))
        frmSubWindow.Location.Y = CInt(x(1))
        frmSubWindow.Size.Width = CInt(x(2))
        frmSubWindow.Size.Height = CInt(x(3))
    End Sub
End Class
End Namespace
