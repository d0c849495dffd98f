' Collects the settings for an external converter and launches it. Input and output paths come
' from Form1's fields on load or from Form1's shared file dialogs, and the chosen folder is saved
' back to Prefs. Each numeric box is checked when focus leaves it, and anything that does not
' convert is reset to "0". BtnProcess_Click reads the boxes, treats "0" as "not set", builds one
' command line headed by Prefs.PathAviPreviewC, and runs it with Shell. The form is reached
' through DefInstance, which keeps one shared instance.
Option Compare Text
Option Strict Off
Option Explicit On

Friend Class clsFrmAviPreviewCfrontend
	Inherits System.Windows.Forms.Form
	Private Shared m_vb6FormDefInstance As clsFrmAviPreviewCfrontend
	Private Shared m_InitializingDefInstance As Boolean

	''' <summary>
	''' The constructor records itself as the default instance in two cases: when DefInstance is
	''' creating it, or when this form's type declares the assembly entry point. Any exception from
	''' the entry-point lookup is ignored, so the default instance stays unset.
	''' </summary>
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		InitializeComponent()
	End Sub
	
	Private Sub BtnIn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnIn.Click
		Form1.DefInstance.OpenFileDialog1.Title = "Locate Input Video File"
		Form1.DefInstance.OpenFileDialog1.Filter = "All Files (*.*)|*.*"
		Form1.DefInstance.OpenFileDialog1.InitialDirectory = Prefs.PathLastUsedDir
		Form1.DefInstance.OpenFileDialog1.CheckFileExists = True
		Result = Form1.DefInstance.OpenFileDialog1.ShowDialog
		If Result <> System.Windows.Forms.DialogResult.OK Then Exit Sub
		Dim s As String = Form1.DefInstance.OpenFileDialog1.FileName
		Prefs.PathLastUsedDir = MetFile.StripDirFromString(s)
		If Not s.Length = 0 And Not s = vbNullChar Then
			TxtIn.Text = s
		End If
	End Sub
	
	Private Sub BtnOut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnOut.Click
		Form1.DefInstance.SaveFileDialog1.Title = "Choose Output Video File"
		Form1.DefInstance.SaveFileDialog1.Filter = "Met Files (*.Met)|*.met|All Files (*.*)|*.*"
		Form1.DefInstance.SaveFileDialog1.FileName = TxtOut.Text
		Form1.DefInstance.SaveFileDialog1.InitialDirectory = Prefs.PathLastUsedDir
		' No overwrite prompt is shown here because BtnProcess_Click checks for an existing output
		' file and asks to delete it.
		Form1.DefInstance.SaveFileDialog1.OverwritePrompt = False
		Result = Form1.DefInstance.SaveFileDialog1.ShowDialog
		Dim s As String = Form1.DefInstance.SaveFileDialog1.FileName
		Prefs.PathLastUsedDir = MetFile.StripDirFromString(s)
		If Not s.Length = 0 And Not s.Equals(vbNullChar) Then
			TxtOut.Text = s
		End If
	End Sub
	
	''' <summary>
	''' Stops early if the input file is missing. If the output file exists, it is deleted only
	''' after the user answers Yes, and a failed delete also stops the run.
	''' </summary>
	Private Sub BtnProcess_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnProcess.Click
		' These next few lines could be moved to the FrontEndBase
		If Not System.IO.File.Exists(TxtIn.Text) Then
			Result = MsgBox("Cant find input file.", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Damn")
			Exit Sub
		End If
		If System.IO.File.Exists(TxtOut.Text) Then
			Result = MsgBox("Output file exists alread. Delete now? (no=cancel)", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Whoops")
			If Not Result = MsgBoxResult.Yes Then
				Exit Sub
			Else
				Try
					System.IO.File.Delete(TxtOut.Text)
				Catch
					Result = MsgBox("Could not delete file.", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Damn")
					Exit Sub
				End Try
			End If
		End If
		
		Dim args As String
		' Both paths are wrapped in double quotes so a path with spaces is passed as a single
		' argument.
		args = Prefs.PathAviPreviewC & " " & Chr(34) & TxtIn.Text & Chr(34) & " " & Chr(34) & TxtOut.Text & Chr(34)
		
		If TxtCodec.Text.Length <> 0 Then
			args = args & " -c " & TxtCodec.Text
		End If
		' -h and -v are added only as a pair, when both sizes are non-zero. For example X=320 with
		' Y=0 adds neither.
		If Not (TxtX.Text.Equals("0")) And Not (TxtY.Text.Equals("0")) Then
			args = args & " -h " & TxtX.Text
			args = args & " -v " & TxtY.Text
		End If
		If Not (TxtFps.Text.Equals("0")) Then
			args = args & " -r " & TxtFps.Text
		End If
		If ChkAudio.CheckState = System.Windows.Forms.CheckState.Checked Then
			args = args & " -a" 'use -a cos -A is truely shite.
			' The -b flag is only sent together with -a. ChkAudio_CheckStateChanged also clears
			' and disables ChkAudioCheck whenever audio is unchecked.
			If ChkAudioCheck.CheckState = System.Windows.Forms.CheckState.Checked Then
				args = args & " -b"
			End If
		End If
		If Not (TxtStartKeyFrame.Text.Equals("0")) Then
			args = args & " -k " & TxtStartKeyFrame.Text
		End If
		
		' Only one limit is emitted. A non-zero keyframe limit wins, and the size limit is used
		' only when the keyframe limit is "0".
		If Not (TxtKeyframeLimit.Text.Equals("0")) Then ' this must be the last option given
			args = args & " -n " & TxtKeyframeLimit.Text
		Else
			If Not (TxtSizeLimit.Text.Equals("0")) Then ' this must be the last option given
				args = args & " -s " & TxtSizeLimit.Text
			End If
		End If
		
		args = args & " " & TxtOptions.Text
		' Shell starts the process and returns without waiting for it to finish.
		Result = Shell(args, AppWinStyle.NormalFocus)
	End Sub
	
	Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		TxtIn.Text = Form1.DefInstance.AviCPreviewIN
		TxtOut.Text = Form1.DefInstance.AviCPreviewOUT
	End Sub
	
	Private Sub ChkAudio_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAudio.CheckStateChanged
		If ChkAudio.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			ChkAudioCheck.CheckState = System.Windows.Forms.CheckState.Unchecked
			ChkAudioCheck.Enabled = False
		Else
			ChkAudioCheck.Enabled = True
		End If
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Try
			' Opens the output file with whatever program the system associates with it.
			System.Diagnostics.Process.Start(TxtOut.Text)
		Catch
			Result = MsgBox("Cant open output file.", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Damn")
		End Try
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Me.Close()
	End Sub
	
	Private Sub TxtCodec_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCodec.Leave
		' Keeps exactly four characters or nothing. For example "divx5" becomes "divx", and "xvd"
		' becomes "".
		If Len(TxtCodec.Text) >= 4 Then
			TxtCodec.Text = TxtCodec.Text.Substring(0, 4)
		Else
			TxtCodec.Text = ""
		End If
	End Sub
	
	Private Sub TxtFps_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtFps.Leave
		Try
			' A failed conversion of the text to Single resets the box to "0". Text that converts
			' is left unchanged.
			Dim b As Single = TxtFps.Text
		Catch
			TxtFps.Text = "0"
		End Try
	End Sub
	
	Private Sub TxtKeyframeLimit_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtKeyframeLimit.Leave
		Try
			' CSng only checks that the text converts. The rounded Integer is discarded and the
			' box text is not rewritten.
			Dim i As Integer = CSng(TxtKeyframeLimit.Text)
		Catch
			TxtKeyframeLimit.Text = "0"
		End Try
	End Sub
	
	Private Sub TxtSizeLimit_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSizeLimit.Leave
		If TxtSizeLimit.Text.Length = 0 Then
			TxtSizeLimit.Text = "0"
			Exit Sub
		End If
		Dim i As Integer
		Try
			' A plain number without a k or m suffix must convert to Integer, or the box becomes
			' "0".
			If Not MyRight(TxtSizeLimit.Text, 1).ToLower.Equals("k") And Not MyRight(TxtSizeLimit.Text, 1).ToLower.Equals("m") Then
				i = TxtSizeLimit.Text
			End If
		Catch
			TxtSizeLimit.Text = "0"
			Exit Sub
		End Try
		Try
			' The suffix is matched in either case and turned into a byte count. For example "2k"
			' gives 2*1024 = 2048 and "3M" gives 3*1048576 = 3145728. "3000m" gives 3145728000,
			' which overflows Integer, so the box becomes "0".
			If MyRight(TxtSizeLimit.Text, 1).ToLower.Equals("k") Then
				i = TxtSizeLimit.Text.Substring(0, Len(TxtSizeLimit.Text) - 1) * 1024
				TxtSizeLimit.Text = i
			Else
				If MyRight(TxtSizeLimit.Text, 1).ToLower.Equals("m") Then
					i = TxtSizeLimit.Text.Substring(0, Len(TxtSizeLimit.Text) - 1) * 1048576
					TxtSizeLimit.Text = i
				End If
			End If
		Catch ex As Exception
			TxtSizeLimit.Text = "0"
		End Try
	End Sub
	
	Private Sub TxtStartKeyFrame_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtStartKeyFrame.Leave
		Try
			Dim i As Integer = CSng(TxtStartKeyFrame.Text)
		Catch
			TxtStartKeyFrame.Text = "0"
		End Try
	End Sub
	
	Private Sub TxtX_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtX.Leave
		Try
			Dim i As Integer = CSng(TxtX.Text)
		Catch
			TxtX.Text = "0"
		End Try
	End Sub
	
	Private Sub TxtY_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtY.Leave
		Try
			Dim j As Integer = CSng(TxtY.Text)
		Catch
			TxtY.Text = "0"
		End Try
	End Sub
	
	Public Shared Property DefInstance() As clsFrmAviPreviewCfrontend
		Get
			' The instance is created on first use and again after the form has been disposed. The
			' flag tells the constructor to register itself.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New clsFrmAviPreviewCfrontend
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As clsFrmAviPreviewCfrontend)
			m_vb6FormDefInstance = Value
		End Set
	End Property
End Class
