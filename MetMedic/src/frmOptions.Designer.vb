Partial Class FrmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PnlBottom As System.Windows.Forms.Panel
    Friend WithEvents PnlTop As System.Windows.Forms.Panel
    Friend WithEvents PnlLeft As System.Windows.Forms.Panel
    Friend WithEvents BtnApply As System.Windows.Forms.Button
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PnlBody As System.Windows.Forms.Panel
    Friend WithEvents ImListOptionsIcons As System.Windows.Forms.ImageList
    Friend WithEvents PnlKnownMet As System.Windows.Forms.Panel
    Friend WithEvents LvOptions As System.Windows.Forms.ListView
    Friend WithEvents ChkKnownmetHideDupes As System.Windows.Forms.CheckBox
    Friend WithEvents ChkKnownmetMergeDupes As System.Windows.Forms.CheckBox
    Friend WithEvents lbltimecustom As System.Windows.Forms.Label
    Friend WithEvents lbltimedefault As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTimeTemplate As System.Windows.Forms.TextBox
    Friend WithEvents RdoTimeCustom As System.Windows.Forms.RadioButton
    Friend WithEvents RdoTimeDefault As System.Windows.Forms.RadioButton
    Friend WithEvents PnlTimeFormat As System.Windows.Forms.Panel
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents OptFileSize2 As System.Windows.Forms.RadioButton
    Public WithEvents OptFileSize0 As System.Windows.Forms.RadioButton
    Public WithEvents OptFileSize1 As System.Windows.Forms.RadioButton
    Friend WithEvents FrmOptionsLog As System.Windows.Forms.GroupBox
    Friend WithEvents ChkVerbose As System.Windows.Forms.CheckBox
    Friend WithEvents TxtOptionsLogSize As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents LblOptionsLogAltColour As System.Windows.Forms.Label
    Friend WithEvents ChkOptionsLogCommit As System.Windows.Forms.CheckBox
    Friend WithEvents GrpOptionsBackup As System.Windows.Forms.GroupBox
    Friend WithEvents RdoBackupOption2 As System.Windows.Forms.RadioButton
    Friend WithEvents RdoBackupOption1 As System.Windows.Forms.RadioButton
    Friend WithEvents RdoBackupOption0 As System.Windows.Forms.RadioButton
    Friend WithEvents ChkBackupNag As System.Windows.Forms.CheckBox
    Friend WithEvents ChkOrphaned As System.Windows.Forms.CheckBox
    Friend WithEvents TxtPreviewerDescription As System.Windows.Forms.TextBox
    Friend WithEvents LvPreviewers As System.Windows.Forms.ListView
    Public WithEvents BtnDelimAddTab As System.Windows.Forms.Button
    Public WithEvents BtnAddHex2 As System.Windows.Forms.Button
    Public WithEvents BtnAddHex1 As System.Windows.Forms.Button
    Public WithEvents TxtHexDelim As System.Windows.Forms.TextBox
    Public WithEvents TxtHexNew As System.Windows.Forms.TextBox
    Public WithEvents LblDelim As System.Windows.Forms.Label
    Public WithEvents LblNewLine As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents BtnNewLineAddCrLf As System.Windows.Forms.Button
    Public WithEvents TxtNewline As System.Windows.Forms.TextBox
    Public WithEvents TxtDelim As System.Windows.Forms.TextBox
    Public WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader35 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader37 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader43 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader36 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader42 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader44 As System.Windows.Forms.ColumnHeader
    Friend WithEvents PnlIpFilter As System.Windows.Forms.Panel
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtIpBlock As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkIpFilterMergeNeighboringitems As System.Windows.Forms.CheckBox
    Friend WithEvents ChkIpFilterHandleDupes As System.Windows.Forms.CheckBox
    Friend WithEvents ChkAutoLocateMetPath As System.Windows.Forms.CheckBox
    Friend WithEvents BtnLocateEmuleFolder As System.Windows.Forms.Button
    Friend WithEvents TxtEmuleFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PnlDownloads As System.Windows.Forms.Panel
    Friend WithEvents PnlFormatting As System.Windows.Forms.Panel
    Friend WithEvents PnlBackup As System.Windows.Forms.Panel
    Friend WithEvents PnlLog As System.Windows.Forms.Panel
    Friend WithEvents PnlGeneral As System.Windows.Forms.Panel
    Friend WithEvents cMenuPreviewer As System.Windows.Forms.ContextMenu
    Friend WithEvents cMenuPreviewerAdd As System.Windows.Forms.MenuItem
    Friend WithEvents cMenuPreviewerEdit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents cMenuPreviewerRemove As System.Windows.Forms.MenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ChkColouredKnownMet As System.Windows.Forms.CheckBox
    Friend WithEvents ChkColouredClientsMet As System.Windows.Forms.CheckBox
    Friend WithEvents ChkColouredDownloads As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPartHistory As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents LblProgressStart As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents LblProgressEnd As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Known.Met", 0)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Downloads", 1)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("IpFilter", 2)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("--")
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("General", 3)
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Formatting", 4)
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Log", 5)
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Backup System", 6)
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmOptions))
        Me.PnlBottom = New System.Windows.Forms.Panel()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.BtnApply = New System.Windows.Forms.Button()
        Me.PnlTop = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PnlLeft = New System.Windows.Forms.Panel()
        Me.LvOptions = New System.Windows.Forms.ListView()
        Me.ImListOptionsIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.PnlBody = New System.Windows.Forms.Panel()
        Me.PnlGeneral = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ChkColouredDownloads = New System.Windows.Forms.CheckBox()
        Me.ChkColouredClientsMet = New System.Windows.Forms.CheckBox()
        Me.ChkColouredKnownMet = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtEmuleFolder = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.BtnLocateEmuleFolder = New System.Windows.Forms.Button()
        Me.ChkAutoLocateMetPath = New System.Windows.Forms.CheckBox()
        Me.LblProgressEnd = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LblProgressStart = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.PnlFormatting = New System.Windows.Forms.Panel()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.OptFileSize2 = New System.Windows.Forms.RadioButton()
        Me.OptFileSize0 = New System.Windows.Forms.RadioButton()
        Me.OptFileSize1 = New System.Windows.Forms.RadioButton()
        Me.TxtTimeTemplate = New System.Windows.Forms.TextBox()
        Me.RdoTimeCustom = New System.Windows.Forms.RadioButton()
        Me.RdoTimeDefault = New System.Windows.Forms.RadioButton()
        Me.PnlTimeFormat = New System.Windows.Forms.Panel()
        Me.lbltimecustom = New System.Windows.Forms.Label()
        Me.lbltimedefault = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TxtNewline = New System.Windows.Forms.TextBox()
        Me.LblNewLine = New System.Windows.Forms.Label()
        Me.TxtDelim = New System.Windows.Forms.TextBox()
        Me.BtnNewLineAddCrLf = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.BtnDelimAddTab = New System.Windows.Forms.Button()
        Me.BtnAddHex2 = New System.Windows.Forms.Button()
        Me.BtnAddHex1 = New System.Windows.Forms.Button()
        Me.TxtHexDelim = New System.Windows.Forms.TextBox()
        Me.TxtHexNew = New System.Windows.Forms.TextBox()
        Me.LblDelim = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.PnlBackup = New System.Windows.Forms.Panel()
        Me.GrpOptionsBackup = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.RdoBackupOption2 = New System.Windows.Forms.RadioButton()
        Me.RdoBackupOption1 = New System.Windows.Forms.RadioButton()
        Me.RdoBackupOption0 = New System.Windows.Forms.RadioButton()
        Me.ChkBackupNag = New System.Windows.Forms.CheckBox()
        Me.PnlKnownMet = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ChkKnownmetMergeDupes = New System.Windows.Forms.CheckBox()
        Me.ChkKnownmetHideDupes = New System.Windows.Forms.CheckBox()
        Me.ChkPartHistory = New System.Windows.Forms.CheckBox()
        Me.PnlDownloads = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtPreviewerDescription = New System.Windows.Forms.TextBox()
        Me.LvPreviewers = New System.Windows.Forms.ListView()
        Me.ColumnHeader35 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader37 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader43 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader36 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader42 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader44 = New System.Windows.Forms.ColumnHeader()
        Me.cMenuPreviewer = New System.Windows.Forms.ContextMenu()
        Me.cMenuPreviewerAdd = New System.Windows.Forms.MenuItem()
        Me.cMenuPreviewerEdit = New System.Windows.Forms.MenuItem()
        Me.MenuItem23 = New System.Windows.Forms.MenuItem()
        Me.cMenuPreviewerRemove = New System.Windows.Forms.MenuItem()
        Me.ChkOrphaned = New System.Windows.Forms.CheckBox()
        Me.PnlIpFilter = New System.Windows.Forms.Panel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ChkIpFilterMergeNeighboringitems = New System.Windows.Forms.CheckBox()
        Me.ChkIpFilterHandleDupes = New System.Windows.Forms.CheckBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtIpBlock = New System.Windows.Forms.TextBox()
        Me.PnlLog = New System.Windows.Forms.Panel()
        Me.FrmOptionsLog = New System.Windows.Forms.GroupBox()
        Me.ChkVerbose = New System.Windows.Forms.CheckBox()
        Me.TxtOptionsLogSize = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.LblOptionsLogAltColour = New System.Windows.Forms.Label()
        Me.ChkOptionsLogCommit = New System.Windows.Forms.CheckBox()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.PnlBottom.SuspendLayout()
        Me.PnlTop.SuspendLayout()
        Me.PnlLeft.SuspendLayout()
        Me.PnlBody.SuspendLayout()
        Me.PnlGeneral.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.PnlFormatting.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.PnlBackup.SuspendLayout()
        Me.GrpOptionsBackup.SuspendLayout()
        Me.PnlKnownMet.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.PnlDownloads.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.PnlIpFilter.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.PnlLog.SuspendLayout()
        Me.FrmOptionsLog.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlBottom
        '
        Me.PnlBottom.Controls.Add(Me.BtnCancel)
        Me.PnlBottom.Controls.Add(Me.BtnOk)
        Me.PnlBottom.Controls.Add(Me.BtnApply)
        Me.PnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PnlBottom.Location = New System.Drawing.Point(0, 446)
        Me.PnlBottom.Name = "PnlBottom"
        Me.PnlBottom.Size = New System.Drawing.Size(756, 24)
        Me.PnlBottom.TabIndex = 0
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.Location = New System.Drawing.Point(680, 4)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 20)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = "Cancel"
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.Location = New System.Drawing.Point(600, 4)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(75, 20)
        Me.BtnOk.TabIndex = 1
        Me.BtnOk.Text = "Ok"
        '
        'BtnApply
        '
        Me.BtnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnApply.Location = New System.Drawing.Point(496, 4)
        Me.BtnApply.Name = "BtnApply"
        Me.BtnApply.Size = New System.Drawing.Size(75, 20)
        Me.BtnApply.TabIndex = 0
        Me.BtnApply.Text = "Apply"
        '
        'PnlTop
        '
        Me.PnlTop.Controls.Add(Me.Label1)
        Me.PnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop.Name = "PnlTop"
        Me.PnlTop.Size = New System.Drawing.Size(756, 32)
        Me.PnlTop.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(156, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Options..."
        '
        'PnlLeft
        '
        Me.PnlLeft.Controls.Add(Me.LvOptions)
        Me.PnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PnlLeft.Location = New System.Drawing.Point(0, 32)
        Me.PnlLeft.Name = "PnlLeft"
        Me.PnlLeft.Size = New System.Drawing.Size(124, 414)
        Me.PnlLeft.TabIndex = 4
        '
        'LvOptions
        '
        Me.LvOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvOptions.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LvOptions.HideSelection = False
        Me.LvOptions.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8})
        Me.LvOptions.Location = New System.Drawing.Point(0, 0)
        Me.LvOptions.MultiSelect = False
        Me.LvOptions.Name = "LvOptions"
        Me.LvOptions.Size = New System.Drawing.Size(124, 414)
        Me.LvOptions.SmallImageList = Me.ImListOptionsIcons
        Me.LvOptions.TabIndex = 0
        Me.LvOptions.View = System.Windows.Forms.View.List
        '
        'ImListOptionsIcons
        '
        Me.ImListOptionsIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImListOptionsIcons.ImageStream = CType(resources.GetObject("ImListOptionsIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImListOptionsIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'PnlBody
        '
        Me.PnlBody.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlBody.Controls.Add(Me.PnlGeneral)
        Me.PnlBody.Controls.Add(Me.PnlFormatting)
        Me.PnlBody.Controls.Add(Me.PnlBackup)
        Me.PnlBody.Controls.Add(Me.PnlKnownMet)
        Me.PnlBody.Controls.Add(Me.PnlDownloads)
        Me.PnlBody.Controls.Add(Me.PnlIpFilter)
        Me.PnlBody.Controls.Add(Me.PnlLog)
        Me.PnlBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBody.Location = New System.Drawing.Point(132, 32)
        Me.PnlBody.Name = "PnlBody"
        Me.PnlBody.Size = New System.Drawing.Size(624, 414)
        Me.PnlBody.TabIndex = 6
        '
        'PnlGeneral
        '
        Me.PnlGeneral.AutoScroll = True
        Me.PnlGeneral.Controls.Add(Me.GroupBox3)
        Me.PnlGeneral.Location = New System.Drawing.Point(16, 60)
        Me.PnlGeneral.Name = "PnlGeneral"
        Me.PnlGeneral.Size = New System.Drawing.Size(580, 248)
        Me.PnlGeneral.TabIndex = 81
        Me.PnlGeneral.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.ChkColouredDownloads)
        Me.GroupBox3.Controls.Add(Me.ChkColouredClientsMet)
        Me.GroupBox3.Controls.Add(Me.ChkColouredKnownMet)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.TxtEmuleFolder)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.BtnLocateEmuleFolder)
        Me.GroupBox3.Controls.Add(Me.ChkAutoLocateMetPath)
        Me.GroupBox3.Controls.Add(Me.LblProgressEnd)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.LblProgressStart)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(572, 216)
        Me.GroupBox3.TabIndex = 102
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "General"
        '
        'ChkColouredDownloads
        '
        Me.ChkColouredDownloads.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkColouredDownloads.Location = New System.Drawing.Point(12, 128)
        Me.ChkColouredDownloads.Name = "ChkColouredDownloads"
        Me.ChkColouredDownloads.Size = New System.Drawing.Size(552, 16)
        Me.ChkColouredDownloads.TabIndex = 101
        Me.ChkColouredDownloads.Text = "Downloads List"
        '
        'ChkColouredClientsMet
        '
        Me.ChkColouredClientsMet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkColouredClientsMet.Location = New System.Drawing.Point(12, 112)
        Me.ChkColouredClientsMet.Name = "ChkColouredClientsMet"
        Me.ChkColouredClientsMet.Size = New System.Drawing.Size(552, 16)
        Me.ChkColouredClientsMet.TabIndex = 100
        Me.ChkColouredClientsMet.Text = "Clients.Met List"
        '
        'ChkColouredKnownMet
        '
        Me.ChkColouredKnownMet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkColouredKnownMet.Location = New System.Drawing.Point(12, 96)
        Me.ChkColouredKnownMet.Name = "ChkColouredKnownMet"
        Me.ChkColouredKnownMet.Size = New System.Drawing.Size(552, 16)
        Me.ChkColouredKnownMet.TabIndex = 99
        Me.ChkColouredKnownMet.Text = "Known.Met List"
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(4, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(560, 16)
        Me.Label2.TabIndex = 98
        Me.Label2.Text = "Colour ListView Items:"
        '
        'TxtEmuleFolder
        '
        Me.TxtEmuleFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtEmuleFolder.Location = New System.Drawing.Point(12, 32)
        Me.TxtEmuleFolder.Name = "TxtEmuleFolder"
        Me.TxtEmuleFolder.Size = New System.Drawing.Size(524, 20)
        Me.TxtEmuleFolder.TabIndex = 94
        Me.TxtEmuleFolder.Text = ""
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(4, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(192, 16)
        Me.Label25.TabIndex = 96
        Me.Label25.Text = "Please Locate eMules folder:"
        '
        'BtnLocateEmuleFolder
        '
        Me.BtnLocateEmuleFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnLocateEmuleFolder.Image = CType(resources.GetObject("BtnLocateEmuleFolder.Image"), System.Drawing.Image)
        Me.BtnLocateEmuleFolder.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnLocateEmuleFolder.Location = New System.Drawing.Point(540, 32)
        Me.BtnLocateEmuleFolder.Name = "BtnLocateEmuleFolder"
        Me.BtnLocateEmuleFolder.Size = New System.Drawing.Size(25, 21)
        Me.BtnLocateEmuleFolder.TabIndex = 95
        '
        'ChkAutoLocateMetPath
        '
        Me.ChkAutoLocateMetPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkAutoLocateMetPath.Checked = True
        Me.ChkAutoLocateMetPath.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAutoLocateMetPath.Location = New System.Drawing.Point(12, 56)
        Me.ChkAutoLocateMetPath.Name = "ChkAutoLocateMetPath"
        Me.ChkAutoLocateMetPath.Size = New System.Drawing.Size(552, 16)
        Me.ChkAutoLocateMetPath.TabIndex = 97
        Me.ChkAutoLocateMetPath.Text = "Attempt to locate default .met files and incoming dir automatically"
        '
        'LblProgressEnd
        '
        Me.LblProgressEnd.BackColor = System.Drawing.Color.Black
        Me.LblProgressEnd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblProgressEnd.Location = New System.Drawing.Point(12, 192)
        Me.LblProgressEnd.Name = "LblProgressEnd"
        Me.LblProgressEnd.Size = New System.Drawing.Size(40, 16)
        Me.LblProgressEnd.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(4, 152)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(560, 16)
        Me.Label7.TabIndex = 103
        Me.Label7.Text = "Progress Bar Colours:"
        '
        'LblProgressStart
        '
        Me.LblProgressStart.BackColor = System.Drawing.Color.Black
        Me.LblProgressStart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblProgressStart.Location = New System.Drawing.Point(12, 172)
        Me.LblProgressStart.Name = "LblProgressStart"
        Me.LblProgressStart.Size = New System.Drawing.Size(40, 16)
        Me.LblProgressStart.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.Location = New System.Drawing.Point(56, 172)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(508, 16)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "Start Colour"
        '
        'Label19
        '
        Me.Label19.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.Location = New System.Drawing.Point(56, 192)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(508, 16)
        Me.Label19.TabIndex = 3
        Me.Label19.Text = "End Colour"
        '
        'PnlFormatting
        '
        Me.PnlFormatting.AutoScroll = True
        Me.PnlFormatting.Controls.Add(Me.Frame2)
        Me.PnlFormatting.Location = New System.Drawing.Point(104, 8)
        Me.PnlFormatting.Name = "PnlFormatting"
        Me.PnlFormatting.Size = New System.Drawing.Size(488, 388)
        Me.PnlFormatting.TabIndex = 79
        Me.PnlFormatting.Visible = False
        '
        'Frame2
        '
        Me.Frame2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.Label14)
        Me.Frame2.Controls.Add(Me.Label13)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.OptFileSize2)
        Me.Frame2.Controls.Add(Me.OptFileSize0)
        Me.Frame2.Controls.Add(Me.OptFileSize1)
        Me.Frame2.Controls.Add(Me.TxtTimeTemplate)
        Me.Frame2.Controls.Add(Me.PnlTimeFormat)
        Me.PnlTimeFormat.Controls.Add(Me.RdoTimeCustom)
        Me.PnlTimeFormat.Controls.Add(Me.RdoTimeDefault)
        Me.Frame2.Controls.Add(Me.lbltimecustom)
        Me.Frame2.Controls.Add(Me.lbltimedefault)
        Me.Frame2.Controls.Add(Me.Label27)
        Me.Frame2.Controls.Add(Me.TextBox2)
        Me.Frame2.Controls.Add(Me.TxtNewline)
        Me.Frame2.Controls.Add(Me.LblNewLine)
        Me.Frame2.Controls.Add(Me.TxtDelim)
        Me.Frame2.Controls.Add(Me.BtnNewLineAddCrLf)
        Me.Frame2.Controls.Add(Me.Label17)
        Me.Frame2.Controls.Add(Me.BtnDelimAddTab)
        Me.Frame2.Controls.Add(Me.BtnAddHex2)
        Me.Frame2.Controls.Add(Me.BtnAddHex1)
        Me.Frame2.Controls.Add(Me.TxtHexDelim)
        Me.Frame2.Controls.Add(Me.TxtHexNew)
        Me.Frame2.Controls.Add(Me.LblDelim)
        Me.Frame2.Controls.Add(Me.Label18)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(4, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(476, 376)
        Me.Frame2.TabIndex = 77
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Formatting"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(4, 264)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 16)
        Me.Label14.TabIndex = 98
        Me.Label14.Text = ".CSV Output:"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(4, 84)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 16)
        Me.Label13.TabIndex = 97
        Me.Label13.Text = "Time:"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(4, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 16)
        Me.Label5.TabIndex = 96
        Me.Label5.Text = "FileSizes:"
        '
        'OptFileSize2
        '
        Me.OptFileSize2.BackColor = System.Drawing.SystemColors.Control
        Me.OptFileSize2.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptFileSize2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptFileSize2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptFileSize2.Location = New System.Drawing.Point(16, 64)
        Me.OptFileSize2.Name = "OptFileSize2"
        Me.OptFileSize2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptFileSize2.Size = New System.Drawing.Size(308, 16)
        Me.OptFileSize2.TabIndex = 95
        Me.OptFileSize2.TabStop = True
        Me.OptFileSize2.Text = "None: Thousands seperated by comma's"
        '
        'OptFileSize0
        '
        Me.OptFileSize0.BackColor = System.Drawing.SystemColors.Control
        Me.OptFileSize0.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptFileSize0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptFileSize0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptFileSize0.Location = New System.Drawing.Point(16, 32)
        Me.OptFileSize0.Name = "OptFileSize0"
        Me.OptFileSize0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptFileSize0.Size = New System.Drawing.Size(308, 17)
        Me.OptFileSize0.TabIndex = 78
        Me.OptFileSize0.TabStop = True
        Me.OptFileSize0.Text = "Style 1: 0-1023 bytes, 1.0 - 10,000 kb etc"
        '
        'OptFileSize1
        '
        Me.OptFileSize1.BackColor = System.Drawing.SystemColors.Control
        Me.OptFileSize1.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptFileSize1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptFileSize1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptFileSize1.Location = New System.Drawing.Point(16, 48)
        Me.OptFileSize1.Name = "OptFileSize1"
        Me.OptFileSize1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptFileSize1.Size = New System.Drawing.Size(308, 17)
        Me.OptFileSize1.TabIndex = 79
        Me.OptFileSize1.TabStop = True
        Me.OptFileSize1.Text = "Style 2: 0-1023 bytes, 1.00-1023 kb, 1.00-1023 mb etc.."
        '
        'TxtTimeTemplate
        '
        Me.TxtTimeTemplate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtTimeTemplate.Location = New System.Drawing.Point(16, 160)
        Me.TxtTimeTemplate.Multiline = True
        Me.TxtTimeTemplate.Name = "TxtTimeTemplate"
        Me.TxtTimeTemplate.Size = New System.Drawing.Size(452, 44)
        Me.TxtTimeTemplate.TabIndex = 2
        Me.TxtTimeTemplate.Text = ""
        '
        'PnlTimeFormat: the time buttons' own group, apart from the file size buttons
        '
        Me.PnlTimeFormat.Location = New System.Drawing.Point(16, 100)
        Me.PnlTimeFormat.Size = New System.Drawing.Size(64, 36)
        '
        'RdoTimeCustom
        '
        Me.RdoTimeCustom.Location = New System.Drawing.Point(0, 20)
        Me.RdoTimeCustom.Name = "RdoTimeCustom"
        Me.RdoTimeCustom.Size = New System.Drawing.Size(64, 16)
        Me.RdoTimeCustom.TabIndex = 1
        Me.RdoTimeCustom.Text = "Custom"
        '
        'RdoTimeDefault
        '
        Me.RdoTimeDefault.Location = New System.Drawing.Point(0, 0)
        Me.RdoTimeDefault.Name = "RdoTimeDefault"
        Me.RdoTimeDefault.Size = New System.Drawing.Size(64, 16)
        Me.RdoTimeDefault.TabIndex = 0
        Me.RdoTimeDefault.Text = "Default"
        '
        'lbltimecustom
        '
        Me.lbltimecustom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbltimecustom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbltimecustom.Location = New System.Drawing.Point(84, 120)
        Me.lbltimecustom.Name = "lbltimecustom"
        Me.lbltimecustom.Size = New System.Drawing.Size(384, 16)
        Me.lbltimecustom.TabIndex = 8
        '
        'lbltimedefault
        '
        Me.lbltimedefault.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbltimedefault.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbltimedefault.Location = New System.Drawing.Point(84, 100)
        Me.lbltimedefault.Name = "lbltimedefault"
        Me.lbltimedefault.Size = New System.Drawing.Size(384, 16)
        Me.lbltimedefault.TabIndex = 7
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(16, 140)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(116, 16)
        Me.Label27.TabIndex = 5
        Me.Label27.Text = "Template:"
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Location = New System.Drawing.Point(16, 208)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(452, 48)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Text = "Supported Keywords:" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "%day%, %month%, %date%, %hour%, %minute%, %second%, %year%" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "They w" & _
            "ill be replaced with the appropriate date/time segments.. All other chars will" & _
            " be preserved."
        '
        'TxtNewline
        '
        Me.TxtNewline.AcceptsReturn = True
        Me.TxtNewline.AutoSize = False
        Me.TxtNewline.BackColor = System.Drawing.SystemColors.Window
        Me.TxtNewline.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtNewline.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNewline.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtNewline.Location = New System.Drawing.Point(64, 324)
        Me.TxtNewline.MaxLength = 0
        Me.TxtNewline.Name = "TxtNewline"
        Me.TxtNewline.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtNewline.Size = New System.Drawing.Size(232, 16)
        Me.TxtNewline.TabIndex = 67
        Me.TxtNewline.Text = ""
        '
        'LblNewLine
        '
        Me.LblNewLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblNewLine.BackColor = System.Drawing.SystemColors.Control
        Me.LblNewLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblNewLine.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblNewLine.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblNewLine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblNewLine.Location = New System.Drawing.Point(300, 320)
        Me.LblNewLine.Name = "LblNewLine"
        Me.LblNewLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblNewLine.Size = New System.Drawing.Size(168, 36)
        Me.LblNewLine.TabIndex = 75
        '
        'TxtDelim
        '
        Me.TxtDelim.AcceptsReturn = True
        Me.TxtDelim.AutoSize = False
        Me.TxtDelim.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDelim.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDelim.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDelim.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDelim.Location = New System.Drawing.Point(64, 284)
        Me.TxtDelim.MaxLength = 0
        Me.TxtDelim.Name = "TxtDelim"
        Me.TxtDelim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDelim.Size = New System.Drawing.Size(232, 17)
        Me.TxtDelim.TabIndex = 64
        Me.TxtDelim.Text = ""
        '
        'BtnNewLineAddCrLf
        '
        Me.BtnNewLineAddCrLf.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNewLineAddCrLf.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnNewLineAddCrLf.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnNewLineAddCrLf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnNewLineAddCrLf.Location = New System.Drawing.Point(64, 340)
        Me.BtnNewLineAddCrLf.Name = "BtnNewLineAddCrLf"
        Me.BtnNewLineAddCrLf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnNewLineAddCrLf.Size = New System.Drawing.Size(37, 17)
        Me.BtnNewLineAddCrLf.TabIndex = 73
        Me.BtnNewLineAddCrLf.Text = "CrLf"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(12, 284)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(52, 13)
        Me.Label17.TabIndex = 65
        Me.Label17.Text = "Delimiter:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnDelimAddTab
        '
        Me.BtnDelimAddTab.BackColor = System.Drawing.SystemColors.Control
        Me.BtnDelimAddTab.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnDelimAddTab.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDelimAddTab.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnDelimAddTab.Location = New System.Drawing.Point(64, 300)
        Me.BtnDelimAddTab.Name = "BtnDelimAddTab"
        Me.BtnDelimAddTab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnDelimAddTab.Size = New System.Drawing.Size(37, 17)
        Me.BtnDelimAddTab.TabIndex = 72
        Me.BtnDelimAddTab.Text = "Tab"
        '
        'BtnAddHex2
        '
        Me.BtnAddHex2.BackColor = System.Drawing.SystemColors.Control
        Me.BtnAddHex2.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnAddHex2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAddHex2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnAddHex2.Location = New System.Drawing.Point(148, 340)
        Me.BtnAddHex2.Name = "BtnAddHex2"
        Me.BtnAddHex2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnAddHex2.Size = New System.Drawing.Size(148, 17)
        Me.BtnAddHex2.TabIndex = 71
        Me.BtnAddHex2.Text = "<<== Add Hex character"
        '
        'BtnAddHex1
        '
        Me.BtnAddHex1.BackColor = System.Drawing.SystemColors.Control
        Me.BtnAddHex1.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnAddHex1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAddHex1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnAddHex1.Location = New System.Drawing.Point(148, 300)
        Me.BtnAddHex1.Name = "BtnAddHex1"
        Me.BtnAddHex1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnAddHex1.Size = New System.Drawing.Size(148, 17)
        Me.BtnAddHex1.TabIndex = 70
        Me.BtnAddHex1.Text = "<<== Add Hex character"
        '
        'TxtHexDelim
        '
        Me.TxtHexDelim.AcceptsReturn = True
        Me.TxtHexDelim.AutoSize = False
        Me.TxtHexDelim.BackColor = System.Drawing.SystemColors.Window
        Me.TxtHexDelim.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtHexDelim.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHexDelim.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtHexDelim.Location = New System.Drawing.Point(112, 304)
        Me.TxtHexDelim.MaxLength = 0
        Me.TxtHexDelim.Name = "TxtHexDelim"
        Me.TxtHexDelim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtHexDelim.Size = New System.Drawing.Size(32, 16)
        Me.TxtHexDelim.TabIndex = 68
        Me.TxtHexDelim.Text = ""
        '
        'TxtHexNew
        '
        Me.TxtHexNew.AcceptsReturn = True
        Me.TxtHexNew.AutoSize = False
        Me.TxtHexNew.BackColor = System.Drawing.SystemColors.Window
        Me.TxtHexNew.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtHexNew.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHexNew.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtHexNew.Location = New System.Drawing.Point(112, 344)
        Me.TxtHexNew.MaxLength = 0
        Me.TxtHexNew.Name = "TxtHexNew"
        Me.TxtHexNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtHexNew.Size = New System.Drawing.Size(32, 16)
        Me.TxtHexNew.TabIndex = 69
        Me.TxtHexNew.Text = ""
        '
        'LblDelim
        '
        Me.LblDelim.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblDelim.BackColor = System.Drawing.SystemColors.Control
        Me.LblDelim.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblDelim.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblDelim.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDelim.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblDelim.Location = New System.Drawing.Point(300, 280)
        Me.LblDelim.Name = "LblDelim"
        Me.LblDelim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblDelim.Size = New System.Drawing.Size(168, 36)
        Me.LblDelim.TabIndex = 74
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(12, 324)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(48, 13)
        Me.Label18.TabIndex = 66
        Me.Label18.Text = "Newline:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PnlBackup
        '
        Me.PnlBackup.AutoScroll = True
        Me.PnlBackup.Controls.Add(Me.GrpOptionsBackup)
        Me.PnlBackup.Location = New System.Drawing.Point(8, 12)
        Me.PnlBackup.Name = "PnlBackup"
        Me.PnlBackup.Size = New System.Drawing.Size(516, 148)
        Me.PnlBackup.TabIndex = 92
        Me.PnlBackup.Visible = False
        '
        'GrpOptionsBackup
        '
        Me.GrpOptionsBackup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpOptionsBackup.Controls.Add(Me.Label10)
        Me.GrpOptionsBackup.Controls.Add(Me.Label9)
        Me.GrpOptionsBackup.Controls.Add(Me.RdoBackupOption2)
        Me.GrpOptionsBackup.Controls.Add(Me.RdoBackupOption1)
        Me.GrpOptionsBackup.Controls.Add(Me.RdoBackupOption0)
        Me.GrpOptionsBackup.Controls.Add(Me.ChkBackupNag)
        Me.GrpOptionsBackup.Location = New System.Drawing.Point(4, 4)
        Me.GrpOptionsBackup.Name = "GrpOptionsBackup"
        Me.GrpOptionsBackup.Size = New System.Drawing.Size(508, 120)
        Me.GrpOptionsBackup.TabIndex = 91
        Me.GrpOptionsBackup.TabStop = False
        Me.GrpOptionsBackup.Text = "Backup System"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(4, 80)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 16)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Options:"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(4, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 16)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Method:"
        '
        'RdoBackupOption2
        '
        Me.RdoBackupOption2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RdoBackupOption2.BackColor = System.Drawing.Color.LightGreen
        Me.RdoBackupOption2.Location = New System.Drawing.Point(12, 60)
        Me.RdoBackupOption2.Name = "RdoBackupOption2"
        Me.RdoBackupOption2.Size = New System.Drawing.Size(492, 14)
        Me.RdoBackupOption2.TabIndex = 3
        Me.RdoBackupOption2.Text = "Multiple unique backups for each file"
        '
        'RdoBackupOption1
        '
        Me.RdoBackupOption1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RdoBackupOption1.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.RdoBackupOption1.Location = New System.Drawing.Point(12, 48)
        Me.RdoBackupOption1.Name = "RdoBackupOption1"
        Me.RdoBackupOption1.Size = New System.Drawing.Size(492, 14)
        Me.RdoBackupOption1.TabIndex = 2
        Me.RdoBackupOption1.Text = "Single backup for each file"
        '
        'RdoBackupOption0
        '
        Me.RdoBackupOption0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RdoBackupOption0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RdoBackupOption0.Location = New System.Drawing.Point(12, 32)
        Me.RdoBackupOption0.Name = "RdoBackupOption0"
        Me.RdoBackupOption0.Size = New System.Drawing.Size(492, 14)
        Me.RdoBackupOption0.TabIndex = 1
        Me.RdoBackupOption0.Text = "No Backup"
        '
        'ChkBackupNag
        '
        Me.ChkBackupNag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkBackupNag.Location = New System.Drawing.Point(12, 96)
        Me.ChkBackupNag.Name = "ChkBackupNag"
        Me.ChkBackupNag.Size = New System.Drawing.Size(492, 16)
        Me.ChkBackupNag.TabIndex = 0
        Me.ChkBackupNag.Text = "Show Nag if file exists"
        '
        'PnlKnownMet
        '
        Me.PnlKnownMet.AutoScroll = True
        Me.PnlKnownMet.Controls.Add(Me.GroupBox1)
        Me.PnlKnownMet.Location = New System.Drawing.Point(28, 12)
        Me.PnlKnownMet.Name = "PnlKnownMet"
        Me.PnlKnownMet.Size = New System.Drawing.Size(496, 120)
        Me.PnlKnownMet.TabIndex = 0
        Me.PnlKnownMet.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.ChkKnownmetMergeDupes)
        Me.GroupBox1.Controls.Add(Me.ChkKnownmetHideDupes)
        Me.GroupBox1.Controls.Add(Me.ChkPartHistory)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(488, 108)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Known.Met"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(4, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Save Options:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(4, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Item Handling:"
        '
        'ChkKnownmetMergeDupes
        '
        Me.ChkKnownmetMergeDupes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkKnownmetMergeDupes.ForeColor = System.Drawing.Color.Red
        Me.ChkKnownmetMergeDupes.Location = New System.Drawing.Point(12, 48)
        Me.ChkKnownmetMergeDupes.Name = "ChkKnownmetMergeDupes"
        Me.ChkKnownmetMergeDupes.Size = New System.Drawing.Size(468, 16)
        Me.ChkKnownmetMergeDupes.TabIndex = 2
        Me.ChkKnownmetMergeDupes.Text = "Complete Duplicate Merging. (Dangerous!)"
        '
        'ChkKnownmetHideDupes
        '
        Me.ChkKnownmetHideDupes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkKnownmetHideDupes.Location = New System.Drawing.Point(12, 32)
        Me.ChkKnownmetHideDupes.Name = "ChkKnownmetHideDupes"
        Me.ChkKnownmetHideDupes.Size = New System.Drawing.Size(468, 16)
        Me.ChkKnownmetHideDupes.TabIndex = 1
        Me.ChkKnownmetHideDupes.Text = "Hide Missing files (not found in shared dir structure)"
        '
        'ChkPartHistory
        '
        Me.ChkPartHistory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkPartHistory.Location = New System.Drawing.Point(12, 80)
        Me.ChkPartHistory.Name = "ChkPartHistory"
        Me.ChkPartHistory.Size = New System.Drawing.Size(468, 16)
        Me.ChkPartHistory.TabIndex = 5
        Me.ChkPartHistory.Text = "Write PartHistory if present."
        '
        'PnlDownloads
        '
        Me.PnlDownloads.AutoScroll = True
        Me.PnlDownloads.Controls.Add(Me.GroupBox2)
        Me.PnlDownloads.Location = New System.Drawing.Point(64, 24)
        Me.PnlDownloads.Name = "PnlDownloads"
        Me.PnlDownloads.Size = New System.Drawing.Size(536, 272)
        Me.PnlDownloads.TabIndex = 82
        Me.PnlDownloads.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.TxtPreviewerDescription)
        Me.GroupBox2.Controls.Add(Me.LvPreviewers)
        Me.GroupBox2.Controls.Add(Me.ChkOrphaned)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(528, 252)
        Me.GroupBox2.TabIndex = 110
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Downloads"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(4, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 16)
        Me.Label8.TabIndex = 112
        Me.Label8.Text = "Previewers:"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(4, 212)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(140, 16)
        Me.Label12.TabIndex = 111
        Me.Label12.Text = "Processing Options:"
        '
        'TxtPreviewerDescription
        '
        Me.TxtPreviewerDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtPreviewerDescription.Location = New System.Drawing.Point(16, 156)
        Me.TxtPreviewerDescription.Multiline = True
        Me.TxtPreviewerDescription.Name = "TxtPreviewerDescription"
        Me.TxtPreviewerDescription.Size = New System.Drawing.Size(508, 48)
        Me.TxtPreviewerDescription.TabIndex = 109
        Me.TxtPreviewerDescription.Text = ""
        '
        'LvPreviewers
        '
        Me.LvPreviewers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LvPreviewers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader35, Me.ColumnHeader37, Me.ColumnHeader43, Me.ColumnHeader36, Me.ColumnHeader42, Me.ColumnHeader44})
        Me.LvPreviewers.ContextMenu = Me.cMenuPreviewer
        Me.LvPreviewers.FullRowSelect = True
        Me.LvPreviewers.GridLines = True
        Me.LvPreviewers.Location = New System.Drawing.Point(16, 32)
        Me.LvPreviewers.Name = "LvPreviewers"
        Me.LvPreviewers.Size = New System.Drawing.Size(508, 124)
        Me.LvPreviewers.TabIndex = 108
        Me.LvPreviewers.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader35
        '
        Me.ColumnHeader35.Text = "Program Name"
        Me.ColumnHeader35.Width = 84
        '
        'ColumnHeader37
        '
        Me.ColumnHeader37.Text = "Extensions"
        Me.ColumnHeader37.Width = 67
        '
        'ColumnHeader43
        '
        Me.ColumnHeader43.Text = "Command"
        '
        'ColumnHeader36
        '
        Me.ColumnHeader36.Text = "Location"
        Me.ColumnHeader36.Width = 56
        '
        'ColumnHeader42
        '
        Me.ColumnHeader42.Text = "Found?"
        '
        'ColumnHeader44
        '
        Me.ColumnHeader44.Text = "Description"
        Me.ColumnHeader44.Width = 75
        '
        'cMenuPreviewer
        '
        Me.cMenuPreviewer.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cMenuPreviewerAdd, Me.cMenuPreviewerEdit, Me.MenuItem23, Me.cMenuPreviewerRemove})
        '
        'cMenuPreviewerAdd
        '
        Me.cMenuPreviewerAdd.Index = 0
        Me.cMenuPreviewerAdd.Text = "Add"
        '
        'cMenuPreviewerEdit
        '
        Me.cMenuPreviewerEdit.Index = 1
        Me.cMenuPreviewerEdit.Text = "Edit"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 2
        Me.MenuItem23.Text = "-"
        '
        'cMenuPreviewerRemove
        '
        Me.cMenuPreviewerRemove.Index = 3
        Me.cMenuPreviewerRemove.Text = "Remove"
        '
        'ChkOrphaned
        '
        Me.ChkOrphaned.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkOrphaned.Location = New System.Drawing.Point(12, 228)
        Me.ChkOrphaned.Name = "ChkOrphaned"
        Me.ChkOrphaned.Size = New System.Drawing.Size(512, 16)
        Me.ChkOrphaned.TabIndex = 1
        Me.ChkOrphaned.Text = "Check for Orphaned downloads"
        '
        'PnlIpFilter
        '
        Me.PnlIpFilter.AutoScroll = True
        Me.PnlIpFilter.Controls.Add(Me.GroupBox4)
        Me.PnlIpFilter.Location = New System.Drawing.Point(136, 68)
        Me.PnlIpFilter.Name = "PnlIpFilter"
        Me.PnlIpFilter.Size = New System.Drawing.Size(444, 184)
        Me.PnlIpFilter.TabIndex = 80
        Me.PnlIpFilter.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.ChkIpFilterMergeNeighboringitems)
        Me.GroupBox4.Controls.Add(Me.ChkIpFilterHandleDupes)
        Me.GroupBox4.Controls.Add(Me.Label40)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.TxtIpBlock)
        Me.GroupBox4.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(436, 172)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "IpFilter"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(4, 68)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 16)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Block Level:"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(4, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 16)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Item Handling:"
        '
        'ChkIpFilterMergeNeighboringitems
        '
        Me.ChkIpFilterMergeNeighboringitems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkIpFilterMergeNeighboringitems.Location = New System.Drawing.Point(12, 48)
        Me.ChkIpFilterMergeNeighboringitems.Name = "ChkIpFilterMergeNeighboringitems"
        Me.ChkIpFilterMergeNeighboringitems.Size = New System.Drawing.Size(416, 16)
        Me.ChkIpFilterMergeNeighboringitems.TabIndex = 1
        Me.ChkIpFilterMergeNeighboringitems.Text = "Merge neighboring items (touching not overlapping)"
        '
        'ChkIpFilterHandleDupes
        '
        Me.ChkIpFilterHandleDupes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkIpFilterHandleDupes.Location = New System.Drawing.Point(12, 32)
        Me.ChkIpFilterHandleDupes.Name = "ChkIpFilterHandleDupes"
        Me.ChkIpFilterHandleDupes.Size = New System.Drawing.Size(416, 16)
        Me.ChkIpFilterHandleDupes.TabIndex = 0
        Me.ChkIpFilterHandleDupes.Text = "Automatically handle Duplicate items"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(12, 86)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(16, 16)
        Me.Label40.TabIndex = 2
        Me.Label40.Text = "<"
        '
        'Label20
        '
        Me.Label20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label20.Location = New System.Drawing.Point(8, 108)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(420, 56)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "Entries below this number are regarded as blocked. This effects the colouring in " & _
            "the listview, and the items that will be exported to a peer guardian file. Since" & _
            " .p2p files dont store a block value, those that will be blocked by emule by def" & _
            "ault will be exported. (ie <127)"
        '
        'TxtIpBlock
        '
        Me.TxtIpBlock.Location = New System.Drawing.Point(28, 84)
        Me.TxtIpBlock.Name = "TxtIpBlock"
        Me.TxtIpBlock.TabIndex = 0
        Me.TxtIpBlock.Text = "127"
        '
        'PnlLog
        '
        Me.PnlLog.AutoScroll = True
        Me.PnlLog.Controls.Add(Me.FrmOptionsLog)
        Me.PnlLog.Location = New System.Drawing.Point(16, 160)
        Me.PnlLog.Name = "PnlLog"
        Me.PnlLog.Size = New System.Drawing.Size(240, 112)
        Me.PnlLog.TabIndex = 93
        Me.PnlLog.Visible = False
        '
        'FrmOptionsLog
        '
        Me.FrmOptionsLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrmOptionsLog.Controls.Add(Me.ChkVerbose)
        Me.FrmOptionsLog.Controls.Add(Me.TxtOptionsLogSize)
        Me.FrmOptionsLog.Controls.Add(Me.Label26)
        Me.FrmOptionsLog.Controls.Add(Me.Label23)
        Me.FrmOptionsLog.Controls.Add(Me.LblOptionsLogAltColour)
        Me.FrmOptionsLog.Controls.Add(Me.ChkOptionsLogCommit)
        Me.FrmOptionsLog.Location = New System.Drawing.Point(4, 4)
        Me.FrmOptionsLog.Name = "FrmOptionsLog"
        Me.FrmOptionsLog.Size = New System.Drawing.Size(232, 104)
        Me.FrmOptionsLog.TabIndex = 89
        Me.FrmOptionsLog.TabStop = False
        Me.FrmOptionsLog.Text = "Log Options"
        '
        'ChkVerbose
        '
        Me.ChkVerbose.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkVerbose.Location = New System.Drawing.Point(4, 32)
        Me.ChkVerbose.Name = "ChkVerbose"
        Me.ChkVerbose.Size = New System.Drawing.Size(224, 20)
        Me.ChkVerbose.TabIndex = 6
        Me.ChkVerbose.Text = "Enable Verbose Output"
        '
        'TxtOptionsLogSize
        '
        Me.TxtOptionsLogSize.Location = New System.Drawing.Point(4, 76)
        Me.TxtOptionsLogSize.Name = "TxtOptionsLogSize"
        Me.TxtOptionsLogSize.Size = New System.Drawing.Size(36, 20)
        Me.TxtOptionsLogSize.TabIndex = 5
        Me.TxtOptionsLogSize.Text = "50"
        '
        'Label26
        '
        Me.Label26.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label26.Location = New System.Drawing.Point(44, 80)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(184, 16)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "Kb    Limit log file to this size"
        '
        'Label23
        '
        Me.Label23.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label23.Location = New System.Drawing.Point(44, 56)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(184, 16)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "Alternate Line Colour"
        '
        'LblOptionsLogAltColour
        '
        Me.LblOptionsLogAltColour.BackColor = System.Drawing.Color.Black
        Me.LblOptionsLogAltColour.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOptionsLogAltColour.Location = New System.Drawing.Point(4, 56)
        Me.LblOptionsLogAltColour.Name = "LblOptionsLogAltColour"
        Me.LblOptionsLogAltColour.Size = New System.Drawing.Size(36, 16)
        Me.LblOptionsLogAltColour.TabIndex = 1
        '
        'ChkOptionsLogCommit
        '
        Me.ChkOptionsLogCommit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkOptionsLogCommit.Location = New System.Drawing.Point(4, 16)
        Me.ChkOptionsLogCommit.Name = "ChkOptionsLogCommit"
        Me.ChkOptionsLogCommit.Size = New System.Drawing.Size(224, 16)
        Me.ChkOptionsLogCommit.TabIndex = 0
        Me.ChkOptionsLogCommit.Text = "Commit log to file (Log.Txt)"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(124, 32)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(8, 414)
        Me.Splitter1.TabIndex = 7
        Me.Splitter1.TabStop = False
        '
        'FrmOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(756, 470)
        Me.Controls.Add(Me.PnlBody)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.PnlLeft)
        Me.Controls.Add(Me.PnlTop)
        Me.Controls.Add(Me.PnlBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 240)
        Me.Name = "FrmOptions"
        Me.PnlBottom.ResumeLayout(False)
        Me.PnlTop.ResumeLayout(False)
        Me.PnlLeft.ResumeLayout(False)
        Me.PnlBody.ResumeLayout(False)
        Me.PnlGeneral.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.PnlFormatting.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.PnlBackup.ResumeLayout(False)
        Me.GrpOptionsBackup.ResumeLayout(False)
        Me.PnlKnownMet.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.PnlDownloads.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.PnlIpFilter.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.PnlLog.ResumeLayout(False)
        Me.FrmOptionsLog.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
