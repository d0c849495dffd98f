' Runs a background hashing thread from a progress window and shows its progress. Load creates the
' CrcCheck thread on ProcessCheckSum and sets CrcThreadStatus to 0. The start button launches the
' thread and enables Timer1. The timer then polls CrcThreadStatus and the CrcStat counters, which
' are shared with the worker, to refresh the text boxes. When the status reads 2 it stops the
' thread and writes the hash set. Closing aborts the thread and saves the window geometry in
' FrmDetailsChecksum, which the next Load reads back.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Threading

Friend Class clsFrmChecksum

    ''' <summary>
    ''' AutoMatic makes Load press Start itself and makes the timer close the form once hashing is
    ''' done; Selected sets CrcSelected to True at start.
    ''' </summary>
    Public Sub New(Optional ByVal AutoMatic As Boolean = False, _
                   Optional ByVal Selected As Boolean = False)
        MyBase.New()
        ' Only one instance becomes the default: the one the DefInstance getter is building, or
        ' the first instance when this form's type declares the program's entry point.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' Any exception from the reflection lookup is swallowed, so construction always
                ' continues.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If

        ' The flags are stored before InitializeComponent, so they are already set when Load reads
        ' them.
        FlgAutoMatic = AutoMatic
        FlgSelected = Selected
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private FlgAutoMatic As Boolean = False
    Private FlgSelected As Boolean = False
    Private WaitingCounter As Integer

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As clsFrmChecksum
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Lazily builds a new form when none exists or the old one is disposed;
    ''' m_InitializingDefInstance tells the constructor to register itself as the default.
    ''' </summary>
    Public Shared Property DefInstance() As clsFrmChecksum
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New clsFrmChecksum
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As clsFrmChecksum)
            m_vb6FormDefInstance = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' One button drives the states: at 0 it starts the thread, at 1 it requests a cancel by
    ''' setting 3, and at 2 or 3 it resets to 0 and closes the form.
    ''' </summary>
    Private Sub BtnStartStop_Click(ByVal eventSender As System.Object, _
                                   ByVal eventArgs As System.EventArgs) _
            Handles BtnStartStop.Click
        If IniVerbose = True Then Form1.DefInstance.LogEntry("FrmChecksum.BtnStartStop_Click: CrcThreadStatus: " & CrcThreadStatus.ToString & ", " & CrcCheck.ThreadState.ToString, True, False, "Alert..")

        Select Case CrcThreadStatus
            Case 0
                BtnStartStop.Text = "Cancel"
                If FlgSelected = True Then
                    CrcSelected = True
                Else
                    CrcSelected = False
                End If
                ' The timer is enabled before the thread starts, so polling covers the whole run.
                Timer1.Enabled = True
                CrcCheck.Name = "Crc_Thread_MetMedic"
                CrcCheck.Start()
                If IniVerbose = True Then Form1.DefInstance.LogEntry("FrmChecksum: Thread Started. State: " & CrcCheck.ThreadState.ToString, True, False, "Alert..")
            Case 1
                ' Timer1_Tick has no branch for 3, so the figures stop refreshing while the cancel
                ' is pending; a second click closes the form, and the Closing handler aborts the
                ' thread.
                CrcThreadStatus = 3
                TxtLog.Text = TxtLog.Text & "Cancel pending." & vbNewLine
            Case 2, 3
                CrcThreadStatus = 0
                Me.Close()
        End Select
    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, _
                            ByVal eventArgs As System.EventArgs) _
            Handles Timer1.Tick
        ' Reading Priority of a thread that is no longer alive throws ThreadStateException, so the
        ' fallback shows the state alone.
        Try
            TxtThreadStatus.Text = "Thread Status: " & CrcCheck.ThreadState.ToString & ", " & CrcCheck.Priority.ToString
        Catch
            TxtThreadStatus.Text = "Thread Status: " & CrcCheck.ThreadState.ToString
        End Try
        DoEvnts()
        Select Case CrcThreadStatus
            Case 0 'Waiting to start
                TxtLog.Text = TxtLog.Text & "Waiting for thread.." & vbNewLine
            Case 1 'Processing

                TxtFilesProcessed.Text = CrcStatFileCount.ToString
                ' The time check avoids dividing by zero; for example, 52428800 bytes in 2500 ms
                ' shows 2.5s and 50 / 2.5 = 20 MB/s.
                If CrcStatTimeC > 0 Then
                    TxtCrcData.Text = Format_Number(CrcStatBytesC, 0) & " Bytes."
                    TxtCrcTime.Text = CStr(Math.Round((CrcStatTimeC / 1000), 2)) & "s."
                    TxtCrcRate.Text = CStr(Math.Round((CrcStatBytesC / 1048576) / (CrcStatTimeC / 1000), 2)) _
                                & " MB/s"
                Else
                    TxtCrcData.Text = "-"
                    TxtCrcTime.Text = "-"
                    TxtCrcRate.Text = "-"
                End If

                ' Same calculation for the MD5 counters, with its own zero-time guard.
                If CrcStatTimeM > 0 Then
                    TxtMd5Data.Text = Format_Number(CrcStatBytesM, 0) & " Bytes."
                    TxtMd5Time.Text = CStr(Math.Round((CrcStatTimeM / 1000), 2)) & "s."
                    TxtMd5Rate.Text = CStr(Math.Round((CrcStatBytesM / 1048576) / (CrcStatTimeM / 1000), 2)) _
                                & " MB/s"
                Else
                    TxtMd5Data.Text = "-"
                    TxtMd5Time.Text = "-"
                    TxtMd5Rate.Text = "-"
                End If
            Case 2 'Done
                ' The timer is stopped first so later ticks cannot repeat this completion branch.
                Timer1.Enabled = False
                ' Abort throws on a suspended thread, so a thread paused from the track bar is
                ' resumed first.
                If CrcCheck.ThreadState = ThreadState.Suspended Then
                    CrcCheck.Resume()
                End If
                CrcCheck.Abort()
                If IniVerbose = True Then Form1.DefInstance.LogEntry("FrmChecksum: Thread stopped. Current state: " & CrcCheck.ThreadState.ToString, True, False, "Alert..")
                Try
                    TxtThreadStatus.Text = "Thread Status: " & CrcCheck.ThreadState.ToString & ", " & CrcCheck.Priority.ToString
                Catch
                    TxtThreadStatus.Text = "Thread Status: " & CrcCheck.ThreadState.ToString
                End Try
                ' With no files counted, nothing is written; otherwise manual mode also refreshes
                ' Form1's list before WriteHashSet runs.
                If CrcStatFileCount > 0 Then
                    If Not FlgAutoMatic Then
                        Form1.DefInstance.StatusBar1.Panels(0).Text = "Updating listview.."
                        Form1.DefInstance.BtnKnownPopulateList()
                    End If
                    WriteHashSet()
                End If
                TxtLog.Text = TxtLog.Text & "Done." & vbNewLine
                BtnStartStop.Text = "Done."
                ' In automatic mode the form closes itself, which runs the Closing handler.
                If FlgAutoMatic = True Then
                    Me.Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Only acts while the status is 1. Position 1 suspends the thread; positions 2 to 5 resume it
    ''' and set Lowest through AboveNormal; 6 asks before setting Highest; any other value sets
    ''' Normal.
    ''' </summary>
    Private Sub TrkThreadPriority_Scroll(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) _
                    Handles TrkThreadPriority.Scroll
        If CrcThreadStatus <> 1 Then Exit Sub
        Select Case TrkThreadPriority.Value
            Case 1
                CrcCheck.Suspend()
            Case 2
                If CrcCheck.ThreadState = ThreadState.Suspended Then
                    CrcCheck.Resume()
                End If
                CrcCheck.Priority = ThreadPriority.Lowest
            Case 3
                If CrcCheck.ThreadState = ThreadState.Suspended Then
                    CrcCheck.Resume()
                End If
                CrcCheck.Priority = ThreadPriority.BelowNormal
            Case 4
                If CrcCheck.ThreadState = ThreadState.Suspended Then
                    CrcCheck.Resume()
                End If
                CrcCheck.Priority = ThreadPriority.Normal
            Case 5
                If CrcCheck.ThreadState = ThreadState.Suspended Then
                    CrcCheck.Resume()
                End If
                CrcCheck.Priority = ThreadPriority.AboveNormal
            Case 6
                If CrcCheck.ThreadState = ThreadState.Suspended Then
                    CrcCheck.Resume()
                End If
                Result = MessageBox.Show("This is a very bad thing to do. It will leave your system in a state which it will not respond until the hashing will finish." & vbNewLine & _
                                "Want to continue?", "Very dangerous!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                ' Answering No leaves the priority unchanged, but the thread has already been
                ' resumed.
                If Result = DialogResult.Yes Then
                    CrcCheck.Priority = ThreadPriority.Highest
                End If
            Case Else
                If CrcCheck.ThreadState = ThreadState.Suspended Then
                    CrcCheck.Resume()
                End If
                CrcCheck.Priority = ThreadPriority.Normal
        End Select
        If IniVerbose = True Then Form1.DefInstance.LogEntry("FrmChecksum: Thread Priority changed to :" & CrcCheck.Priority.ToString, True, False, "Alert..")
    End Sub

    Private Sub Form2_Close(ByVal sender As System.Object, _
                            ByVal e As System.ComponentModel.CancelEventArgs) _
            Handles Me.Closing
        ' Setting 2 marks the run as finished in the shared status, and disabling the timer keeps
        ' its completion branch from running again during shutdown.
        CrcThreadStatus = 2
        Timer1.Enabled = False
        If CrcCheck.ThreadState = ThreadState.Suspended Then
            CrcCheck.Resume()
        End If
        ' Only a thread whose state is exactly Running is aborted here.
        If CrcCheck.ThreadState = ThreadState.Running Then
            CrcCheck.Abort()
        End If
        ' CrcCheck is cleared so the next Load builds a fresh thread, since a Thread object cannot
        ' be started twice.
        CrcCheck = Nothing
        ' The size and location saved here are restored by the Load handler.
        FrmDetailsChecksum.Size = Size
        FrmDetailsChecksum.Location = Location
    End Sub


    Private Sub clsFrmChecksum_Load(ByVal sender As Object, _
                                    ByVal e As EventArgs) _
            Handles MyBase.Load
        ' A zero size or location counts as never saved, so the designer defaults stay in place.
        If FrmDetailsChecksum.Size <> New Size(0, 0) Then
            Size = FrmDetailsChecksum.Size
        End If
        If FrmDetailsChecksum.Location <> New Point(0, 0) Then
            Location = FrmDetailsChecksum.Location
        End If
        ' Each Load makes a new thread and resets the status to 0, so the button's first click
        ' takes the start branch.
        CrcCheck = New Thread(AddressOf ProcessCheckSum)
        CrcThreadStatus = 0
        If FlgSelected = True Then
            TxtLog.Text = TxtLog.Text & "Selected Items will be processed only." & vbNewLine
        End If
        If FlgAutoMatic = True Then
            TxtLog.Text = TxtLog.Text & "Automatic mode enabled." & vbNewLine
            ' Automatic mode calls the click handler directly, with status 0, so hashing starts
            ' without user input.
            BtnStartStop_Click(New Object, New EventArgs)
        End If
    End Sub

    Private Sub TxtThreadStatus_TextChanged(ByVal sender As Object, _
                                            ByVal e As EventArgs) _
        Handles TxtThreadStatus.DoubleClick
        ' Double-clicking shows the bare thread state, without the priority that the timer
        ' appends.
        TxtThreadStatus.Text = CrcCheck.ThreadState.ToString
    End Sub
End Class
