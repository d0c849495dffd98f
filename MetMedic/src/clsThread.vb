Public Class clsThread

    'This threading class contains the framework to run Subs/Functions in
    '   threads.

    Dim clsThred As System.Threading.Thread
    Dim clsHttpUrl As String
    Dim clsDownloadedData As String


    ''' <summary>
    ''' Threads made here get no Name; only the URL constructor sets one.
    ''' </summary>
    Public Sub New(ByVal ProcAddress As System.Threading.ThreadStart)
        clsThred = New System.Threading.Thread(ProcAddress)
    End Sub

    Public Sub New(ByVal HttpUrl As String)
        'create a new thread based on a httprequest..
        'this constructor is for downloading data from web.
        clsHttpUrl = HttpUrl

        'Set us up the thred!
        clsThred = New System.Threading.Thread(AddressOf DownloadFromWeb)
        clsThred.Name = "MetMedic_clsThread"
    End Sub

    ''' <summary>
    ''' A Thread can be started only once, so a second call throws ThreadStateException.
    ''' </summary>
    Public Sub StartThread()
        'start the thread!
        clsThred.Start()
    End Sub

    Public Sub StopThread()
    End Sub

    Public Function GetState() As System.Threading.ThreadState
        'just return it..
        Return clsThred.ThreadState()
    End Function

    ''' <summary>
    ''' This stays Nothing until a download succeeds and after any failure, so check GetState before
    ''' reading it.
    ''' </summary>
    Public ReadOnly Property DownloadedData() As String
        Get
            Return clsDownloadedData
        End Get
    End Property

    'These functions are just special little subs that are for certain special
    '  applications of this stupid class..

    Private Sub DownloadFromWeb()
        'For now this code is only written to handle text..
        Dim data() As Byte
        Dim client As System.Net.WebClient
        Dim expt As System.Net.WebException
        Dim et As System.Exception
        Try
            Form1.DefInstance.LogEntry("clsThread: Downloading " & clsHttpUrl, True, False, "Alert..")
            client = New System.Net.WebClient

            data = client.DownloadData(clsHttpUrl)
            ' ASCII decoding turns every byte above 127 into "?", so non-ASCII text is lost.
            clsDownloadedData = System.Text.Encoding.ASCII.GetString(data)
        Catch expt
            Form1.DefInstance.LogEntry("clsThread: There was an internet error, could not access the url. It or the internet might be down.", True, False, "Alert..")
        Catch et
            Form1.DefInstance.LogEntry("clsThread: There was an error of some kind, looks like this: " & et.ToString, True, False, "Alert..")
        End Try

        'At the end of the checkversion subroutine, die...
        Form1.DefInstance.LogEntry("CheckVersionThread: End of checking procedure.. Suspending thread (me) now..", True, False, "Alert..")
        clsThred.Abort()
    End Sub


End Class
