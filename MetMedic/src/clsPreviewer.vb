Imports System.IO

''' <summary>
''' Keeps the external preview programs in an ArrayList of structPreviewer. ProgramName is the key
''' used by Add, Replace, Remove and the lookups.
''' </summary>
Public Class clsPreviewer
    'handles the file previewers..
    '----------------------------------------------------------------------
    '1) stores them in MetMedic.ini
    'eg
    '[FilePreviewers]
    '1=mpc|avi,mpe,mp3,mid|-async "%file%"|c:\mpc.exe
    '2=vlc|avi,mpe,mp3,mid,mjpeg,mjpg|--flags -async "%file%"|c:\vlc.exe
    '----------------------------------------------------------------------
    '2) loads them from MetMedic.ini
    '----------------------------------------------------------------------
    '3) offers an UI... ie? not this class
    '----------------------------------------------------------------------

    Private PreviewerList As New System.Collections.ArrayList

    Public Structure structPreviewer
        Public ProgramName As String
        Public ProgramPath As String
        Public Command As String
        Public Extensions() As String
        Public Comment As String
    End Structure

    Public Sub Add(ByVal IniString As String)
        'takes the ["|" delimeted array] text from the file and adds it
        Dim tmp() As String
        tmp = IniString.Split("|"c)
    End Sub

    ''' <summary>
    ''' Names are compared with String.Equals, which is case sensitive, so "VLC" and "vlc" count as
    ''' different entries.
    ''' </summary>
    Public Function Add(ByVal PreviewertoAdd As structPreviewer) As Boolean
        'same as above but structure based. will ignore/issue an alert on dupes.
        'dupe being defined as the same prog name
        If GetIndexfromName(PreviewertoAdd.ProgramName) > -1 Then
            Form1.DefInstance.LogEntry("clsPreviewer.Add: Entry with program name already exists. This must be unique.", True, False, "Alert..")
            Return False
        End If
        PreviewerList.Add(PreviewertoAdd)
        Return True
    End Function

    ''' <summary>
    ''' When no entry has this name, the previewer is appended instead, so Replace never drops the
    ''' new entry.
    ''' </summary>
    Public Sub Replace(ByVal PreviewertoAdd As structPreviewer)
        'replaces the entry with same programname, or issue an alert
        Dim Index As Integer
        Index = GetIndexfromName(PreviewertoAdd.ProgramName)
        If Index > -1 Then
            PreviewerList(Index) = PreviewertoAdd
        Else
            Form1.DefInstance.LogEntry("clsPreviewer.Add: Odd, cant find the entry to replace.. Will add.", True, False, "Alert..")
            PreviewerList.Add(PreviewertoAdd)
        End If
    End Sub

    Public Sub Remove(ByVal ProgramName As String)
        'should just remove the entry with the same programname
        Dim Index As Integer
        Index = GetIndexfromName(ProgramName)
        If Index > -1 Then
            PreviewerList.RemoveAt(Index)
        Else
            Form1.DefInstance.LogEntry("clsPreviewer.Remove: Odd, cant find the entry to remove.", True, False, "Alert..")
        End If
    End Sub

    ''' <summary>
    ''' Returns the index of the first entry with this name, or -1. ProgramName must not be Nothing
    ''' because Equals is called on it.
    ''' </summary>
    Public Function GetIndexfromName(ByVal ProgramName As String) As Integer
        Dim count As Integer

        For count = 0 To PreviewerList.Count - 1
            If ProgramName.Equals(PreviewerList(count).programname) Then
                Return count
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Column order is name, extensions joined by ",", command, path, whether the program file
    ''' exists as "True" or "False", and comment. Tag holds the name for lookups by GetIndexfromName
    ''' or GetStructByName.
    ''' </summary>
    Public Function GetListviewItem(ByVal ListIndex As Integer) As ListViewItem
        Dim LvItem As ListViewItem
        Dim Cstruct As structPreviewer

        LvItem = New ListViewItem
        Cstruct = CType(PreviewerList(ListIndex), structPreviewer)

        LvItem.Text = Cstruct.ProgramName
        LvItem.SubItems.Add(Join(Cstruct.Extensions, ","))
        LvItem.SubItems.Add(Cstruct.Command)
        LvItem.SubItems.Add(Cstruct.ProgramPath)
        LvItem.SubItems.Add(File.Exists(Cstruct.ProgramPath).ToString)
        LvItem.SubItems.Add(Cstruct.Comment)
        LvItem.Tag = Cstruct.ProgramName

        Return LvItem
    End Function

    ''' <summary>
    ''' The extension is trimmed, stripped of a leading "." and lowercased before matching. For
    ''' example, " .AVI" matches a stored "avi", so stored extensions must be lowercase and without
    ''' a dot.
    ''' </summary>
    Public Function GetMenuItemArray(ByVal Extension As String) As System.Windows.Forms.MenuItem()
        'returns an array of menuitems .. to make a popup list for a file.. (in FilePopups())
        Dim count As Integer
        Dim MenuCount As Integer
        Dim Menus() As System.Windows.Forms.MenuItem
        Dim Cstruct As structPreviewer

        count = 0
        MenuCount = 0

        ' The upper bound equals Count, giving one more slot than there are previewers. It is cut
        ' down after the loop.
        ReDim Menus(PreviewerList.Count)

        For count = 0 To PreviewerList.Count - 1
            'look for the extension in any of the previewers
            'if its there.. put it in the array
            If Array.IndexOf(PreviewerList(count).extensions, Extension.Trim.TrimStart("."c).ToLower) > -1 Then
                Cstruct = CType(PreviewerList(count), structPreviewer)

                Menus(MenuCount) = New System.Windows.Forms.MenuItem
                Menus(MenuCount).Text = Cstruct.ProgramName

                'disable it if the program isnt there..
                If Not File.Exists(Cstruct.ProgramPath) Then Menus(MenuCount).Enabled = False

                MenuCount = MenuCount + 1
            End If
        Next count

        ' With no matches MenuCount becomes -1, and ReDim to -1 returns an empty array rather than
        ' Nothing.
        MenuCount = MenuCount - 1
        ReDim Preserve Menus(MenuCount)
        Return Menus
    End Function

    ''' <summary>
    ''' The loop runs to ListCount, the last index. When no name matches, a default structure with
    ''' all fields Nothing is returned.
    ''' </summary>
    Public Function GetStructByName(ByVal ProgramName As String) As structPreviewer
        'gets a struct from a prog name
        Dim count As Integer
        'search thru and get the matching one.
        For count = 0 To ListCount
            If PreviewerList(count).programname.Equals(ProgramName) Then
                Return CType(PreviewerList(count), structPreviewer)
            End If
        Next count
        Return Nothing

    End Function

    ''' <summary>
    ''' Valid indexes are 0 to ListCount. Any other index returns a default structure with all
    ''' fields Nothing.
    ''' </summary>
    Default Public ReadOnly Property Items(ByVal DatabaseId As Integer) As structPreviewer
        Get
            'return the code at this 'index'..
            If DatabaseId >= 0 And DatabaseId <= ListCount Then
                Return CType(PreviewerList(DatabaseId), structPreviewer)
            End If
        End Get
    End Property

    Public ReadOnly Property ItemCount() As Integer
        Get
            Return PreviewerList.Count
        End Get
    End Property

    ''' <summary>
    ''' This is the last valid index, one less than ItemCount, and -1 when the list is empty.
    ''' </summary>
    Public ReadOnly Property ListCount() As Integer
        Get
            Return PreviewerList.Count - 1
        End Get
    End Property

End Class
