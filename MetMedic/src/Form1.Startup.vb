' Runs the main form and shows a splash screen while the form's controls are built, then closes it
' about a second later. The IsInitializing property drives the splash: setting it True loads the
' embedded logo and a randomly chosen weapon image and shows frmSplash, and setting it False
' starts the timer whose tick calls CloseSplash. IsProcessing switches the busy state on or off
' for whichever group box is visible. It changes the title, suspends or resumes list redraw,
' toggles that box's process buttons, and controls Timer1 and the status bar icon. The constructor
' makes the first instance the default instance before running this sequence.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Collections.Generic
Imports Microsoft.VisualBasic
Imports System.Net.WebClient
Imports System.Data.OleDb


Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
#Region "  Windows Form Designer  "
	
	<STAThread()> _
	Public Shared Sub Main()
		System.Windows.Forms.Application.Run(New Form1)
	End Sub
	
	''' <summary>
	''' Runs on the first timer tick. It stops and disposes the timer before closing the splash, so
	''' no further tick can reach the disposed splash form.
	''' </summary>
	Public Sub CloseSplash(ByVal sender As Object, ByVal e As System.EventArgs)
		SplashTimer.Stop()
		SplashTimer.Dispose()
		SplashScreen.Close()
		SplashScreen.Dispose()
	End Sub
	
	
	Public Property IsInitializing() As Boolean
		Get
			Return InitValue
		End Get
		
		Set(ByVal Value As Boolean)
			InitValue = Value
			If Value Then
				SplashTimer = New System.Windows.Forms.Timer
				' Option Strict Off converts the string to 1000 milliseconds. The splash therefore
				' stays up about one second after initialization ends.
				SplashTimer.Interval = "1000"
				AddHandler SplashTimer.Tick, AddressOf CloseSplash
				
				' Reads the assembly through DefInstance, so the default instance must already be
				' assigned. The constructor does this before it sets IsInitializing.
				Dim currentAsm As System.Reflection.Assembly = DefInstance.GetType().Assembly
				' Resource names carry the project's namespace prefix, so they must match the
				' embedded file names exactly.
				SplashImage = System.Drawing.Image.FromStream(currentAsm.GetManifestResourceStream("MetMedic.MetMedic-Logo.gif"), False)
				Randomize()
				
				' Rnd returns a value from 0 up to but not including 1, so this gives 1 to 10. For
				' example, 0.25 becomes Int(3.5) = 3, which selects Morningstar. The odds are
				' Shotgun 10%, Katana 10%, Morningstar 20% and Cleaver 60%.
				Select Case CInt(Int((10 * Rnd()) + 1))
					Case 1
						SplashWeapon = System.Drawing.Image.FromStream(currentAsm.GetManifestResourceStream("MetMedic.Shotgun.gif"), False)
					Case 2
						SplashWeapon = System.Drawing.Image.FromStream(currentAsm.GetManifestResourceStream("MetMedic.Katana.gif"), False)
					Case 3, 4
						SplashWeapon = System.Drawing.Image.FromStream(currentAsm.GetManifestResourceStream("MetMedic.Morningstar.gif"), False)
					Case Else
						SplashWeapon = System.Drawing.Image.FromStream(currentAsm.GetManifestResourceStream("MetMedic.Cleaver.gif"), False)
				End Select
				
				SplashScreen = New frmSplash(SplashImage, SplashWeapon)
				SplashScreen.Show()
				DoEventsLoop.DoEvnts()
				
			Else
				' Assumes the property was set True earlier. Otherwise SplashTimer is Nothing
				' here.
				SplashTimer.Start()
			End If
		End Set
	End Property
	
	Public Property IsProcessing() As Boolean
		Get
			Return InitProcess
		End Get
		
		Set(ByVal Value As Boolean)
			InitProcess = Value
			If Value Then
				Me.Text = "MetMedic.. Processing.." '* changes form title during process
				' Only the first visible group box, checked in this order, is put into the busy
				' state. The False branch checks the same order, so visibility must not change
				' during processing. If it did, BeginUpdate and EndUpdate would be called on
				' different lists.
				If FrameKnown.Visible = True Then
					LvKnownFiles.BeginUpdate()
					LvKnownFiles.Refresh()
					BtnKnownProcessFile.Enabled = False
					BtnKnownRePopulate.Enabled = False
				ElseIf FrmClients.Visible = True Then
					LvClients.BeginUpdate()
					LvClients.Refresh()
					BtnClientsProcessFile.Enabled = False
				ElseIf FrmDownloads.Visible = True Then
					LvDownLoads.BeginUpdate()
					LvDownLoads.Refresh()
					BtnDownloadsProcess.Enabled = False
				ElseIf FrmServer.Visible = True Then
					LvServer.BeginUpdate()
					LvServer.Refresh()
					BtnServerProcessFile.Enabled = False
				ElseIf FrmFriends.Visible = True Then
					LvFriends.BeginUpdate()
					LvFriends.Refresh()
					BtnFriendsProcessFile.Enabled = False
				ElseIf FrmIpFilter.Visible = True Then
					LvIpFilter.BeginUpdate()
					LvIpFilter.Refresh()
					BtnIpFilterProcess.Enabled = False
				End If
				' IconCounter moves off 0 and Timer1 starts, and both stay that way while
				' processing runs. The False branch resets both.
				IconCounter = IconCounter + 1
				Timer1.Enabled = True
			Else
				Me.Text = "MetMedic.."
				If FrameKnown.Visible = True Then
					LvKnownFiles.EndUpdate()
					BtnKnownProcessFile.Enabled = True
					BtnKnownRePopulate.Enabled = True
				ElseIf FrmClients.Visible = True Then
					LvClients.EndUpdate()
					BtnClientsProcessFile.Enabled = True
				ElseIf FrmDownloads.Visible = True Then
					LvDownLoads.EndUpdate()
					BtnDownloadsProcess.Enabled = True
				ElseIf FrmServer.Visible = True Then
					LvServer.EndUpdate()
					BtnServerProcessFile.Enabled = True
				ElseIf FrmFriends.Visible = True Then
					LvFriends.EndUpdate()
					BtnFriendsProcessFile.Enabled = True
				ElseIf FrmIpFilter.Visible = True Then
					LvIpFilter.EndUpdate()
					BtnIpFilterProcess.Enabled = True
				End If
				Timer1.Enabled = False
				' Resetting to 0 puts the first entry of IconArray back on the status bar when
				' idle.
				IconCounter = 0
				StatusBar1.Panels.Item(0).Icon = IconArray(IconCounter)
			End If
		End Set
	End Property
	
	Public Sub New()
		MyBase.New()
		' The default instance is assigned only once. It takes this instance either while the
		' default instance is being initialized or, for the start-up form, when this type declares
		' the entry point. Any failure of that reflection check is ignored, which leaves the
		' default instance unset.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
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
		DefInstance.IsInitializing = True
		InitializeComponent()
		' Setting the property False only starts the close timer, so the splash stays visible
		' while Application.Run shows the form.
		DefInstance.IsInitializing = False
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Owned components are released only on an explicit Dispose, not during finalization.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Public WithEvents BtnHelp As System.Windows.Forms.Button
	Public WithEvents BtnBrowse As System.Windows.Forms.Button
	Public WithEvents CmbClientDetails As System.Windows.Forms.ComboBox
	Public WithEvents BtnClientsProcessFile As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents FrmClients As System.Windows.Forms.GroupBox
	Public WithEvents BtnKnownProcessFile As System.Windows.Forms.Button
	Public WithEvents BtnKnownRePopulate As System.Windows.Forms.Button
	Public WithEvents chkDupeMerge As System.Windows.Forms.CheckBox
	Public WithEvents ChkDontShowMissingFiles As System.Windows.Forms.CheckBox
	Public WithEvents FrameKnown As System.Windows.Forms.GroupBox
	Public WithEvents TxtPartName As System.Windows.Forms.TextBox
	Public WithEvents TxtPartMet As System.Windows.Forms.TextBox
	Public WithEvents BtnDownloadsRepair As System.Windows.Forms.Button
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents FrmRepair As System.Windows.Forms.GroupBox
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents BtnDownloadsProcess As System.Windows.Forms.Button
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents FrmDownloads As System.Windows.Forms.GroupBox
	Public WithEvents BtnServerProcessFile As System.Windows.Forms.Button
	Public WithEvents LblNoServers As System.Windows.Forms.Label
	Public WithEvents lblUsers As System.Windows.Forms.Label
	Public WithEvents LblFiles As System.Windows.Forms.Label
	Public WithEvents FrmServer As System.Windows.Forms.GroupBox
	Public WithEvents TxtLog As System.Windows.Forms.TextBox
	Public WithEvents FrmLog As System.Windows.Forms.GroupBox
#End Region 
End Class
