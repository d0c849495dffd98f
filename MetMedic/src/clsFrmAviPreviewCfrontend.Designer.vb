Partial Class clsFrmAviPreviewCfrontend
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso Not components Is Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub

	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(clsFrmAviPreviewCfrontend))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.TxtKeyframeLimit = New System.Windows.Forms.TextBox
		Me.TxtStartKeyFrame = New System.Windows.Forms.TextBox
		Me.TxtSizeLimit = New System.Windows.Forms.TextBox
		Me.TxtY = New System.Windows.Forms.TextBox
		Me.TxtX = New System.Windows.Forms.TextBox
		Me.TxtFps = New System.Windows.Forms.TextBox
		Me.TxtCodec = New System.Windows.Forms.TextBox
		Me.ChkAudioCheck = New System.Windows.Forms.CheckBox
		Me.ChkAudio = New System.Windows.Forms.CheckBox
		Me.Command2 = New System.Windows.Forms.Button
		Me.Command1 = New System.Windows.Forms.Button
		Me.TxtOptions = New System.Windows.Forms.TextBox
		Me.BtnProcess = New System.Windows.Forms.Button
		Me.BtnIn = New System.Windows.Forms.Button
		Me.ImgListSmall = New System.Windows.Forms.ImageList(Me.components)
		Me.TxtIn = New System.Windows.Forms.TextBox
		Me.BtnOut = New System.Windows.Forms.Button
		Me.TxtOut = New System.Windows.Forms.TextBox
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.PnlPaths = New System.Windows.Forms.Panel
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Frame3.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.PnlPaths.SuspendLayout()
		Me.SuspendLayout()
		'
		'TxtKeyframeLimit
		'
		Me.TxtKeyframeLimit.AcceptsReturn = True
		Me.TxtKeyframeLimit.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.TxtKeyframeLimit.AutoSize = False
		Me.TxtKeyframeLimit.BackColor = System.Drawing.SystemColors.Window
		Me.TxtKeyframeLimit.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtKeyframeLimit.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtKeyframeLimit.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtKeyframeLimit.Location = New System.Drawing.Point(5, 36)
		Me.TxtKeyframeLimit.MaxLength = 0
		Me.TxtKeyframeLimit.Name = "TxtKeyframeLimit"
		Me.TxtKeyframeLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtKeyframeLimit.Size = New System.Drawing.Size(125, 19)
		Me.TxtKeyframeLimit.TabIndex = 25
		Me.TxtKeyframeLimit.Text = "0"
		Me.ToolTip1.SetToolTip(Me.TxtKeyframeLimit, "Movie length, in keyframes, to extract. Use smallish values. This will be taked o" & _
				"ver byte limit below.")
		'
		'TxtStartKeyFrame
		'
		Me.TxtStartKeyFrame.AcceptsReturn = True
		Me.TxtStartKeyFrame.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.TxtStartKeyFrame.AutoSize = False
		Me.TxtStartKeyFrame.BackColor = System.Drawing.SystemColors.Window
		Me.TxtStartKeyFrame.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtStartKeyFrame.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtStartKeyFrame.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtStartKeyFrame.Location = New System.Drawing.Point(5, 16)
		Me.TxtStartKeyFrame.MaxLength = 0
		Me.TxtStartKeyFrame.Name = "TxtStartKeyFrame"
		Me.TxtStartKeyFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtStartKeyFrame.Size = New System.Drawing.Size(125, 19)
		Me.TxtStartKeyFrame.TabIndex = 23
		Me.TxtStartKeyFrame.Text = "0"
		Me.ToolTip1.SetToolTip(Me.TxtStartKeyFrame, "Enter Keyframe to start the extraction at.")
		'
		'TxtSizeLimit
		'
		Me.TxtSizeLimit.AcceptsReturn = True
		Me.TxtSizeLimit.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.TxtSizeLimit.AutoSize = False
		Me.TxtSizeLimit.BackColor = System.Drawing.SystemColors.Window
		Me.TxtSizeLimit.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtSizeLimit.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtSizeLimit.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtSizeLimit.Location = New System.Drawing.Point(5, 56)
		Me.TxtSizeLimit.MaxLength = 0
		Me.TxtSizeLimit.Name = "TxtSizeLimit"
		Me.TxtSizeLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtSizeLimit.Size = New System.Drawing.Size(125, 19)
		Me.TxtSizeLimit.TabIndex = 21
		Me.TxtSizeLimit.Text = "0"
		Me.ToolTip1.SetToolTip(Me.TxtSizeLimit, "Enter size limit on extracted movie. You can add a k or an m to denote Kilo or Me" & _
				"ga bytes.")
		'
		'TxtY
		'
		Me.TxtY.AcceptsReturn = True
		Me.TxtY.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.TxtY.AutoSize = False
		Me.TxtY.BackColor = System.Drawing.SystemColors.Window
		Me.TxtY.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtY.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtY.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtY.Location = New System.Drawing.Point(197, 40)
		Me.TxtY.MaxLength = 0
		Me.TxtY.Name = "TxtY"
		Me.TxtY.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtY.Size = New System.Drawing.Size(41, 17)
		Me.TxtY.TabIndex = 18
		Me.TxtY.Text = "0"
		Me.ToolTip1.SetToolTip(Me.TxtY, "Override Resolution detection. Both need to be entered.")
		'
		'TxtX
		'
		Me.TxtX.AcceptsReturn = True
		Me.TxtX.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.TxtX.AutoSize = False
		Me.TxtX.BackColor = System.Drawing.SystemColors.Window
		Me.TxtX.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtX.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtX.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtX.Location = New System.Drawing.Point(133, 40)
		Me.TxtX.MaxLength = 0
		Me.TxtX.Name = "TxtX"
		Me.TxtX.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtX.Size = New System.Drawing.Size(41, 17)
		Me.TxtX.TabIndex = 17
		Me.TxtX.Text = "0"
		Me.ToolTip1.SetToolTip(Me.TxtX, "Override Resolution detection. Both need to be entered.")
		'
		'TxtFps
		'
		Me.TxtFps.AcceptsReturn = True
		Me.TxtFps.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.TxtFps.AutoSize = False
		Me.TxtFps.BackColor = System.Drawing.SystemColors.Window
		Me.TxtFps.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtFps.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtFps.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtFps.Location = New System.Drawing.Point(209, 16)
		Me.TxtFps.MaxLength = 0
		Me.TxtFps.Name = "TxtFps"
		Me.TxtFps.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtFps.Size = New System.Drawing.Size(85, 19)
		Me.TxtFps.TabIndex = 15
		Me.TxtFps.Text = "0"
		Me.ToolTip1.SetToolTip(Me.TxtFps, "Override detection of FPS value.")
		'
		'TxtCodec
		'
		Me.TxtCodec.AcceptsReturn = True
		Me.TxtCodec.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.TxtCodec.AutoSize = False
		Me.TxtCodec.BackColor = System.Drawing.SystemColors.Window
		Me.TxtCodec.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtCodec.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtCodec.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtCodec.Location = New System.Drawing.Point(85, 16)
		Me.TxtCodec.MaxLength = 4
		Me.TxtCodec.Name = "TxtCodec"
		Me.TxtCodec.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtCodec.Size = New System.Drawing.Size(85, 19)
		Me.TxtCodec.TabIndex = 13
		Me.TxtCodec.Text = ""
		Me.ToolTip1.SetToolTip(Me.TxtCodec, "Four Character Code defining the video codec used. This is to override autodetec" & _
				"tion")
		'
		'ChkAudioCheck
		'
		Me.ChkAudioCheck.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.ChkAudioCheck.BackColor = System.Drawing.SystemColors.Control
		Me.ChkAudioCheck.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkAudioCheck.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkAudioCheck.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkAudioCheck.Location = New System.Drawing.Point(27, 32)
		Me.ChkAudioCheck.Name = "ChkAudioCheck"
		Me.ChkAudioCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkAudioCheck.Size = New System.Drawing.Size(248, 17)
		Me.ChkAudioCheck.TabIndex = 11
		Me.ChkAudioCheck.Text = "Do aggressive check for variable bitrate audio"
		Me.ToolTip1.SetToolTip(Me.ChkAudioCheck, "Aggressive check for VBR audio incase CBR is selected and movie speed effected.")
		'
		'ChkAudio
		'
		Me.ChkAudio.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.ChkAudio.BackColor = System.Drawing.SystemColors.Control
		Me.ChkAudio.Checked = True
		Me.ChkAudio.CheckState = System.Windows.Forms.CheckState.Checked
		Me.ChkAudio.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkAudio.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkAudio.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkAudio.Location = New System.Drawing.Point(55, 16)
		Me.ChkAudio.Name = "ChkAudio"
		Me.ChkAudio.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkAudio.Size = New System.Drawing.Size(188, 17)
		Me.ChkAudio.TabIndex = 10
		Me.ChkAudio.Text = "Attempt to extract audio as well"
		Me.ToolTip1.SetToolTip(Me.ChkAudio, "Attempt to extract Audio as well as video.")
		'
		'Command2
		'
		Me.Command2.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Command2.BackColor = System.Drawing.SystemColors.Control
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(203, 288)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(101, 17)
		Me.Command2.TabIndex = 8
		Me.Command2.Text = "Close"
		Me.ToolTip1.SetToolTip(Me.Command2, "Close this window")
		'
		'Command1
		'
		Me.Command1.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(107, 288)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(93, 17)
		Me.Command1.TabIndex = 7
		Me.Command1.Text = "View Outfile"
		Me.ToolTip1.SetToolTip(Me.Command1, "View the Output movie with associated player")
		'
		'TxtOptions
		'
		Me.TxtOptions.AcceptsReturn = True
		Me.TxtOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtOptions.AutoSize = False
		Me.TxtOptions.BackColor = System.Drawing.SystemColors.Window
		Me.TxtOptions.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtOptions.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtOptions.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtOptions.Location = New System.Drawing.Point(100, 260)
		Me.TxtOptions.MaxLength = 0
		Me.TxtOptions.Name = "TxtOptions"
		Me.TxtOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtOptions.Size = New System.Drawing.Size(206, 21)
		Me.TxtOptions.TabIndex = 5
		Me.TxtOptions.Text = ""
		Me.ToolTip1.SetToolTip(Me.TxtOptions, "You can add extra options here, not that i know of any. Maybe new or undocumente" & _
				"d ones.")
		'
		'BtnProcess
		'
		Me.BtnProcess.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.BtnProcess.BackColor = System.Drawing.SystemColors.Control
		Me.BtnProcess.Cursor = System.Windows.Forms.Cursors.Default
		Me.BtnProcess.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BtnProcess.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BtnProcess.Location = New System.Drawing.Point(3, 288)
		Me.BtnProcess.Name = "BtnProcess"
		Me.BtnProcess.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BtnProcess.Size = New System.Drawing.Size(101, 17)
		Me.BtnProcess.TabIndex = 4
		Me.BtnProcess.Text = "Process"
		Me.ToolTip1.SetToolTip(Me.BtnProcess, "Execute AviPreviewC with current options")
		'
		'BtnIn
		'
		Me.BtnIn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BtnIn.BackColor = System.Drawing.SystemColors.Control
		Me.BtnIn.Cursor = System.Windows.Forms.Cursors.Default
		Me.BtnIn.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BtnIn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BtnIn.ImageIndex = 0
		Me.BtnIn.ImageList = Me.ImgListSmall
		Me.BtnIn.Location = New System.Drawing.Point(278, 4)
		Me.BtnIn.Name = "BtnIn"
		Me.BtnIn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BtnIn.Size = New System.Drawing.Size(25, 21)
		Me.BtnIn.TabIndex = 3
		Me.BtnIn.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.BtnIn, "Browse for Input file")
		'
		'ImgListSmall
		'
		Me.ImgListSmall.ImageSize = New System.Drawing.Size(16, 16)
		Me.ImgListSmall.ImageStream = CType(resources.GetObject("ImgListSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImgListSmall.TransparentColor = System.Drawing.Color.Transparent
		'
		'TxtIn
		'
		Me.TxtIn.AcceptsReturn = True
		Me.TxtIn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtIn.AutoSize = False
		Me.TxtIn.BackColor = System.Drawing.SystemColors.Window
		Me.TxtIn.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtIn.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtIn.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtIn.Location = New System.Drawing.Point(44, 4)
		Me.TxtIn.MaxLength = 0
		Me.TxtIn.Name = "TxtIn"
		Me.TxtIn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtIn.Size = New System.Drawing.Size(230, 21)
		Me.TxtIn.TabIndex = 2
		Me.TxtIn.Text = ""
		Me.ToolTip1.SetToolTip(Me.TxtIn, "Input video file (locked partial download for instance)")
		'
		'BtnOut
		'
		Me.BtnOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BtnOut.BackColor = System.Drawing.SystemColors.Control
		Me.BtnOut.Cursor = System.Windows.Forms.Cursors.Default
		Me.BtnOut.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BtnOut.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BtnOut.ImageIndex = 0
		Me.BtnOut.ImageList = Me.ImgListSmall
		Me.BtnOut.Location = New System.Drawing.Point(278, 28)
		Me.BtnOut.Name = "BtnOut"
		Me.BtnOut.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BtnOut.Size = New System.Drawing.Size(25, 20)
		Me.BtnOut.TabIndex = 1
		Me.BtnOut.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.BtnOut, "Choose Output File")
		'
		'TxtOut
		'
		Me.TxtOut.AcceptsReturn = True
		Me.TxtOut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TxtOut.AutoSize = False
		Me.TxtOut.BackColor = System.Drawing.SystemColors.Window
		Me.TxtOut.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtOut.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtOut.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtOut.Location = New System.Drawing.Point(44, 28)
		Me.TxtOut.MaxLength = 0
		Me.TxtOut.Name = "TxtOut"
		Me.TxtOut.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtOut.Size = New System.Drawing.Size(230, 19)
		Me.TxtOut.TabIndex = 0
		Me.TxtOut.Text = ""
		Me.ToolTip1.SetToolTip(Me.TxtOut, "Choose an output video file name")
		'
		'Frame3
		'
		Me.Frame3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me.TxtKeyframeLimit)
		Me.Frame3.Controls.Add(Me.TxtStartKeyFrame)
		Me.Frame3.Controls.Add(Me.TxtSizeLimit)
		Me.Frame3.Controls.Add(Me.Label7)
		Me.Frame3.Controls.Add(Me.Label6)
		Me.Frame3.Controls.Add(Me.Label1)
		Me.Frame3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(0, 176)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(306, 80)
		Me.Frame3.TabIndex = 20
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "Output Options"
		'
		'Label7
		'
		Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(133, 40)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(160, 17)
		Me.Label7.TabIndex = 26
		Me.Label7.Text = "Length to extract, in keyframes"
		'
		'Label6
		'
		Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(133, 20)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(96, 13)
		Me.Label6.TabIndex = 24
		Me.Label6.Text = "Start at Keyframe"
		'
		'Label1
		'
		Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(133, 60)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(172, 13)
		Me.Label1.TabIndex = 22
		Me.Label1.Text = "Limit Output File Size (Add k or m)"
		'
		'Frame2
		'
		Me.Frame2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.Label11)
		Me.Frame2.Controls.Add(Me.Label10)
		Me.Frame2.Controls.Add(Me.TxtY)
		Me.Frame2.Controls.Add(Me.TxtX)
		Me.Frame2.Controls.Add(Me.TxtFps)
		Me.Frame2.Controls.Add(Me.TxtCodec)
		Me.Frame2.Controls.Add(Me.Label5)
		Me.Frame2.Controls.Add(Me.Label4)
		Me.Frame2.Controls.Add(Me.Label3)
		Me.Frame2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(0, 52)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(306, 64)
		Me.Frame2.TabIndex = 12
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Video Options"
		'
		'Label11
		'
		Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Label11.AutoSize = True
		Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.Location = New System.Drawing.Point(117, 40)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(15, 16)
		Me.Label11.TabIndex = 21
		Me.Label11.Text = "X:"
		'
		'Label10
		'
		Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Label10.AutoSize = True
		Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.Location = New System.Drawing.Point(181, 40)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(15, 16)
		Me.Label10.TabIndex = 20
		Me.Label10.Text = "Y:"
		'
		'Label5
		'
		Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(61, 40)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(64, 17)
		Me.Label5.TabIndex = 19
		Me.Label5.Text = "Resolution:"
		'
		'Label4
		'
		Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(181, 16)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(25, 17)
		Me.Label4.TabIndex = 16
		Me.Label4.Text = "Fps:"
		'
		'Label3
		'
		Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(13, 16)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(76, 17)
		Me.Label3.TabIndex = 14
		Me.Label3.Text = "Codec (FCC):"
		'
		'Frame1
		'
		Me.Frame1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.ChkAudioCheck)
		Me.Frame1.Controls.Add(Me.ChkAudio)
		Me.Frame1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(0, 116)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(306, 56)
		Me.Frame1.TabIndex = 9
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Audio Options"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(0, 264)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(100, 17)
		Me.Label2.TabIndex = 6
		Me.Label2.Text = "Extra Options here:"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'PnlPaths
		'
		Me.PnlPaths.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.PnlPaths.Controls.Add(Me.Label9)
		Me.PnlPaths.Controls.Add(Me.Label8)
		Me.PnlPaths.Controls.Add(Me.TxtOut)
		Me.PnlPaths.Controls.Add(Me.TxtIn)
		Me.PnlPaths.Controls.Add(Me.BtnIn)
		Me.PnlPaths.Controls.Add(Me.BtnOut)
		Me.PnlPaths.Location = New System.Drawing.Point(0, 0)
		Me.PnlPaths.Name = "PnlPaths"
		Me.PnlPaths.Size = New System.Drawing.Size(306, 52)
		Me.PnlPaths.TabIndex = 23
		'
		'Label9
		'
		Me.Label9.Location = New System.Drawing.Point(0, 31)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(44, 16)
		Me.Label9.TabIndex = 1
		Me.Label9.Text = "OutPut:"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(0, 8)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(44, 16)
		Me.Label8.TabIndex = 0
		Me.Label8.Text = "Input:"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'FrmAviC
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(308, 308)
		Me.Controls.Add(Me.PnlPaths)
		Me.Controls.Add(Me.Frame3)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.TxtOptions)
		Me.Controls.Add(Me.BtnProcess)
		Me.Controls.Add(Me.Label2)
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
		Me.Location = New System.Drawing.Point(3, 19)
		Me.MaximizeBox = False
		Me.MaximumSize = New System.Drawing.Size(800, 332)
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(316, 332)
		Me.Name = "FrmAviC"
		Me.ShowInTaskbar = False
		Me.Text = "AviPreviewC Frontend"
		Me.Frame3.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.PnlPaths.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents TxtKeyframeLimit As System.Windows.Forms.TextBox
	Public WithEvents TxtStartKeyFrame As System.Windows.Forms.TextBox
	Public WithEvents TxtSizeLimit As System.Windows.Forms.TextBox
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents TxtY As System.Windows.Forms.TextBox
	Public WithEvents TxtX As System.Windows.Forms.TextBox
	Public WithEvents TxtFps As System.Windows.Forms.TextBox
	Public WithEvents TxtCodec As System.Windows.Forms.TextBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents ChkAudioCheck As System.Windows.Forms.CheckBox
	Public WithEvents ChkAudio As System.Windows.Forms.CheckBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents TxtOptions As System.Windows.Forms.TextBox
	Public WithEvents BtnProcess As System.Windows.Forms.Button
	Public WithEvents BtnIn As System.Windows.Forms.Button
	Public WithEvents TxtIn As System.Windows.Forms.TextBox
	Public WithEvents BtnOut As System.Windows.Forms.Button
	Public WithEvents TxtOut As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents ImgListSmall As System.Windows.Forms.ImageList
	Friend WithEvents PnlPaths As System.Windows.Forms.Panel
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
#End Region 
End Class
