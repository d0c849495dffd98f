Partial Class clsFrmPartMetTools
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LvHashSet1 As System.Windows.Forms.ListView
    Friend WithEvents CmbFileList1 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbFileList2 As System.Windows.Forms.ComboBox
    Friend WithEvents LvHashSet2 As System.Windows.Forms.ListView
    Friend WithEvents PnlCopyPart As System.Windows.Forms.Panel
    Friend WithEvents PnlImport As System.Windows.Forms.Panel
    Friend WithEvents TxtPath As System.Windows.Forms.TextBox
    Friend WithEvents BtnBrowse As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ProgBar1 As System.Windows.Forms.PictureBox
    Friend WithEvents ProgBar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtInfo As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ProgBar3 As System.Windows.Forms.PictureBox
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LvGaps As System.Windows.Forms.ListView
    Friend WithEvents LvMergeRight As System.Windows.Forms.ListView
    Friend WithEvents CMenuGapEditor As System.Windows.Forms.ContextMenu
    Friend WithEvents MnuGapAdd As System.Windows.Forms.MenuItem
    Friend WithEvents MnuGapRemove As System.Windows.Forms.MenuItem
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents MnuGapEdit As System.Windows.Forms.MenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents PnlRight As System.Windows.Forms.Panel
    Friend WithEvents PnlLeft As System.Windows.Forms.Panel
    Friend WithEvents CmbFileListGapEditor As System.Windows.Forms.ComboBox
    Friend WithEvents BtnGapsSave As System.Windows.Forms.Button
    Friend WithEvents MnuGapAddPart As System.Windows.Forms.MenuItem
    Friend WithEvents BtnMoveSelLeft As System.Windows.Forms.Button
    Friend WithEvents BtnMoveAllLeft As System.Windows.Forms.Button
    Friend WithEvents BtnMoveSelRight As System.Windows.Forms.Button
    Friend WithEvents BtnMoveAllRight As System.Windows.Forms.Button
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents LvMergeLeft As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents BtnMergeLeft As System.Windows.Forms.Button
    Friend WithEvents BtnMergeRight As System.Windows.Forms.Button
    Friend WithEvents PicProgress As System.Windows.Forms.PictureBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PartBarDest As System.Windows.Forms.PictureBox
    Friend WithEvents PartBarSource As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(clsFrmPartMetTools))
        Me.BtnClose = New System.Windows.Forms.Button
        Me.LvHashSet1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.CmbFileList1 = New System.Windows.Forms.ComboBox
        Me.CmbFileList2 = New System.Windows.Forms.ComboBox
        Me.LvHashSet2 = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.PnlCopyPart = New System.Windows.Forms.Panel
        Me.BtnMoveAllRight = New System.Windows.Forms.Button
        Me.BtnMoveSelRight = New System.Windows.Forms.Button
        Me.BtnMoveAllLeft = New System.Windows.Forms.Button
        Me.BtnMoveSelLeft = New System.Windows.Forms.Button
        Me.PnlRight = New System.Windows.Forms.Panel
        Me.ProgBar2 = New System.Windows.Forms.PictureBox
        Me.PnlLeft = New System.Windows.Forms.Panel
        Me.ProgBar1 = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.PnlImport = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.TxtInfo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.BtnBrowse = New System.Windows.Forms.Button
        Me.TxtPath = New System.Windows.Forms.TextBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.BtnGapsSave = New System.Windows.Forms.Button
        Me.ProgBar3 = New System.Windows.Forms.PictureBox
        Me.CmbFileListGapEditor = New System.Windows.Forms.ComboBox
        Me.LvGaps = New System.Windows.Forms.ListView
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.CMenuGapEditor = New System.Windows.Forms.ContextMenu
        Me.MnuGapAdd = New System.Windows.Forms.MenuItem
        Me.MnuGapAddPart = New System.Windows.Forms.MenuItem
        Me.MnuGapEdit = New System.Windows.Forms.MenuItem
        Me.MnuGapRemove = New System.Windows.Forms.MenuItem
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.LvMergeRight = New System.Windows.Forms.ListView
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.BtnMergeLeft = New System.Windows.Forms.Button
        Me.BtnMergeRight = New System.Windows.Forms.Button
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.LvMergeLeft = New System.Windows.Forms.ListView
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PartBarDest = New System.Windows.Forms.PictureBox
        Me.PartBarSource = New System.Windows.Forms.PictureBox
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.PicProgress = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PnlCopyPart.SuspendLayout()
        Me.PnlRight.SuspendLayout()
        Me.PnlLeft.SuspendLayout()
        Me.PnlImport.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.Location = New System.Drawing.Point(612, 400)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(92, 20)
        Me.BtnClose.TabIndex = 1
        Me.BtnClose.Text = "Close"
        '
        'LvHashSet1
        '
        Me.LvHashSet1.Activation = System.Windows.Forms.ItemActivation.TwoClick
        Me.LvHashSet1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LvHashSet1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.LvHashSet1.FullRowSelect = True
        Me.LvHashSet1.GridLines = True
        Me.LvHashSet1.HideSelection = False
        Me.LvHashSet1.Location = New System.Drawing.Point(4, 28)
        Me.LvHashSet1.MultiSelect = False
        Me.LvHashSet1.Name = "LvHashSet1"
        Me.LvHashSet1.Size = New System.Drawing.Size(304, 341)
        Me.LvHashSet1.TabIndex = 3
        Me.LvHashSet1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "No"
        Me.ColumnHeader1.Width = 36
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Hash's"
        Me.ColumnHeader2.Width = 200
        '
        'CmbFileList1
        '
        Me.CmbFileList1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmbFileList1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFileList1.Location = New System.Drawing.Point(4, 4)
        Me.CmbFileList1.Name = "CmbFileList1"
        Me.CmbFileList1.Size = New System.Drawing.Size(304, 21)
        Me.CmbFileList1.TabIndex = 6
        '
        'CmbFileList2
        '
        Me.CmbFileList2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmbFileList2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFileList2.Location = New System.Drawing.Point(4, 4)
        Me.CmbFileList2.Name = "CmbFileList2"
        Me.CmbFileList2.Size = New System.Drawing.Size(340, 21)
        Me.CmbFileList2.TabIndex = 7
        '
        'LvHashSet2
        '
        Me.LvHashSet2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LvHashSet2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.LvHashSet2.FullRowSelect = True
        Me.LvHashSet2.GridLines = True
        Me.LvHashSet2.HideSelection = False
        Me.LvHashSet2.Location = New System.Drawing.Point(4, 28)
        Me.LvHashSet2.MultiSelect = False
        Me.LvHashSet2.Name = "LvHashSet2"
        Me.LvHashSet2.Size = New System.Drawing.Size(340, 341)
        Me.LvHashSet2.TabIndex = 8
        Me.LvHashSet2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "No"
        Me.ColumnHeader3.Width = 40
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Hash's"
        Me.ColumnHeader4.Width = 200
        '
        'PnlCopyPart
        '
        Me.PnlCopyPart.Controls.Add(Me.BtnMoveAllRight)
        Me.PnlCopyPart.Controls.Add(Me.BtnMoveSelRight)
        Me.PnlCopyPart.Controls.Add(Me.BtnMoveAllLeft)
        Me.PnlCopyPart.Controls.Add(Me.BtnMoveSelLeft)
        Me.PnlCopyPart.Controls.Add(Me.PnlRight)
        Me.PnlCopyPart.Controls.Add(Me.PnlLeft)
        Me.PnlCopyPart.Controls.Add(Me.Label4)
        Me.PnlCopyPart.Controls.Add(Me.BtnClose)
        Me.PnlCopyPart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlCopyPart.Enabled = False
        Me.PnlCopyPart.Location = New System.Drawing.Point(0, 0)
        Me.PnlCopyPart.Name = "PnlCopyPart"
        Me.PnlCopyPart.Size = New System.Drawing.Size(708, 428)
        Me.PnlCopyPart.TabIndex = 9
        '
        'BtnMoveAllRight
        '
        Me.BtnMoveAllRight.Location = New System.Drawing.Point(320, 100)
        Me.BtnMoveAllRight.Name = "BtnMoveAllRight"
        Me.BtnMoveAllRight.Size = New System.Drawing.Size(40, 23)
        Me.BtnMoveAllRight.TabIndex = 17
        Me.BtnMoveAllRight.Text = ">>>"
        '
        'BtnMoveSelRight
        '
        Me.BtnMoveSelRight.Location = New System.Drawing.Point(320, 72)
        Me.BtnMoveSelRight.Name = "BtnMoveSelRight"
        Me.BtnMoveSelRight.Size = New System.Drawing.Size(40, 23)
        Me.BtnMoveSelRight.TabIndex = 16
        Me.BtnMoveSelRight.Text = "-->"
        '
        'BtnMoveAllLeft
        '
        Me.BtnMoveAllLeft.Location = New System.Drawing.Point(320, 32)
        Me.BtnMoveAllLeft.Name = "BtnMoveAllLeft"
        Me.BtnMoveAllLeft.Size = New System.Drawing.Size(40, 24)
        Me.BtnMoveAllLeft.TabIndex = 15
        Me.BtnMoveAllLeft.Text = "<<<"
        '
        'BtnMoveSelLeft
        '
        Me.BtnMoveSelLeft.Location = New System.Drawing.Point(320, 4)
        Me.BtnMoveSelLeft.Name = "BtnMoveSelLeft"
        Me.BtnMoveSelLeft.Size = New System.Drawing.Size(40, 23)
        Me.BtnMoveSelLeft.TabIndex = 14
        Me.BtnMoveSelLeft.Text = "<--"
        '
        'PnlRight
        '
        Me.PnlRight.BackColor = System.Drawing.Color.SteelBlue
        Me.PnlRight.Controls.Add(Me.ProgBar2)
        Me.PnlRight.Controls.Add(Me.LvHashSet2)
        Me.PnlRight.Controls.Add(Me.CmbFileList2)
        Me.PnlRight.Location = New System.Drawing.Point(360, 4)
        Me.PnlRight.Name = "PnlRight"
        Me.PnlRight.Size = New System.Drawing.Size(348, 393)
        Me.PnlRight.TabIndex = 13
        '
        'ProgBar2
        '
        Me.ProgBar2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgBar2.Location = New System.Drawing.Point(4, 373)
        Me.ProgBar2.Name = "ProgBar2"
        Me.ProgBar2.Size = New System.Drawing.Size(340, 16)
        Me.ProgBar2.TabIndex = 10
        Me.ProgBar2.TabStop = False
        '
        'PnlLeft
        '
        Me.PnlLeft.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.PnlLeft.Controls.Add(Me.ProgBar1)
        Me.PnlLeft.Controls.Add(Me.LvHashSet1)
        Me.PnlLeft.Controls.Add(Me.CmbFileList1)
        Me.PnlLeft.Location = New System.Drawing.Point(4, 4)
        Me.PnlLeft.Name = "PnlLeft"
        Me.PnlLeft.Size = New System.Drawing.Size(312, 393)
        Me.PnlLeft.TabIndex = 12
        '
        'ProgBar1
        '
        Me.ProgBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgBar1.Location = New System.Drawing.Point(4, 373)
        Me.ProgBar1.Name = "ProgBar1"
        Me.ProgBar1.Size = New System.Drawing.Size(308, 16)
        Me.ProgBar1.TabIndex = 9
        Me.ProgBar1.TabStop = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(20, 401)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(528, 16)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "TODO: Finish this (And Gap Editor) or make it do something usefull"
        '
        'PnlImport
        '
        Me.PnlImport.Controls.Add(Me.Label3)
        Me.PnlImport.Controls.Add(Me.Label2)
        Me.PnlImport.Controls.Add(Me.Button1)
        Me.PnlImport.Controls.Add(Me.TxtInfo)
        Me.PnlImport.Controls.Add(Me.Label1)
        Me.PnlImport.Controls.Add(Me.BtnBrowse)
        Me.PnlImport.Controls.Add(Me.TxtPath)
        Me.PnlImport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlImport.Enabled = False
        Me.PnlImport.Location = New System.Drawing.Point(0, 0)
        Me.PnlImport.Name = "PnlImport"
        Me.PnlImport.Size = New System.Drawing.Size(708, 428)
        Me.PnlImport.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label3.Location = New System.Drawing.Point(157, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(372, 12)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Only handles the 9.x meg parts. Not the smaller ones."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Status/Messages"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(576, 48)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(124, 20)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Process"
        '
        'TxtInfo
        '
        Me.TxtInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtInfo.Location = New System.Drawing.Point(4, 72)
        Me.TxtInfo.Multiline = True
        Me.TxtInfo.Name = "TxtInfo"
        Me.TxtInfo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtInfo.Size = New System.Drawing.Size(700, 352)
        Me.TxtInfo.TabIndex = 3
        Me.TxtInfo.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(164, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Locate eDonkey Part.Met file..."
        '
        'BtnBrowse
        '
        Me.BtnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnBrowse.Location = New System.Drawing.Point(652, 20)
        Me.BtnBrowse.Name = "BtnBrowse"
        Me.BtnBrowse.Size = New System.Drawing.Size(52, 20)
        Me.BtnBrowse.TabIndex = 1
        Me.BtnBrowse.Text = "Browse"
        '
        'TxtPath
        '
        Me.TxtPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtPath.Location = New System.Drawing.Point(4, 20)
        Me.TxtPath.Name = "TxtPath"
        Me.TxtPath.Size = New System.Drawing.Size(644, 20)
        Me.TxtPath.TabIndex = 0
        Me.TxtPath.Text = ""
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(716, 454)
        Me.TabControl1.TabIndex = 11
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.BtnGapsSave)
        Me.TabPage3.Controls.Add(Me.ProgBar3)
        Me.TabPage3.Controls.Add(Me.CmbFileListGapEditor)
        Me.TabPage3.Controls.Add(Me.LvGaps)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(708, 428)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Gap Editor (Ready for Testing!)"
        '
        'BtnGapsSave
        '
        Me.BtnGapsSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnGapsSave.Location = New System.Drawing.Point(664, 405)
        Me.BtnGapsSave.Name = "BtnGapsSave"
        Me.BtnGapsSave.Size = New System.Drawing.Size(44, 20)
        Me.BtnGapsSave.TabIndex = 3
        Me.BtnGapsSave.Text = "Save"
        '
        'ProgBar3
        '
        Me.ProgBar3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgBar3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ProgBar3.Location = New System.Drawing.Point(4, 405)
        Me.ProgBar3.Name = "ProgBar3"
        Me.ProgBar3.Size = New System.Drawing.Size(656, 20)
        Me.ProgBar3.TabIndex = 2
        Me.ProgBar3.TabStop = False
        '
        'CmbFileListGapEditor
        '
        Me.CmbFileListGapEditor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmbFileListGapEditor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFileListGapEditor.Location = New System.Drawing.Point(4, 4)
        Me.CmbFileListGapEditor.Name = "CmbFileListGapEditor"
        Me.CmbFileListGapEditor.Size = New System.Drawing.Size(704, 21)
        Me.CmbFileListGapEditor.TabIndex = 1
        '
        'LvGaps
        '
        Me.LvGaps.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LvGaps.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.LvGaps.ContextMenu = Me.CMenuGapEditor
        Me.LvGaps.FullRowSelect = True
        Me.LvGaps.Location = New System.Drawing.Point(4, 28)
        Me.LvGaps.Name = "LvGaps"
        Me.LvGaps.Size = New System.Drawing.Size(704, 373)
        Me.LvGaps.TabIndex = 0
        Me.LvGaps.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "No."
        Me.ColumnHeader5.Width = 42
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Gap Start"
        Me.ColumnHeader6.Width = 83
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Gap End"
        Me.ColumnHeader7.Width = 88
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Gap Size"
        Me.ColumnHeader8.Width = 82
        '
        'CMenuGapEditor
        '
        Me.CMenuGapEditor.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuGapAdd, Me.MnuGapAddPart, Me.MnuGapEdit, Me.MnuGapRemove})
        '
        'MnuGapAdd
        '
        Me.MnuGapAdd.Index = 0
        Me.MnuGapAdd.Text = "Add (Enter Values)"
        '
        'MnuGapAddPart
        '
        Me.MnuGapAddPart.Index = 1
        Me.MnuGapAddPart.Text = "Add (Choose Part)"
        '
        'MnuGapEdit
        '
        Me.MnuGapEdit.Index = 2
        Me.MnuGapEdit.Text = "Edit"
        '
        'MnuGapRemove
        '
        Me.MnuGapRemove.Index = 3
        Me.MnuGapRemove.Text = "Remove"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.LvMergeRight)
        Me.TabPage4.Controls.Add(Me.BtnMergeLeft)
        Me.TabPage4.Controls.Add(Me.BtnMergeRight)
        Me.TabPage4.Controls.Add(Me.Splitter1)
        Me.TabPage4.Controls.Add(Me.LvMergeLeft)
        Me.TabPage4.Controls.Add(Me.Panel1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(708, 428)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Download Merger (Ready for testing!)"
        '
        'LvMergeRight
        '
        Me.LvMergeRight.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader12})
        Me.LvMergeRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvMergeRight.FullRowSelect = True
        Me.LvMergeRight.GridLines = True
        Me.LvMergeRight.HideSelection = False
        Me.LvMergeRight.Location = New System.Drawing.Point(380, 0)
        Me.LvMergeRight.MultiSelect = False
        Me.LvMergeRight.Name = "LvMergeRight"
        Me.LvMergeRight.Size = New System.Drawing.Size(328, 392)
        Me.LvMergeRight.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.LvMergeRight, "Download List")
        Me.LvMergeRight.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "FileName"
        Me.ColumnHeader11.Width = 232
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "FileSize"
        Me.ColumnHeader12.Width = 92
        '
        'BtnMergeLeft
        '
        Me.BtnMergeLeft.Location = New System.Drawing.Point(332, 44)
        Me.BtnMergeLeft.Name = "BtnMergeLeft"
        Me.BtnMergeLeft.Size = New System.Drawing.Size(44, 20)
        Me.BtnMergeLeft.TabIndex = 5
        Me.BtnMergeLeft.Text = "<<<"
        Me.ToolTip1.SetToolTip(Me.BtnMergeLeft, "Merge All Applicable Data Left (Detination <-- Source)")
        '
        'BtnMergeRight
        '
        Me.BtnMergeRight.Location = New System.Drawing.Point(332, 16)
        Me.BtnMergeRight.Name = "BtnMergeRight"
        Me.BtnMergeRight.Size = New System.Drawing.Size(44, 23)
        Me.BtnMergeRight.TabIndex = 4
        Me.BtnMergeRight.Text = ">>>"
        Me.ToolTip1.SetToolTip(Me.BtnMergeRight, "Merge All Applicable Data Right (Source --> Destination)")
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(328, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(52, 392)
        Me.Splitter1.TabIndex = 7
        Me.Splitter1.TabStop = False
        '
        'LvMergeLeft
        '
        Me.LvMergeLeft.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader9, Me.ColumnHeader10})
        Me.LvMergeLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.LvMergeLeft.FullRowSelect = True
        Me.LvMergeLeft.GridLines = True
        Me.LvMergeLeft.HideSelection = False
        Me.LvMergeLeft.Location = New System.Drawing.Point(0, 0)
        Me.LvMergeLeft.MultiSelect = False
        Me.LvMergeLeft.Name = "LvMergeLeft"
        Me.LvMergeLeft.Size = New System.Drawing.Size(328, 392)
        Me.LvMergeLeft.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.LvMergeLeft, "Download List")
        Me.LvMergeLeft.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "FileName"
        Me.ColumnHeader9.Width = 232
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "FileSize"
        Me.ColumnHeader10.Width = 92
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.PartBarDest)
        Me.Panel1.Controls.Add(Me.PartBarSource)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 392)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(708, 36)
        Me.Panel1.TabIndex = 8
        '
        'PartBarDest
        '
        Me.PartBarDest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PartBarDest.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PartBarDest.Location = New System.Drawing.Point(0, 19)
        Me.PartBarDest.Name = "PartBarDest"
        Me.PartBarDest.Size = New System.Drawing.Size(708, 16)
        Me.PartBarDest.TabIndex = 1
        Me.PartBarDest.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PartBarDest, "Destination Data Bar. Shows blocks of data (Gray). Gaps are Blue. Gaps that will " & _
                "recieve data from the Source are Lightened.")
        '
        'PartBarSource
        '
        Me.PartBarSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PartBarSource.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PartBarSource.Location = New System.Drawing.Point(0, 2)
        Me.PartBarSource.Name = "PartBarSource"
        Me.PartBarSource.Size = New System.Drawing.Size(708, 16)
        Me.PartBarSource.TabIndex = 0
        Me.PartBarSource.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PartBarSource, "Source Data Bar. Shows blocks of data (Gray). Gaps are Blue. Parts that can be co" & _
                "pied to the destination bar are Lightened.")
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.PnlImport)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(708, 428)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Hybrid Part Importer (Disabled)"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.PnlCopyPart)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(708, 428)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Part Copier (Disabled)"
        '
        'PicProgress
        '
        Me.PicProgress.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicProgress.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PicProgress.Location = New System.Drawing.Point(0, 454)
        Me.PicProgress.Name = "PicProgress"
        Me.PicProgress.Size = New System.Drawing.Size(716, 16)
        Me.PicProgress.TabIndex = 12
        Me.PicProgress.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicProgress, "Progress Bar")
        '
        'clsFrmPartMetTools
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(716, 470)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.PicProgress)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(636, 324)
        Me.Name = "clsFrmPartMetTools"
        Me.Text = "Download Related Tools"
        Me.PnlCopyPart.ResumeLayout(False)
        Me.PnlRight.ResumeLayout(False)
        Me.PnlLeft.ResumeLayout(False)
        Me.PnlImport.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
