<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class clsfrmKnownMetMerger
#Region "Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(clsfrmKnownMetMerger))
        Me.LvLeft = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.PnlMain = New System.Windows.Forms.Panel
        Me.PnlMiddle = New System.Windows.Forms.Panel
        Me.BtnMergeRight = New System.Windows.Forms.Button
        Me.BtnMergeLeft = New System.Windows.Forms.Button
        Me.PnlRight = New System.Windows.Forms.Panel
        Me.BtnBrowseRight = New System.Windows.Forms.Button
        Me.LvRight = New System.Windows.Forms.ListView
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader19 = New System.Windows.Forms.ColumnHeader
        Me.CmbPathRight = New System.Windows.Forms.ComboBox
        Me.PnlLeft = New System.Windows.Forms.Panel
        Me.BtnBrowseLeft = New System.Windows.Forms.Button
        Me.CmbPathLeft = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.BtnProcess = New System.Windows.Forms.Button
        Me.BtnSave = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PicProgress = New System.Windows.Forms.PictureBox
        Me.PnlMain.SuspendLayout()
        Me.PnlMiddle.SuspendLayout()
        Me.PnlRight.SuspendLayout()
        Me.PnlLeft.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LvLeft
        '
        Me.LvLeft.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.LvLeft.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9})
        Me.LvLeft.FullRowSelect = True
        Me.LvLeft.GridLines = True
        Me.LvLeft.Location = New System.Drawing.Point(4, 28)
        Me.LvLeft.Name = "LvLeft"
        Me.LvLeft.Size = New System.Drawing.Size(292, 280)
        Me.LvLeft.TabIndex = 0
        Me.LvLeft.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "FileName"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Path"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "File Size"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Hash"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "TimeStamp"
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Transferred"
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Requested"
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Accepted"
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Id"
        '
        'PnlMain
        '
        Me.PnlMain.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.PnlMain.Controls.Add(Me.PnlMiddle)
        Me.PnlMain.Controls.Add(Me.PnlRight)
        Me.PnlMain.Controls.Add(Me.PnlLeft)
        Me.PnlMain.Location = New System.Drawing.Point(2, 44)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(640, 312)
        Me.PnlMain.TabIndex = 3
        '
        'PnlMiddle
        '
        Me.PnlMiddle.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom
        Me.PnlMiddle.Controls.Add(Me.BtnMergeRight)
        Me.PnlMiddle.Controls.Add(Me.BtnMergeLeft)
        Me.PnlMiddle.Location = New System.Drawing.Point(300, 0)
        Me.PnlMiddle.Name = "PnlMiddle"
        Me.PnlMiddle.Size = New System.Drawing.Size(40, 312)
        Me.PnlMiddle.TabIndex = 9
        '
        'BtnMergeRight
        '
        Me.BtnMergeRight.Location = New System.Drawing.Point(4, 52)
        Me.BtnMergeRight.Name = "BtnMergeRight"
        Me.BtnMergeRight.Size = New System.Drawing.Size(32, 20)
        Me.BtnMergeRight.TabIndex = 8
        Me.BtnMergeRight.Text = "-->"
        '
        'BtnMergeLeft
        '
        Me.BtnMergeLeft.Location = New System.Drawing.Point(4, 28)
        Me.BtnMergeLeft.Name = "BtnMergeLeft"
        Me.BtnMergeLeft.Size = New System.Drawing.Size(32, 20)
        Me.BtnMergeLeft.TabIndex = 7
        Me.BtnMergeLeft.Text = "<--"
        '
        'PnlRight
        '
        Me.PnlRight.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.PnlRight.Controls.Add(Me.BtnBrowseRight)
        Me.PnlRight.Controls.Add(Me.LvRight)
        Me.PnlRight.Controls.Add(Me.CmbPathRight)
        Me.PnlRight.Location = New System.Drawing.Point(340, 0)
        Me.PnlRight.Name = "PnlRight"
        Me.PnlRight.Size = New System.Drawing.Size(300, 312)
        Me.PnlRight.TabIndex = 6
        '
        'BtnBrowseRight
        '
        Me.BtnBrowseRight.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.BtnBrowseRight.Image = CType(resources.GetObject("BtnBrowseRight.Image"), System.Drawing.Image)
        Me.BtnBrowseRight.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnBrowseRight.Location = New System.Drawing.Point(272, 5)
        Me.BtnBrowseRight.Name = "BtnBrowseRight"
        Me.BtnBrowseRight.Size = New System.Drawing.Size(24, 20)
        Me.BtnBrowseRight.TabIndex = 5
        '
        'LvRight
        '
        Me.LvRight.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.LvRight.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader19})
        Me.LvRight.FullRowSelect = True
        Me.LvRight.GridLines = True
        Me.LvRight.Location = New System.Drawing.Point(4, 28)
        Me.LvRight.Name = "LvRight"
        Me.LvRight.Size = New System.Drawing.Size(296, 280)
        Me.LvRight.TabIndex = 3
        Me.LvRight.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "FileName"
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Path"
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "File Size"
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Hash"
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "TimeStamp"
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Transferred"
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Requested"
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Accepted"
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Id"
        '
        'CmbPathRight
        '
        Me.CmbPathRight.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.CmbPathRight.Location = New System.Drawing.Point(4, 4)
        Me.CmbPathRight.Name = "CmbPathRight"
        Me.CmbPathRight.Size = New System.Drawing.Size(264, 21)
        Me.CmbPathRight.TabIndex = 4
        Me.CmbPathRight.Text = "Pick a file"
        '
        'PnlLeft
        '
        Me.PnlLeft.Controls.Add(Me.BtnBrowseLeft)
        Me.PnlLeft.Controls.Add(Me.CmbPathLeft)
        Me.PnlLeft.Controls.Add(Me.LvLeft)
        Me.PnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.PnlLeft.Name = "PnlLeft"
        Me.PnlLeft.Size = New System.Drawing.Size(300, 312)
        Me.PnlLeft.TabIndex = 1
        '
        'BtnBrowseLeft
        '
        Me.BtnBrowseLeft.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.BtnBrowseLeft.Image = CType(resources.GetObject("BtnBrowseLeft.Image"), System.Drawing.Image)
        Me.BtnBrowseLeft.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnBrowseLeft.Location = New System.Drawing.Point(272, 5)
        Me.BtnBrowseLeft.Name = "BtnBrowseLeft"
        Me.BtnBrowseLeft.Size = New System.Drawing.Size(24, 20)
        Me.BtnBrowseLeft.TabIndex = 2
        '
        'CmbPathLeft
        '
        Me.CmbPathLeft.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.CmbPathLeft.Location = New System.Drawing.Point(4, 4)
        Me.CmbPathLeft.Name = "CmbPathLeft"
        Me.CmbPathLeft.Size = New System.Drawing.Size(264, 21)
        Me.CmbPathLeft.TabIndex = 1
        Me.CmbPathLeft.Text = "Pick a file"
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.Panel1.Controls.Add(Me.BtnProcess)
        Me.Panel1.Controls.Add(Me.BtnSave)
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(648, 32)
        Me.Panel1.TabIndex = 4
        '
        'BtnProcess
        '
        Me.BtnProcess.Location = New System.Drawing.Point(4, 8)
        Me.BtnProcess.Name = "BtnProcess"
        Me.BtnProcess.Size = New System.Drawing.Size(100, 20)
        Me.BtnProcess.TabIndex = 5
        Me.BtnProcess.Text = "Process"
        '
        'BtnSave
        '
        Me.BtnSave.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.BtnSave.Location = New System.Drawing.Point(576, 8)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(68, 20)
        Me.BtnSave.TabIndex = 3
        Me.BtnSave.Text = "Save"
        '
        'PicProgress
        '
        Me.PicProgress.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.PicProgress.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicProgress.Location = New System.Drawing.Point(0, 357)
        Me.PicProgress.Name = "PicProgress"
        Me.PicProgress.Size = New System.Drawing.Size(648, 16)
        Me.PicProgress.TabIndex = 5
        Me.PicProgress.TabStop = False
        '
        'clsfrmKnownMetMerger
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(648, 373)
        Me.Controls.Add(Me.PicProgress)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PnlMain)
        Me.MinimumSize = New System.Drawing.Size(656, 400)
        Me.Name = "frmKnownMetManager"
        Me.Text = "Known.Met Monsterous Merge Management Monstrosity (maybe..)"
        Me.PnlMain.ResumeLayout(False)
        Me.PnlMiddle.ResumeLayout(False)
        Me.PnlRight.ResumeLayout(False)
        Me.PnlLeft.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents PnlLeft As System.Windows.Forms.Panel
    Friend WithEvents PnlRight As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
#End Region
    Friend WithEvents BtnMergeRight As System.Windows.Forms.Button
    Friend WithEvents BtnMergeLeft As System.Windows.Forms.Button
    Friend WithEvents CmbPathRight As System.Windows.Forms.ComboBox
    Friend WithEvents CmbPathLeft As System.Windows.Forms.ComboBox
    Friend WithEvents BtnBrowseLeft As System.Windows.Forms.Button
    Friend WithEvents BtnBrowseRight As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LvLeft As System.Windows.Forms.ListView
    Friend WithEvents LvRight As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents PnlMiddle As System.Windows.Forms.Panel
    Friend WithEvents BtnProcess As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PicProgress As System.Windows.Forms.PictureBox
End Class
