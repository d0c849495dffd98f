Option Strict On
Option Explicit On 
Imports System.Net
Imports System.Text
Imports System.IO

Public Class frmReleases
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Code For Url Reader "
    Private ThreadClass As clsThread 'Objects for threading
    Private ThreadTimer As Timer
    Private ThreadHttpUrl As String
    Private ThreadPageData As String
    Private ThreadLocalPath As String
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim StartDownload As Boolean
        Dim GetRemote As Boolean
        Dim strUrl As String = TxtPath.Text
        Dim strUrlData As String
        Dim DotIdx As Integer
        Dim strFileLocal As String
        Dim datLastWrite As DateTime

        ' Text starting with "-" is the prompt text or a group node from the tree, so there is no
        ' address to load.
        If strUrl.StartsWith("-") Then Exit Sub

        ' Button1 is enabled again in PopulateWindow, which also runs after a background
        ' download finishes, or when loading fails below.
        Button1.Enabled = False

        Try

            'Clean out url... Explaination: urls follow a quoted title in the format: "sometext" http://www.sitehere.com
            'So if we start looking for the closing quote after the first character we find the http text
            strUrl = strUrl.Trim
            DotIdx = strUrl.IndexOf("""", 1) + 1
            If DotIdx > 0 Then
                strUrl = strUrl.Substring(DotIdx, strUrl.Length - DotIdx)
                strUrl = strUrl.Trim
            End If

            If IniVerbose Then Form1.DefInstance.LogEntry("FrmRelease: Pasring entered url to find .rdf filename", True, False, "Alert..")

            'Setup local filename
            strFileLocal = strUrl.Replace(":", "_").Replace("/", "_").Replace("?", "_")
            If Not Directory.Exists(Application.StartupPath & "\News") Then
                Directory.CreateDirectory(Application.StartupPath & "\News")
            End If
            strFileLocal = Application.StartupPath & "\News\" & strFileLocal
            ' PopulateWindow writes the downloaded copy to this path, so it must be set before the
            ' download starts.
            ThreadLocalPath = strFileLocal

            'Figure out if we should use the local copy, or download a new one
            If File.Exists(strFileLocal) Then
                If IniVerbose Then Form1.DefInstance.LogEntry("FrmRelease: Local copy of the file found: " & strFileLocal, True, False, "Alert..")
                'The file exists, check how long it has been since the file was written to disk
                datLastWrite = File.GetCreationTime(strFileLocal)
                ' The age is measured from the file's creation time.
                Dim tspAge As TimeSpan = DateTime.Now.Subtract(datLastWrite)

                If tspAge.TotalHours >= 2 Then
                    If IniVerbose Then Form1.DefInstance.LogEntry("FrmRelease: Local copy of " & strUrl & " is over 2 hours old.. Will re-download.", True, False, "Alert..")
                    GetRemote = True 'Local file is over 2 hours old.. try to re-download it
                    StartDownload = True
                End If
                ' An empty cached file is fetched again whatever its age.
                If FileLen(strFileLocal) = 0 Then
                    GetRemote = True 'Local file exists, but its size is zero.. try to re-download it
                    StartDownload = True
                    If IniVerbose Then Form1.DefInstance.LogEntry("FrmRelease: Local copy of " & strUrl & " is empty.. Will re-download.", True, False, "Alert..")
                End If
            Else
                If IniVerbose Then Form1.DefInstance.LogEntry("FrmRelease: No local copy of " & strUrl & " found. Will download.", True, False, "Alert..")
                GetRemote = True 'No local copy of the file
                StartDownload = True
            End If

            If GetRemote = True Then 'Get a copy from the internet
                'Using Threading in here** Yahoo .rdf returned some weird data to the form when accessing it twice at once

                'Use timer.timer to keep checking for thread status, when it detects a thread's done, it performs the action.
                ThreadTimer = New Timer
                ' Tick is raised on the form's thread, so the handler can update controls. The
                ' timer checks the download once a second.
                AddHandler ThreadTimer.Tick, AddressOf Me.ThreadTimer_Tick
                ThreadTimer.Interval = 1000
                ThreadTimer.Start()

                'Use threading to create a new thread to browse the internet
                ThreadHttpUrl = strUrl
                ThreadClass = New clsThread(strUrl)
                ThreadClass.StartThread()
            Else

                'Use local copy of the file
                Dim reader As StreamReader

                If IniVerbose Then Form1.DefInstance.LogEntry("FrmRelease: Loading local copy of " & strUrl, True, False, "Alert..")
                reader = New StreamReader(strFileLocal)
                strUrlData = reader.ReadToEnd
                reader.Close()
                PopulateWindow(strUrl, strUrlData)
            End If
        Catch ex As Exception
            Form1.DefInstance.LogEntry("FrmRelease: Error loading " & strUrl & ". Details: " & ex.Message, True, False, "Alert..")
            Button1.Enabled = True
        End Try
    End Sub

    Private Sub PopulateWindow(ByVal HttpUrl As String, ByVal PageData As String, Optional ByVal WriteLocal As Boolean = False)
        Dim Msg As String
        Dim CharIdx As Integer
        Dim CharEndIdx As Integer
        Dim CharKey As String
        Dim CharKeyChar As Char
        Dim CharCode As Integer
        Dim ItemIdx As Integer
        Dim Title As String
        Dim Link As String
        Dim NewItem As ListViewItem

        ' In VB, comparing a string to Nothing is also true for "", so an empty download counts as
        ' a failure and the window is left as it was.
        If PageData = Nothing Then
            Form1.DefInstance.LogEntry("FrmRelease: Error downloading " & HttpUrl, True, False, "Alert..")
            Button1.Enabled = True
            Exit Sub
        End If

        'If WriteLocal is set, make a local copy of the file in the News folder.
        'This is so we can read the rdf file at our own option and leave the web traffic lower.
        If WriteLocal = True Then
            Dim writer As StreamWriter
            If File.Exists(ThreadLocalPath) Then
                If IniVerbose Then Form1.DefInstance.LogEntry("FrmRelease: Deleting local copy of " & ThreadLocalPath & ". Will write downloaded version.", True, False, "Alert..")
                File.Delete(ThreadLocalPath)
            End If
            If IniVerbose Then Form1.DefInstance.LogEntry("FrmRelease: Saving downloaded file to local copy of " & ThreadLocalPath & ".", True, False, "Alert..")
            writer = New StreamWriter(ThreadLocalPath)
            writer.Write(PageData)
            writer.Close()
        End If

        ListView1.Items.Clear()

        'VB.Net bug... why does "&#8211;" turn into "â€“".... TroubleShooting:
        '	Textboxes show &#8211; correctly, whereas regular labels(containers) show â€“
        'No idea what the hell this text is, so I'm just going to reformat it by hand.
        'Perhaps it's a VB.Net bug, quite silly if it is.
        CharIdx = 1
        ' This replaces decimal character references with their character, e.g. "&#8211;" becomes
        ' ChrW(8211). References that cannot be read are left as they are. Afterwards the search
        ' continues just after the current position.
        Do
            CharIdx = PageData.IndexOf("&#", CharIdx)
            If CharIdx > -1 Then
                CharEndIdx = PageData.IndexOf(";", CharIdx)
                If CharEndIdx > -1 AndAlso Integer.TryParse(PageData.Substring(CharIdx + 2, CharEndIdx - (CharIdx + 2)), CharCode) AndAlso CharCode >= 0 AndAlso CharCode <= 65535 Then
                    CharKey = PageData.Substring(CharIdx, (CharEndIdx + 1) - CharIdx)
                    CharKeyChar = ChrW(CharCode)
                    PageData = PageData.Remove(CharIdx, CharKey.Length)
                    PageData = PageData.Insert(CharIdx, CharKeyChar)
                End If
                CharIdx = CharIdx + 1
            End If
        Loop Until CharIdx = -1

        'Fix standard html bug of &amp; and &quot;
        PageData = PageData.Replace("&amp;", "&").Replace("&quot;", """")

        'One entry on the replace function sucked for this.. Seems to work well enough.

        'Extract Title and Link from the main window.
        ItemIdx = 1
        ' ItemIdx is shared. The channel title, link and description are read in this order, and
        ' the item loop then continues after the channel description.
        If ExtractElement(PageData, ItemIdx, "title", Title) Then LblTitle.Text = Title
        If ExtractElement(PageData, ItemIdx, "link", Title) Then LnkLink.Text = Title
        If ExtractElement(PageData, ItemIdx, "description", Title) Then LblDescription.Text = Title

        'Stuff all news entries into the listbox.
        While ExtractEntry(PageData, ItemIdx, Title, Link)
            NewItem = New ListViewItem
            NewItem.Text = Title
            NewItem.SubItems.Add(Link)
            ListView1.Items.Add(NewItem)
        End While
        Button1.Enabled = True
    End Sub

    Private Sub ThreadTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.DefInstance.LogEntry("ThreadTimer_Tick: " & ThreadClass.GetState.ToString, True, False, "Alert..")
        ' The download result is read only after the worker thread has stopped. The worker aborts
        ' itself at its end, so Stopped may come with AbortRequested.
        If (ThreadClass.GetState And System.Threading.ThreadState.Stopped) = System.Threading.ThreadState.Stopped Then
            ThreadTimer.Stop()
            ThreadTimer.Dispose()
            PopulateWindow(ThreadHttpUrl, ThreadClass.DownloadedData, True)
            ThreadClass = Nothing
        End If
    End Sub

    Private Function ExtractEntry(ByVal FileStream As String, ByRef Position As Integer, ByRef Title As String, ByRef Link As String) As Boolean

        ' An entry needs a title followed by a link. The first one that is missing ends the list.
        If ExtractElement(FileStream, Position, "title", Title) = False Then Return False
        If ExtractElement(FileStream, Position, "link", Link) = False Then Return False
        Return True
    End Function

    Private Function ExtractElement(ByVal FileStream As String, ByRef Position As Integer, ByVal TagName As String, ByRef TagData As String) As Boolean
        Dim StartPos As Integer
        Dim StartHead As Integer
        Dim EndHead As Integer
        Try
            StartPos = Position
            ' Only plain tags such as "<title>" match. A tag with attributes is not found.
            StartHead = FileStream.IndexOf("<" & TagName & ">", StartPos)
            If StartHead = -1 Then
                'End of file
                Return False
            End If
            EndHead = FileStream.IndexOf("</" & TagName & ">", StartHead)
            If EndHead = -1 Then
                'End of file
                Return False
            End If

            ' For "<title>Ab</title>" at 0 with TagName "title" (5 chars), the data starts at 7
            ' and EndHead is 9, giving "Ab". Position becomes 16, the closing ">" of the end tag.
            TagData = FileStream.Substring(StartHead + TagName.Length + 2, EndHead - (StartHead + TagName.Length + 2))
            Position = EndHead + TagName.Length + 2
        Catch
            Return False
        End Try
        Return True
    End Function

    Private Sub LnkLink_LinkClicked( _
        ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
        Handles LnkLink.LinkClicked
        Try
            OpenWebLink(LnkLink.Text)
        Catch
        End Try
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListView1.DoubleClick
        Try
            ' If no item has focus, FocusedItem is Nothing, and the resulting exception is caught
            ' here.
            OpenWebLink(ListView1.FocusedItem.SubItems(1).Text)
        Catch
        End Try
    End Sub

    Private Shared Sub OpenWebLink(ByVal Link As String)
        Dim LinkUri As Uri = Nothing
        If Link Is Nothing Then Exit Sub
        ' Only absolute http and https addresses are passed to the shell. Anything else is
        ' ignored.
        If Uri.TryCreate(Link.Trim, UriKind.Absolute, LinkUri) AndAlso _
            (LinkUri.Scheme = Uri.UriSchemeHttp OrElse LinkUri.Scheme = Uri.UriSchemeHttps) Then
            System.Diagnostics.Process.Start(LinkUri.AbsoluteUri)
        End If
    End Sub

    Private Function GetFromWeb(ByVal strUrl As String, ByRef UrlData As String) As Boolean
        Dim objWc As WebClient
        Dim btSiteData As Byte()
        Try
            objWc = New WebClient
            btSiteData = objWc.DownloadData(strUrl)
            ' Encoding.ASCII turns every byte above 127 into "?".
            UrlData = Encoding.ASCII.GetString(btSiteData)
            Return True
        Catch ex As System.Net.WebException
            Form1.DefInstance.LogEntry("frmRelease: There was an internet error, could not access the page.", True, False, "Alert..")
            Return False
        Catch ex As Exception
            Form1.DefInstance.LogEntry("frmRelease: There was an error of some kind. Details: " & ex.ToString, True, False, "Alert..")
            Return False
        End Try
    End Function
#End Region

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' The node text is the quoted title plus the address. Button1_Click strips the title.
        TxtPath.Text = e.Node.Text
    End Sub

    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        ' A double click takes the same path as the Go! button, using the address that AfterSelect
        ' put in TxtPath.
        If Not Button1.Enabled Then Exit Sub
        Button1_Click(New Object, New System.EventArgs)
    End Sub
End Class
