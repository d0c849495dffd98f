' Shows the program's about box, restoring its size and position from FrmDetailsAbout on load and
' saving them back on close. Loading also fills the text box from readme.txt, reads an embedded
' wave resource into a byte array for later playback, and opens a frmBug window on about one load
' in five. The link handlers start external handlers for a web page, the licence file and an IRC
' channel, and report failures through Form1.DefInstance.LogEntry. The version check starts a
' one-second timer whose Tick runs CheckVersionThread, plus a background thread running
' CheckVersion. While IsCheckingVersion is True, the Closing handler cancels every close.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Math
Imports System.Threading

Partial Friend Class clsfrmAbout
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True when a version check starts. The Closing handler then refuses to close the form.
    ''' </summary>
    Public IsCheckingVersion As Boolean = False

    ''' <summary>
    ''' Set only when Load randomly opens the bug form. Closing closes and disposes it so it does
    ''' not outlive the about box.
    ''' </summary>
    Public FormBug As frmBug

    ''' <summary>
    ''' The first argument is passed as an in-memory wave image. Combined with the two flags below,
    ''' PlaySound starts playback and returns without waiting for it to finish.
    ''' </summary>
    Private Declare Function PlaySound Lib "winmm.dll" Alias "PlaySound" (ByVal data As Byte(), ByVal hMod As IntPtr, ByVal dwFlags As Integer) As Boolean
    Private Const SND_ASYNC = &H1
    Private Const SND_MEMORY = &H4

    Private MuleSoundStream As IO.Stream
    Private MuleSoundByteArray() As Byte

    Public Sub New()
        MyBase.New()
        ' Only the first instance can become the default. It does so either when DefInstance is
        ' building it, with the flag set, or when this class declares the program's entry point.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' Any failure in the reflection lookup is swallowed, so the instance simply does
                ' not become the default.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As clsfrmAbout
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As clsfrmAbout
        Get
            ' A disposed form is replaced. Once the about box has been closed and disposed, the
            ' next access builds a fresh one.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New clsfrmAbout()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As clsfrmAbout)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub

    Private Sub About_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The cancel leaves the form open, and the user is told why through the log.
        If IsCheckingVersion = True Then
            Form1.DefInstance.LogEntry("FrmAbout_Close: Cannot close about box while checking for new version..", True, False, "Alert..")
            e.Cancel = True
        Else
            ' Saving size and location here lets the next Load reopen the box where it was left.
            FrmDetailsAbout.Size = Me.Size
            FrmDetailsAbout.Location = Me.Location
            If Not FormBug Is Nothing Then
                FormBug.Close()
                FormBug.Dispose()
            End If
        End If
    End Sub

	Private Sub About_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        With FrmDetailsAbout
            ' A zero size or a location of (0,0) counts as nothing saved. A box actually left at
            ' the screen origin is therefore not moved back there.
            If Not .Size.Equals(New Size(0, 0)) = True Then
                Me.Size = FrmDetailsAbout.Size
            End If
            If Not .Location.Equals(New Point(0, 0)) = True Then
                Me.Location = FrmDetailsAbout.Location
            End If
        End With
        Me.Text = "About.. MetMedic v" & Application.ProductVersion
        If IO.File.Exists(Application.StartupPath & "\readme.txt") Then
            With New IO.StreamReader(Application.StartupPath & "\readme.txt")
                Dim ReadMeText As String = .ReadToEnd
                .Close()
                With TxtReadMe
                    .Text = ReadMeText
                    .TextAlign = HorizontalAlignment.Left
                    .Font = New Font("Lucida Console", 8, FontStyle.Regular)
                End With
                ' The text has already been copied into TxtReadMe. Only the local reference is
                ' dropped.
                ReadMeText = Nothing
            End With
        End If
        With Form1.DefInstance.GetType.Assembly
            ' The resource is looked up in the assembly that defines Form1. The call yields
            ' Nothing if no resource by that name exists, and the guard below then skips reading.
            MuleSoundStream = .GetManifestResourceStream("MetMedic.mule.wav")
        End With
        If Not MuleSoundStream Is Nothing Then
            If MuleSoundStream.CanRead Then
                ' ReDim takes an upper bound, so a 1000-byte stream gives 1001 elements. Read
                ' fills the first 1000, and the last element stays zero.
                ReDim MuleSoundByteArray(MuleSoundStream.Length)
                MuleSoundStream.Read(MuleSoundByteArray, 0, Int(MuleSoundStream.Length))
            End If
            MuleSoundStream.Close()
        End If
        ' Rnd returns values in [0,1). Scaled by 100 and compared with 20, this opens the bug form
        ' on roughly 20% of loads.
        If Rnd() * 100 < 20 Then
            FormBug = New frmBug
            FormBug.Show()
        End If
    End Sub

    Private Sub LnkHomepage_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkHomepage.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://homepage.example")
        Catch ex As Exception
            Form1.DefInstance.LogEntry("FrmAbout: Could not access http://homepage.example. No handler for this protocol, or no internet access.", True, False, "Alert..")
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim gplloc As String = Application.StartupPath & "\gpl.txt"
        If IO.File.Exists(gplloc) Then
            System.Diagnostics.Process.Start(gplloc)
        Else
            Form1.DefInstance.LogEntry("FrmAbout: Could not find the gpl.txt file. :" & gplloc, True, False, "Alert..")
        End If
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            System.Diagnostics.Process.Start("irc://irc.freshirc.com/metmedic")
        Catch
            ' The user is offered a web page to get an IRC client. No is the default button.
            Result = MessageBox.Show("Could not access irc://irc.freshirc.com/metmedic. No handler for this protocol, or no internet access. Do you want to go to www.mIRC.com and download and install mIRC irc client?", "No IRC protocol installed or no Net access", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            If Result = Windows.Forms.DialogResult.Yes Then
                Try
                    System.Diagnostics.Process.Start("http://www.mirc.com")
                Catch ex As Exception
                    Form1.DefInstance.LogEntry("FrmAbout: Could not goto irc help channel or www.mirc.com, no net access.", True, False, "Alert..")
                End Try
            End If
        End Try
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        Dim PointOfImage As New Point(0, 0)
        ' Only SplashImage is tested. SplashWeapon is drawn at the same origin on top of it.
        If Not SplashImage Is Nothing Then
            e.Graphics.DrawImage(SplashImage, PointOfImage)
            e.Graphics.DrawImage(SplashWeapon, PointOfImage)
        End If

    End Sub

    Private Sub BtnVersionCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnVersionCheck.Click
        ' A new timer and handler are attached on each click. Disabling the button below keeps a
        ' second click from doing this again during a check.
        CheckTimer = New System.Windows.Forms.Timer
        AddHandler CheckTimer.Tick, AddressOf CheckVersionThread

        ' The flag is set before the thread starts, so closing is blocked for the whole time
        ' CheckVersion may be running.
        IsCheckingVersion = True
        BtnVersionCheck.Enabled = False

        CheckTimer.Interval = 1000
        CheckTimer.Start()
        If IniVerbose = True Then Form1.DefInstance.LogEntry("CheckVersion: Monitoring timer started.", True, False, "Alert..")


        VersionCheckThread = New Thread(AddressOf CheckVersion)
        VersionCheckThread.Name = "MetMedic_Version_Check"
        VersionCheckThread.Start()
        If IniVerbose = True Then Form1.DefInstance.LogEntry("CheckVersionThread: Thread started, with checking procedure.", True, False, "Alert..")
    End Sub

    Private Sub Panel2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel2.Click
        ' The cursor position is converted to the form's client coordinates, not Panel2's, so the
        ' rectangle below is measured from the form's client origin.
        Dim MousePos As Point = Me.PointToClient(System.Windows.Forms.Cursor.Position) ' Retrieves the position of the mouse cursor.
        Try
            ' The sound plays only when the click falls strictly inside x 122–178 and y 120–194.
            ' For example, (150, 150) plays it and (121, 150) does not.
            If MousePos.X > 121 And MousePos.X < 179 And MousePos.Y > 119 And MousePos.Y < 195 Then
                PlaySound(MuleSoundByteArray, IntPtr.Zero, SND_MEMORY Or SND_ASYNC)
                Form1.DefInstance.LogEntry("Hee Haw!!", True, False, "Alert..")
            End If
        Catch ex As Exception
            Form1.DefInstance.LogEntry("PnlMule_Click: Error caught.. Exception:" & ex.ToString, True, False, "Alert..")
        End Try

    End Sub

End Class
