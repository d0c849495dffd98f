Partial Class clsFrmChecksum
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents TxtMd5Rate As System.Windows.Forms.TextBox
    Public WithEvents TxtCrcRate As System.Windows.Forms.TextBox
    Public WithEvents TxtMd5Time As System.Windows.Forms.TextBox
    Public WithEvents TxtCrcTime As System.Windows.Forms.TextBox
    Public WithEvents TxtMd5Data As System.Windows.Forms.TextBox
    Public WithEvents TxtCrcData As System.Windows.Forms.TextBox
    Public WithEvents TxtFilesProcessed As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents TxtLog As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TrkThreadPriority As System.Windows.Forms.TrackBar
    Friend WithEvents PnlLog As System.Windows.Forms.Panel
    Friend WithEvents PnlPriority As System.Windows.Forms.Panel
    Friend WithEvents PnlProgressBar As System.Windows.Forms.Panel
    Friend WithEvents PnlStartBar As System.Windows.Forms.Panel
    Friend WithEvents FrmStats As System.Windows.Forms.GroupBox
    Public WithEvents BtnStartStop As System.Windows.Forms.Button
    Friend WithEvents TxtThreadStatus As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.TxtMd5Rate = New System.Windows.Forms.TextBox
        Me.TxtCrcRate = New System.Windows.Forms.TextBox
        Me.TxtMd5Time = New System.Windows.Forms.TextBox
        Me.TxtCrcTime = New System.Windows.Forms.TextBox
        Me.TxtMd5Data = New System.Windows.Forms.TextBox
        Me.TxtCrcData = New System.Windows.Forms.TextBox
        Me.TxtFilesProcessed = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PnlLog = New System.Windows.Forms.Panel
        Me.TxtLog = New System.Windows.Forms.TextBox
        Me.PnlPriority = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TrkThreadPriority = New System.Windows.Forms.TrackBar
        Me.PnlProgressBar = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.PnlStartBar = New System.Windows.Forms.Panel
        Me.TxtThreadStatus = New System.Windows.Forms.TextBox
        Me.BtnStartStop = New System.Windows.Forms.Button
        Me.FrmStats = New System.Windows.Forms.GroupBox
        Me.PnlLog.SuspendLayout()
        Me.PnlPriority.SuspendLayout()
        CType(Me.TrkThreadPriority, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlProgressBar.SuspendLayout()
        Me.PnlStartBar.SuspendLayout()
        Me.FrmStats.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtMd5Rate
        '
        Me.TxtMd5Rate.AcceptsReturn = True
        Me.TxtMd5Rate.AutoSize = False
        Me.TxtMd5Rate.BackColor = System.Drawing.SystemColors.Window
        Me.TxtMd5Rate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMd5Rate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMd5Rate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtMd5Rate.Location = New System.Drawing.Point(260, 80)
        Me.TxtMd5Rate.MaxLength = 0
        Me.TxtMd5Rate.Name = "TxtMd5Rate"
        Me.TxtMd5Rate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMd5Rate.Size = New System.Drawing.Size(100, 19)
        Me.TxtMd5Rate.TabIndex = 16
        Me.TxtMd5Rate.Text = ""
        '
        'TxtCrcRate
        '
        Me.TxtCrcRate.AcceptsReturn = True
        Me.TxtCrcRate.AutoSize = False
        Me.TxtCrcRate.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCrcRate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCrcRate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCrcRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCrcRate.Location = New System.Drawing.Point(260, 60)
        Me.TxtCrcRate.MaxLength = 0
        Me.TxtCrcRate.Name = "TxtCrcRate"
        Me.TxtCrcRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCrcRate.Size = New System.Drawing.Size(100, 19)
        Me.TxtCrcRate.TabIndex = 15
        Me.TxtCrcRate.Text = ""
        '
        'TxtMd5Time
        '
        Me.TxtMd5Time.AcceptsReturn = True
        Me.TxtMd5Time.AutoSize = False
        Me.TxtMd5Time.BackColor = System.Drawing.SystemColors.Window
        Me.TxtMd5Time.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMd5Time.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMd5Time.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtMd5Time.Location = New System.Drawing.Point(152, 80)
        Me.TxtMd5Time.MaxLength = 0
        Me.TxtMd5Time.Name = "TxtMd5Time"
        Me.TxtMd5Time.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMd5Time.Size = New System.Drawing.Size(104, 19)
        Me.TxtMd5Time.TabIndex = 11
        Me.TxtMd5Time.Text = ""
        '
        'TxtCrcTime
        '
        Me.TxtCrcTime.AcceptsReturn = True
        Me.TxtCrcTime.AutoSize = False
        Me.TxtCrcTime.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCrcTime.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCrcTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCrcTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCrcTime.Location = New System.Drawing.Point(152, 60)
        Me.TxtCrcTime.MaxLength = 0
        Me.TxtCrcTime.Name = "TxtCrcTime"
        Me.TxtCrcTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCrcTime.Size = New System.Drawing.Size(104, 17)
        Me.TxtCrcTime.TabIndex = 8
        Me.TxtCrcTime.Text = ""
        '
        'TxtMd5Data
        '
        Me.TxtMd5Data.AcceptsReturn = True
        Me.TxtMd5Data.AutoSize = False
        Me.TxtMd5Data.BackColor = System.Drawing.SystemColors.Window
        Me.TxtMd5Data.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMd5Data.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMd5Data.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtMd5Data.Location = New System.Drawing.Point(44, 80)
        Me.TxtMd5Data.MaxLength = 0
        Me.TxtMd5Data.Name = "TxtMd5Data"
        Me.TxtMd5Data.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMd5Data.Size = New System.Drawing.Size(104, 19)
        Me.TxtMd5Data.TabIndex = 7
        Me.TxtMd5Data.Text = ""
        '
        'TxtCrcData
        '
        Me.TxtCrcData.AcceptsReturn = True
        Me.TxtCrcData.AutoSize = False
        Me.TxtCrcData.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCrcData.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCrcData.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCrcData.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCrcData.Location = New System.Drawing.Point(44, 60)
        Me.TxtCrcData.MaxLength = 0
        Me.TxtCrcData.Name = "TxtCrcData"
        Me.TxtCrcData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCrcData.Size = New System.Drawing.Size(104, 19)
        Me.TxtCrcData.TabIndex = 6
        Me.TxtCrcData.Text = ""
        '
        'TxtFilesProcessed
        '
        Me.TxtFilesProcessed.AcceptsReturn = True
        Me.TxtFilesProcessed.AutoSize = False
        Me.TxtFilesProcessed.BackColor = System.Drawing.SystemColors.Window
        Me.TxtFilesProcessed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtFilesProcessed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFilesProcessed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtFilesProcessed.Location = New System.Drawing.Point(96, 16)
        Me.TxtFilesProcessed.MaxLength = 0
        Me.TxtFilesProcessed.Name = "TxtFilesProcessed"
        Me.TxtFilesProcessed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtFilesProcessed.Size = New System.Drawing.Size(264, 19)
        Me.TxtFilesProcessed.TabIndex = 5
        Me.TxtFilesProcessed.Text = ""
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(260, 44)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(100, 16)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Rate"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(152, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(104, 16)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Time spent.."
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(44, 44)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(104, 16)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Data Throughput"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(12, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Md5:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(37, 17)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Crc32:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(88, 17)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Files Processed:"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'PnlLog
        '
        Me.PnlLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PnlLog.BackColor = System.Drawing.SystemColors.Control
        Me.PnlLog.Controls.Add(Me.TxtLog)
        Me.PnlLog.Location = New System.Drawing.Point(0, 140)
        Me.PnlLog.Name = "PnlLog"
        Me.PnlLog.Size = New System.Drawing.Size(498, 102)
        Me.PnlLog.TabIndex = 27
        '
        'TxtLog
        '
        Me.TxtLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TxtLog.Location = New System.Drawing.Point(4, 4)
        Me.TxtLog.Multiline = True
        Me.TxtLog.Name = "TxtLog"
        Me.TxtLog.ReadOnly = True
        Me.TxtLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtLog.Size = New System.Drawing.Size(490, 96)
        Me.TxtLog.TabIndex = 26
        Me.TxtLog.Text = ""
        '
        'PnlPriority
        '
        Me.PnlPriority.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PnlPriority.BackColor = System.Drawing.SystemColors.Control
        Me.PnlPriority.Controls.Add(Me.Label14)
        Me.PnlPriority.Controls.Add(Me.Label13)
        Me.PnlPriority.Controls.Add(Me.Label12)
        Me.PnlPriority.Controls.Add(Me.Label11)
        Me.PnlPriority.Controls.Add(Me.Label10)
        Me.PnlPriority.Controls.Add(Me.Label9)
        Me.PnlPriority.Controls.Add(Me.TrkThreadPriority)
        Me.PnlPriority.Location = New System.Drawing.Point(366, 0)
        Me.PnlPriority.Name = "PnlPriority"
        Me.PnlPriority.Size = New System.Drawing.Size(132, 140)
        Me.PnlPriority.TabIndex = 28
        '
        'Label14
        '
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(44, 32)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 16)
        Me.Label14.TabIndex = 31
        Me.Label14.Text = "Above Normal"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(44, 73)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(76, 15)
        Me.Label13.TabIndex = 30
        Me.Label13.Text = "Below Normal"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(44, 116)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 16)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "Suspended"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(44, 52)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 16)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "Normal"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(44, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 16)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "Realtime!!"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(44, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(24, 16)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Idle"
        '
        'TrkThreadPriority
        '
        Me.TrkThreadPriority.LargeChange = 1
        Me.TrkThreadPriority.Location = New System.Drawing.Point(16, 4)
        Me.TrkThreadPriority.Maximum = 6
        Me.TrkThreadPriority.Minimum = 1
        Me.TrkThreadPriority.Name = "TrkThreadPriority"
        Me.TrkThreadPriority.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrkThreadPriority.Size = New System.Drawing.Size(42, 132)
        Me.TrkThreadPriority.TabIndex = 25
        Me.TrkThreadPriority.Value = 4
        '
        'PnlProgressBar
        '
        Me.PnlProgressBar.BackColor = System.Drawing.SystemColors.Control
        Me.PnlProgressBar.Controls.Add(Me.ProgressBar1)
        Me.PnlProgressBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PnlProgressBar.Location = New System.Drawing.Point(0, 240)
        Me.PnlProgressBar.Name = "PnlProgressBar"
        Me.PnlProgressBar.Size = New System.Drawing.Size(496, 20)
        Me.PnlProgressBar.TabIndex = 29
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(4, 4)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(490, 13)
        Me.ProgressBar1.TabIndex = 1
        '
        'PnlStartBar
        '
        Me.PnlStartBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PnlStartBar.BackColor = System.Drawing.SystemColors.Control
        Me.PnlStartBar.Controls.Add(Me.TxtThreadStatus)
        Me.PnlStartBar.Controls.Add(Me.BtnStartStop)
        Me.PnlStartBar.Location = New System.Drawing.Point(0, 112)
        Me.PnlStartBar.Name = "PnlStartBar"
        Me.PnlStartBar.Size = New System.Drawing.Size(366, 28)
        Me.PnlStartBar.TabIndex = 30
        '
        'TxtThreadStatus
        '
        Me.TxtThreadStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtThreadStatus.Location = New System.Drawing.Point(132, 4)
        Me.TxtThreadStatus.Name = "TxtThreadStatus"
        Me.TxtThreadStatus.ReadOnly = True
        Me.TxtThreadStatus.Size = New System.Drawing.Size(228, 20)
        Me.TxtThreadStatus.TabIndex = 29
        Me.TxtThreadStatus.Text = "Thread Status: "
        '
        'BtnStartStop
        '
        Me.BtnStartStop.BackColor = System.Drawing.SystemColors.Control
        Me.BtnStartStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnStartStop.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnStartStop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnStartStop.Location = New System.Drawing.Point(4, 4)
        Me.BtnStartStop.Name = "BtnStartStop"
        Me.BtnStartStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnStartStop.Size = New System.Drawing.Size(124, 20)
        Me.BtnStartStop.TabIndex = 27
        Me.BtnStartStop.Text = "Start"
        '
        'FrmStats
        '
        Me.FrmStats.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrmStats.Controls.Add(Me.Label6)
        Me.FrmStats.Controls.Add(Me.TxtMd5Data)
        Me.FrmStats.Controls.Add(Me.TxtFilesProcessed)
        Me.FrmStats.Controls.Add(Me.Label5)
        Me.FrmStats.Controls.Add(Me.TxtMd5Rate)
        Me.FrmStats.Controls.Add(Me.TxtCrcData)
        Me.FrmStats.Controls.Add(Me.Label7)
        Me.FrmStats.Controls.Add(Me.Label8)
        Me.FrmStats.Controls.Add(Me.Label4)
        Me.FrmStats.Controls.Add(Me.TxtMd5Time)
        Me.FrmStats.Controls.Add(Me.TxtCrcTime)
        Me.FrmStats.Controls.Add(Me.Label3)
        Me.FrmStats.Controls.Add(Me.TxtCrcRate)
        Me.FrmStats.Location = New System.Drawing.Point(0, 0)
        Me.FrmStats.Name = "FrmStats"
        Me.FrmStats.Size = New System.Drawing.Size(364, 108)
        Me.FrmStats.TabIndex = 32
        Me.FrmStats.TabStop = False
        Me.FrmStats.Text = "Checksum Statistics"
        '
        'clsFrmChecksum
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(496, 260)
        Me.Controls.Add(Me.FrmStats)
        Me.Controls.Add(Me.PnlProgressBar)
        Me.Controls.Add(Me.PnlPriority)
        Me.Controls.Add(Me.PnlLog)
        Me.Controls.Add(Me.PnlStartBar)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Location = New System.Drawing.Point(3, 19)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(504, 224)
        Me.Name = "clsFrmChecksum"
        Me.ShowInTaskbar = False
        Me.Text = "Mass Crc23, MD5 generator"
        Me.PnlLog.ResumeLayout(False)
        Me.PnlPriority.ResumeLayout(False)
        CType(Me.TrkThreadPriority, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlProgressBar.ResumeLayout(False)
        Me.PnlStartBar.ResumeLayout(False)
        Me.FrmStats.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
