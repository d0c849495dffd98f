Partial Friend Class Form1
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnHelp = New System.Windows.Forms.Button
        Me.SmallImages16x16 = New System.Windows.Forms.ImageList(Me.components)
        Me.BtnBrowse = New System.Windows.Forms.Button
        Me.BtnKnownProcessFile = New System.Windows.Forms.Button
        Me.BtnKnownRePopulate = New System.Windows.Forms.Button
        Me.ChkDontShowMissingFiles = New System.Windows.Forms.CheckBox
        Me.LvServer = New System.Windows.Forms.ListView
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader78 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader79 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader19 = New System.Windows.Forms.ColumnHeader
        Me.CMenuServer = New System.Windows.Forms.ContextMenu
        Me.CMenuServerAdd = New System.Windows.Forms.MenuItem
        Me.CMenuServerRemove = New System.Windows.Forms.MenuItem
        Me.CMenuServerClear = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.CMenuServerSave = New System.Windows.Forms.MenuItem
        Me.CMenuServerSaveOptions = New System.Windows.Forms.MenuItem
        Me.CMenuServerSaveStripND = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.CMenuServerEdit = New System.Windows.Forms.MenuItem
        Me.CMenuServerEditName = New System.Windows.Forms.MenuItem
        Me.CMenuServerEditDescription = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.CMenuServerClipboard = New System.Windows.Forms.MenuItem
        Me.CMenuServerClipboardCopyName = New System.Windows.Forms.MenuItem
        Me.CMenuServerClipboardCopyDescription = New System.Windows.Forms.MenuItem
        Me.CMenuServerClipboardCopyLink = New System.Windows.Forms.MenuItem
        Me.FrmClients = New System.Windows.Forms.GroupBox
        Me.LvClients = New System.Windows.Forms.ListView
        Me.ColumnHeader46 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader47 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader48 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader49 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader50 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader51 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader52 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader76 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader53 = New System.Windows.Forms.ColumnHeader
        Me.CMenuClients = New System.Windows.Forms.ContextMenu
        Me.CMenuClientsRemove = New System.Windows.Forms.MenuItem
        Me.CMenuClientsClear = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.CMenuClientsAppend = New System.Windows.Forms.MenuItem
        Me.CMenuClientsWrite = New System.Windows.Forms.MenuItem
        Me.CMenuClientsWriteOptions = New System.Windows.Forms.MenuItem
        Me.CMenuClientsWriteExtended = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.CMenuClientsCreateExtended = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.CMenuClientsGenOut = New System.Windows.Forms.MenuItem
        Me.CMenuClientsOutCsv = New System.Windows.Forms.MenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CmbClientDetails = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.BtnClientsProcessFile = New System.Windows.Forms.Button
        Me.FrameKnown = New System.Windows.Forms.GroupBox
        Me.TbcInfoPanel = New System.Windows.Forms.TabControl
        Me.TabPgColours = New System.Windows.Forms.TabPage
        Me.LblColourKey6 = New System.Windows.Forms.Label
        Me.LblColourKey2 = New System.Windows.Forms.Label
        Me.LblColourKey4 = New System.Windows.Forms.Label
        Me.LblColourKey3 = New System.Windows.Forms.Label
        Me.LblColourKey5 = New System.Windows.Forms.Label
        Me.LblColourKey1 = New System.Windows.Forms.Label
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.LblStats = New System.Windows.Forms.Label
        Me.PnlKnownButtons = New System.Windows.Forms.Panel
        Me.LvKnownFiles = New System.Windows.Forms.ListView
        Me.ColumnHeader21 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader22 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader23 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader24 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader25 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader26 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader27 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader29 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader30 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader32 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader34 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader38 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader39 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader40 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader41 = New System.Windows.Forms.ColumnHeader
        Me.CMenuKMet = New System.Windows.Forms.ContextMenu
        Me.CMenuKmetEditEntry = New System.Windows.Forms.MenuItem
        Me.CMenuKmetRemoveSelected = New System.Windows.Forms.MenuItem
        Me.CMenuKmetRemoveNotSelected = New System.Windows.Forms.MenuItem
        Me.CMenuKmetClear = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.CMenuKmetExportPmet = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.CMenuKmetAppendKMet = New System.Windows.Forms.MenuItem
        Me.CMenuKmetSaveKMet = New System.Windows.Forms.MenuItem
        Me.CMenuKmetSaveOptions = New System.Windows.Forms.MenuItem
        Me.CMenuKmetExcludePartHistory = New System.Windows.Forms.MenuItem
        Me.CMenuKmetWriteFloatTags = New System.Windows.Forms.MenuItem
        Me.CMenuKmetAutoSplit = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.CMenuKmetChecksum = New System.Windows.Forms.MenuItem
        Me.CMenuKmetGenChkSum = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.CMenuKmetChecksumCrc32 = New System.Windows.Forms.MenuItem
        Me.CMenuKmetChecksumMd5 = New System.Windows.Forms.MenuItem
        Me.CMenuKmetGenerateOutput = New System.Windows.Forms.MenuItem
        Me.CMenuKmetOutTabDelimited = New System.Windows.Forms.MenuItem
        Me.CMenuKmetOutHtmlTable = New System.Windows.Forms.MenuItem
        Me.CMenuKmetOutHtml = New System.Windows.Forms.MenuItem
        Me.CMenuKmetOutTextDos = New System.Windows.Forms.MenuItem
        Me.CMenuKmetOutTextUnix = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.CMenuKmetOutSfv = New System.Windows.Forms.MenuItem
        Me.CMenuKmetOutSfvOptions = New System.Windows.Forms.MenuItem
        Me.CMenuKmetOutSfvOptionsAutomatic = New System.Windows.Forms.MenuItem
        Me.CMenuKmetOutSfvOptionsSelected = New System.Windows.Forms.MenuItem
        Me.CMenuKmetOutSfvOptions8_3 = New System.Windows.Forms.MenuItem
        Me.CMenuKmetOutSfvOptionsLongFN = New System.Windows.Forms.MenuItem
        Me.CMenuKmetOutSfvOptionsPath = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.CMenuKmetShellSelected = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.CMenuKmetClipboard = New System.Windows.Forms.MenuItem
        Me.CMenuKmetClipboardCopyFilename = New System.Windows.Forms.MenuItem
        Me.CMenuKmetClipboardCopyLink = New System.Windows.Forms.MenuItem
        Me.CMenuKmetClipboardCopyHtmlLink = New System.Windows.Forms.MenuItem
        Me.CMenuKmetViewTags = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.CMenuKmetMergeManager = New System.Windows.Forms.MenuItem
        Me.PnlKnownOptions = New System.Windows.Forms.Panel
        Me.chkDupeMerge = New System.Windows.Forms.CheckBox
        Me.FrmRepair = New System.Windows.Forms.GroupBox
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.TabPgRepair = New System.Windows.Forms.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GrpStep3 = New System.Windows.Forms.GroupBox
        Me.CmbSensitivity = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.TxtSensitivity = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.BtnDownloadRepairMet = New System.Windows.Forms.Button
        Me.TxtPartMet = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.BtnDownloadRepairPart = New System.Windows.Forms.Button
        Me.TxtPartName = New System.Windows.Forms.TextBox
        Me.LblRecover = New System.Windows.Forms.Label
        Me.BtnDownloadsRepair = New System.Windows.Forms.Button
        Me.grpStep2 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.GrpStep4 = New System.Windows.Forms.GroupBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.grpStep1 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TabPgMiscTools = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.BtnIdIp = New System.Windows.Forms.Button
        Me.BtnIpId = New System.Windows.Forms.Button
        Me.TxtId = New System.Windows.Forms.TextBox
        Me.TxtIp = New System.Windows.Forms.TextBox
        Me.FrmDownloads = New System.Windows.Forms.GroupBox
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.BtnDownloadsProcess = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.LvDownLoads = New System.Windows.Forms.ListView
        Me.ColumnHeader59 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader60 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader61 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader62 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader63 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader64 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader65 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader66 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader67 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader68 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader74 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader28 = New System.Windows.Forms.ColumnHeader
        Me.CMenuDownloads = New System.Windows.Forms.ContextMenu
        Me.CMenuPreview = New System.Windows.Forms.MenuItem
        Me.CMenuDownloadsDelete = New System.Windows.Forms.MenuItem
        Me.CMenuDownloadsMaintenance = New System.Windows.Forms.MenuItem
        Me.CMenuDownChangeLocalFilename = New System.Windows.Forms.MenuItem
        Me.CMenuDownResetPartialHashset = New System.Windows.Forms.MenuItem
        Me.CMenuDownRenumber = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.CMenuDownTools = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.CMenuDownloadsClipboard = New System.Windows.Forms.MenuItem
        Me.CMenuDownloadsClipBoardCopyFilename = New System.Windows.Forms.MenuItem
        Me.CMenuDownloadsClipBoardCopyPartFileName = New System.Windows.Forms.MenuItem
        Me.CMenuDownloadsClipBoardCopyED2Klink = New System.Windows.Forms.MenuItem
        Me.cMenuPreviewer = New System.Windows.Forms.ContextMenu
        Me.cMenuPreviewerAdd = New System.Windows.Forms.MenuItem
        Me.cMenuPreviewerEdit = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.cMenuPreviewerRemove = New System.Windows.Forms.MenuItem
        Me.FrmServer = New System.Windows.Forms.GroupBox
        Me.lblUsers = New System.Windows.Forms.Label
        Me.LblFiles = New System.Windows.Forms.Label
        Me.LblNoServers = New System.Windows.Forms.Label
        Me.BtnServerProcessFile = New System.Windows.Forms.Button
        Me.FrmLog = New System.Windows.Forms.GroupBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.LvLog = New System.Windows.Forms.ListView
        Me.ColumnHeader56 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader57 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader58 = New System.Windows.Forms.ColumnHeader
        Me.CMenuLog = New System.Windows.Forms.ContextMenu
        Me.mnuLogSelectAll = New System.Windows.Forms.MenuItem
        Me.mnuLogCopyLines = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.mnuLogClear = New System.Windows.Forms.MenuItem
        Me.TxtLog = New System.Windows.Forms.TextBox
        Me.FrmFriends = New System.Windows.Forms.GroupBox
        Me.BtnFriendsProcessFile = New System.Windows.Forms.Button
        Me.LvFriends = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader20 = New System.Windows.Forms.ColumnHeader
        Me.CMenuFriends = New System.Windows.Forms.ContextMenu
        Me.CMenuFriendsRemove = New System.Windows.Forms.MenuItem
        Me.CMenuFriendsClear = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.CMenuFriendsAppend = New System.Windows.Forms.MenuItem
        Me.CMenuFriendsAppendOptions = New System.Windows.Forms.MenuItem
        Me.CMenuFriendsDupes = New System.Windows.Forms.MenuItem
        Me.CMenuFriendsSave = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.CMenuFriendsExport = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.MainToolBar = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton12 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton13 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton10 = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.Info = New System.Windows.Forms.StatusBarPanel
        Me.PanelCount = New System.Windows.Forms.StatusBarPanel
        Me.PanelSelCount = New System.Windows.Forms.StatusBarPanel
        Me.Label19 = New System.Windows.Forms.Label
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.CmbMainPath = New System.Windows.Forms.ComboBox
        Me.PicMainProgBar = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PnlToolbar = New System.Windows.Forms.Panel
        Me.PnlToolbarRight = New System.Windows.Forms.Panel
        Me.PnlStatusbar = New System.Windows.Forms.Panel
        Me.FrmIpFilter = New System.Windows.Forms.GroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.BtnIpFilterProcess = New System.Windows.Forms.Button
        Me.LvIpFilter = New System.Windows.Forms.ListView
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader31 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader33 = New System.Windows.Forms.ColumnHeader
        Me.CMenuIpFilter = New System.Windows.Forms.ContextMenu
        Me.CMenuIpFilterInvertSelection = New System.Windows.Forms.MenuItem
        Me.CMenuIpFilterSelectIp = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.CMenuIpFilterEnterNew = New System.Windows.Forms.MenuItem
        Me.CMenuIpFilterRemoveSelected = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.CMenuIpFilterClipboard = New System.Windows.Forms.MenuItem
        Me.CMenuIpFilterClipboardIp = New System.Windows.Forms.MenuItem
        Me.CMenuIpFilterClipboardLine = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.CMenuIpFilterAppend = New System.Windows.Forms.MenuItem
        Me.CMenuIpFilterAppendPG = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.CMenuIpFilterSaveAsIPf = New System.Windows.Forms.MenuItem
        Me.CMenuIpFilterSaveAsPG = New System.Windows.Forms.MenuItem
        Me.Label41 = New System.Windows.Forms.Label
        Me.FrmClients.SuspendLayout()
        Me.FrameKnown.SuspendLayout()
        Me.TbcInfoPanel.SuspendLayout()
        Me.TabPgColours.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.PnlKnownButtons.SuspendLayout()
        Me.PnlKnownOptions.SuspendLayout()
        Me.FrmRepair.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPgRepair.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GrpStep3.SuspendLayout()
        Me.grpStep2.SuspendLayout()
        Me.GrpStep4.SuspendLayout()
        Me.grpStep1.SuspendLayout()
        Me.TabPgMiscTools.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.FrmDownloads.SuspendLayout()
        Me.FrmServer.SuspendLayout()
        Me.FrmLog.SuspendLayout()
        Me.FrmFriends.SuspendLayout()
        CType(Me.Info, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelSelCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlToolbar.SuspendLayout()
        Me.PnlToolbarRight.SuspendLayout()
        Me.PnlStatusbar.SuspendLayout()
        Me.FrmIpFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnHelp
        '
        Me.BtnHelp.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.BtnHelp.BackColor = System.Drawing.SystemColors.Control
        Me.BtnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnHelp.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnHelp.ImageIndex = 1
        Me.BtnHelp.ImageList = Me.SmallImages16x16
        Me.BtnHelp.Location = New System.Drawing.Point(164, 4)
        Me.BtnHelp.Name = "BtnHelp"
        Me.BtnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnHelp.Size = New System.Drawing.Size(21, 21)
        Me.BtnHelp.TabIndex = 3
        Me.BtnHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BtnHelp, "Behold the mystery button! What secrets lie within??")
        '
        'SmallImages16x16
        '
        Me.SmallImages16x16.ImageSize = New System.Drawing.Size(16, 16)
        Me.SmallImages16x16.ImageStream = CType(resources.GetObject("SmallImages16x16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.SmallImages16x16.TransparentColor = System.Drawing.Color.Transparent
        '
        'BtnBrowse
        '
        Me.BtnBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.BtnBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnBrowse.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnBrowse.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnBrowse.ImageIndex = 0
        Me.BtnBrowse.ImageList = Me.SmallImages16x16
        Me.BtnBrowse.Location = New System.Drawing.Point(4, 4)
        Me.BtnBrowse.Name = "BtnBrowse"
        Me.BtnBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnBrowse.Size = New System.Drawing.Size(25, 21)
        Me.BtnBrowse.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.BtnBrowse, "Browse. with open file dialog.")
        '
        'BtnKnownProcessFile
        '
        Me.BtnKnownProcessFile.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.BtnKnownProcessFile.BackColor = System.Drawing.SystemColors.Control
        Me.BtnKnownProcessFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnKnownProcessFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnKnownProcessFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnKnownProcessFile.Location = New System.Drawing.Point(4, 4)
        Me.BtnKnownProcessFile.Name = "BtnKnownProcessFile"
        Me.BtnKnownProcessFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnKnownProcessFile.Size = New System.Drawing.Size(100, 17)
        Me.BtnKnownProcessFile.TabIndex = 5
        Me.BtnKnownProcessFile.Text = "Process"
        Me.ToolTip1.SetToolTip(Me.BtnKnownProcessFile, "Process the known.met file and load it into internal database.")
        '
        'BtnKnownRePopulate
        '
        Me.BtnKnownRePopulate.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.BtnKnownRePopulate.BackColor = System.Drawing.SystemColors.Control
        Me.BtnKnownRePopulate.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnKnownRePopulate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnKnownRePopulate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnKnownRePopulate.Location = New System.Drawing.Point(4, 28)
        Me.BtnKnownRePopulate.Name = "BtnKnownRePopulate"
        Me.BtnKnownRePopulate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnKnownRePopulate.Size = New System.Drawing.Size(100, 17)
        Me.BtnKnownRePopulate.TabIndex = 57
        Me.BtnKnownRePopulate.Text = "Re Populate List"
        Me.ToolTip1.SetToolTip(Me.BtnKnownRePopulate, "Repopulates the list with the contents of the internal database. Which is loaded w" & _
                "ith the process button above.")
        '
        'ChkDontShowMissingFiles
        '
        Me.ChkDontShowMissingFiles.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.ChkDontShowMissingFiles.BackColor = System.Drawing.SystemColors.Control
        Me.ChkDontShowMissingFiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkDontShowMissingFiles.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDontShowMissingFiles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkDontShowMissingFiles.Location = New System.Drawing.Point(4, 2)
        Me.ChkDontShowMissingFiles.Name = "ChkDontShowMissingFiles"
        Me.ChkDontShowMissingFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkDontShowMissingFiles.Size = New System.Drawing.Size(160, 17)
        Me.ChkDontShowMissingFiles.TabIndex = 58
        Me.ChkDontShowMissingFiles.Text = "Don't display missing files"
        Me.ToolTip1.SetToolTip(Me.ChkDontShowMissingFiles, "the known.met file can contain files that you might have deleted etc. you can hav" & _
                "e them excluded from the list, but they still get loaded.")
        '
        'LvServer
        '
        Me.LvServer.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.LvServer.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader78, Me.ColumnHeader79, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader19})
        Me.LvServer.ContextMenu = Me.CMenuServer
        Me.LvServer.FullRowSelect = True
        Me.LvServer.GridLines = True
        Me.LvServer.Location = New System.Drawing.Point(4, 16)
        Me.LvServer.Name = "LvServer"
        Me.LvServer.Size = New System.Drawing.Size(676, 317)
        Me.LvServer.TabIndex = 109
        Me.ToolTip1.SetToolTip(Me.LvServer, "Right Click here for options and functions")
        Me.LvServer.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Ip"
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Name"
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Description"
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Users"
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Max Users"
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Files"
        '
        'ColumnHeader78
        '
        Me.ColumnHeader78.Text = "Soft File Limit"
        '
        'ColumnHeader79
        '
        Me.ColumnHeader79.Text = "Hard File Limit"
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Files/User"
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Ping"
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Last Ping"
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Fail Count"
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "ID"
        '
        'CMenuServer
        '
        Me.CMenuServer.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuServerAdd, Me.CMenuServerRemove, Me.CMenuServerClear, Me.MenuItem4, Me.CMenuServerSave, Me.CMenuServerSaveOptions, Me.MenuItem5, Me.CMenuServerEdit, Me.MenuItem12, Me.CMenuServerClipboard})
        '
        'CMenuServerAdd
        '
        Me.CMenuServerAdd.Index = 0
        Me.CMenuServerAdd.Text = "Add Server"
        '
        'CMenuServerRemove
        '
        Me.CMenuServerRemove.Index = 1
        Me.CMenuServerRemove.Text = "Remove Selected Items"
        '
        'CMenuServerClear
        '
        Me.CMenuServerClear.Index = 2
        Me.CMenuServerClear.Text = "Clear Database + ListView"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "-"
        '
        'CMenuServerSave
        '
        Me.CMenuServerSave.Index = 4
        Me.CMenuServerSave.Text = "Save As.."
        '
        'CMenuServerSaveOptions
        '
        Me.CMenuServerSaveOptions.Index = 5
        Me.CMenuServerSaveOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuServerSaveStripND})
        Me.CMenuServerSaveOptions.Text = "Save Options"
        '
        'CMenuServerSaveStripND
        '
        Me.CMenuServerSaveStripND.Index = 0
        Me.CMenuServerSaveStripND.Text = "Strip Name + Description"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 6
        Me.MenuItem5.Text = "-"
        '
        'CMenuServerEdit
        '
        Me.CMenuServerEdit.Index = 7
        Me.CMenuServerEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuServerEditName, Me.CMenuServerEditDescription})
        Me.CMenuServerEdit.Text = "Edit Entry"
        '
        'CMenuServerEditName
        '
        Me.CMenuServerEditName.Index = 0
        Me.CMenuServerEditName.Text = "Edit Name"
        '
        'CMenuServerEditDescription
        '
        Me.CMenuServerEditDescription.Index = 1
        Me.CMenuServerEditDescription.Text = "Edit Description"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 8
        Me.MenuItem12.Text = "-"
        '
        'CMenuServerClipboard
        '
        Me.CMenuServerClipboard.Index = 9
        Me.CMenuServerClipboard.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuServerClipboardCopyName, Me.CMenuServerClipboardCopyDescription, Me.CMenuServerClipboardCopyLink})
        Me.CMenuServerClipboard.Text = "Clipboard"
        '
        'CMenuServerClipboardCopyName
        '
        Me.CMenuServerClipboardCopyName.Index = 0
        Me.CMenuServerClipboardCopyName.Text = "Copy Name"
        '
        'CMenuServerClipboardCopyDescription
        '
        Me.CMenuServerClipboardCopyDescription.Index = 1
        Me.CMenuServerClipboardCopyDescription.Text = "Copy Description"
        '
        'CMenuServerClipboardCopyLink
        '
        Me.CMenuServerClipboardCopyLink.Index = 2
        Me.CMenuServerClipboardCopyLink.Text = "Copy Link"
        '
        'FrmClients
        '
        Me.FrmClients.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.FrmClients.BackColor = System.Drawing.SystemColors.Control
        Me.FrmClients.Controls.Add(Me.LvClients)
        Me.FrmClients.Controls.Add(Me.Label1)
        Me.FrmClients.Controls.Add(Me.Label2)
        Me.FrmClients.Controls.Add(Me.CmbClientDetails)
        Me.FrmClients.Controls.Add(Me.Label3)
        Me.FrmClients.Controls.Add(Me.BtnClientsProcessFile)
        Me.FrmClients.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrmClients.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrmClients.Location = New System.Drawing.Point(0, 52)
        Me.FrmClients.Name = "FrmClients"
        Me.FrmClients.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrmClients.Size = New System.Drawing.Size(684, 377)
        Me.FrmClients.TabIndex = 18
        Me.FrmClients.TabStop = False
        Me.FrmClients.Text = "Clients"
        Me.FrmClients.Visible = False
        '
        'LvClients
        '
        Me.LvClients.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.LvClients.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader46, Me.ColumnHeader47, Me.ColumnHeader48, Me.ColumnHeader49, Me.ColumnHeader50, Me.ColumnHeader51, Me.ColumnHeader52, Me.ColumnHeader76, Me.ColumnHeader53})
        Me.LvClients.ContextMenu = Me.CMenuClients
        Me.LvClients.FullRowSelect = True
        Me.LvClients.GridLines = True
        Me.LvClients.HideSelection = False
        Me.LvClients.Location = New System.Drawing.Point(4, 16)
        Me.LvClients.Name = "LvClients"
        Me.LvClients.Size = New System.Drawing.Size(676, 313)
        Me.LvClients.SmallImageList = Me.SmallImages16x16
        Me.LvClients.TabIndex = 112
        Me.LvClients.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader46
        '
        Me.ColumnHeader46.Text = "User Hash"
        '
        'ColumnHeader47
        '
        Me.ColumnHeader47.Text = "Uploaded to User"
        '
        'ColumnHeader48
        '
        Me.ColumnHeader48.Text = "Downloaded from User"
        '
        'ColumnHeader49
        '
        Me.ColumnHeader49.Text = "Score Ratio"
        '
        'ColumnHeader50
        '
        Me.ColumnHeader50.Text = "Reverse Score"
        '
        'ColumnHeader51
        '
        Me.ColumnHeader51.Text = "Nick"
        '
        'ColumnHeader52
        '
        Me.ColumnHeader52.Text = "Client Soft"
        '
        'ColumnHeader76
        '
        Me.ColumnHeader76.Text = "Last Seen"
        '
        'ColumnHeader53
        '
        Me.ColumnHeader53.Text = "Id"
        '
        'CMenuClients
        '
        Me.CMenuClients.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuClientsRemove, Me.CMenuClientsClear, Me.MenuItem2, Me.CMenuClientsAppend, Me.CMenuClientsWrite, Me.CMenuClientsWriteOptions, Me.MenuItem7, Me.CMenuClientsCreateExtended, Me.MenuItem15, Me.CMenuClientsGenOut})
        '
        'CMenuClientsRemove
        '
        Me.CMenuClientsRemove.Index = 0
        Me.CMenuClientsRemove.Text = "Remove Selected Items"
        '
        'CMenuClientsClear
        '
        Me.CMenuClientsClear.Index = 1
        Me.CMenuClientsClear.Text = "Clear Database + ListView"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Text = "-"
        '
        'CMenuClientsAppend
        '
        Me.CMenuClientsAppend.Index = 3
        Me.CMenuClientsAppend.Text = "Append Clients.Met"
        '
        'CMenuClientsWrite
        '
        Me.CMenuClientsWrite.Index = 4
        Me.CMenuClientsWrite.Text = "Save As.."
        '
        'CMenuClientsWriteOptions
        '
        Me.CMenuClientsWriteOptions.Index = 5
        Me.CMenuClientsWriteOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuClientsWriteExtended})
        Me.CMenuClientsWriteOptions.Text = "Save Options"
        '
        'CMenuClientsWriteExtended
        '
        Me.CMenuClientsWriteExtended.Checked = True
        Me.CMenuClientsWriteExtended.Index = 0
        Me.CMenuClientsWriteExtended.Text = "Write Extended Structure if found"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 6
        Me.MenuItem7.Text = "-"
        '
        'CMenuClientsCreateExtended
        '
        Me.CMenuClientsCreateExtended.Index = 7
        Me.CMenuClientsCreateExtended.Text = "Create Extended Structure"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 8
        Me.MenuItem15.Text = "-"
        '
        'CMenuClientsGenOut
        '
        Me.CMenuClientsGenOut.Index = 9
        Me.CMenuClientsGenOut.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuClientsOutCsv})
        Me.CMenuClientsGenOut.Text = "Generate List"
        '
        'CMenuClientsOutCsv
        '
        Me.CMenuClientsOutCsv.Index = 0
        Me.CMenuClientsOutCsv.Text = ".Csv List (custom delimitation)"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(360, 333)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(196, 16)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Total Clients: "
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(188, 333)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(164, 16)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Total Up:"
        '
        'CmbClientDetails
        '
        Me.CmbClientDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CmbClientDetails.BackColor = System.Drawing.SystemColors.Window
        Me.CmbClientDetails.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbClientDetails.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbClientDetails.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CmbClientDetails.Location = New System.Drawing.Point(84, 352)
        Me.CmbClientDetails.Name = "CmbClientDetails"
        Me.CmbClientDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbClientDetails.Size = New System.Drawing.Size(472, 22)
        Me.CmbClientDetails.TabIndex = 111
        Me.CmbClientDetails.Text = "Client Details"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(4, 333)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(180, 16)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Total Down:"
        '
        'BtnClientsProcessFile
        '
        Me.BtnClientsProcessFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnClientsProcessFile.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClientsProcessFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnClientsProcessFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnClientsProcessFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnClientsProcessFile.Location = New System.Drawing.Point(4, 353)
        Me.BtnClientsProcessFile.Name = "BtnClientsProcessFile"
        Me.BtnClientsProcessFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnClientsProcessFile.Size = New System.Drawing.Size(69, 20)
        Me.BtnClientsProcessFile.TabIndex = 19
        Me.BtnClientsProcessFile.Text = "Process"
        '
        'FrameKnown
        '
        Me.FrameKnown.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.FrameKnown.BackColor = System.Drawing.SystemColors.Control
        Me.FrameKnown.Controls.Add(Me.TbcInfoPanel)
        Me.FrameKnown.Controls.Add(Me.PnlKnownButtons)
        Me.FrameKnown.Controls.Add(Me.LvKnownFiles)
        Me.FrameKnown.Controls.Add(Me.PnlKnownOptions)
        Me.FrameKnown.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameKnown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameKnown.Location = New System.Drawing.Point(0, 52)
        Me.FrameKnown.Name = "FrameKnown"
        Me.FrameKnown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameKnown.Size = New System.Drawing.Size(684, 381)
        Me.FrameKnown.TabIndex = 4
        Me.FrameKnown.TabStop = False
        Me.FrameKnown.Text = "Known Files"
        '
        'TbcInfoPanel
        '
        Me.TbcInfoPanel.Alignment = System.Windows.Forms.TabAlignment.Right
        Me.TbcInfoPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbcInfoPanel.Controls.Add(Me.TabPgColours)
        Me.TbcInfoPanel.Controls.Add(Me.TabPage7)
        Me.TbcInfoPanel.Location = New System.Drawing.Point(432, 324)
        Me.TbcInfoPanel.Multiline = True
        Me.TbcInfoPanel.Name = "TbcInfoPanel"
        Me.TbcInfoPanel.SelectedIndex = 0
        Me.TbcInfoPanel.Size = New System.Drawing.Size(248, 52)
        Me.TbcInfoPanel.TabIndex = 117
        '
        'TabPgColours
        '
        Me.TabPgColours.AutoScroll = True
        Me.TabPgColours.Controls.Add(Me.LblColourKey6)
        Me.TabPgColours.Controls.Add(Me.LblColourKey2)
        Me.TabPgColours.Controls.Add(Me.LblColourKey4)
        Me.TabPgColours.Controls.Add(Me.LblColourKey3)
        Me.TabPgColours.Controls.Add(Me.LblColourKey5)
        Me.TabPgColours.Controls.Add(Me.LblColourKey1)
        Me.TabPgColours.Location = New System.Drawing.Point(4, 4)
        Me.TabPgColours.Name = "TabPgColours"
        Me.TabPgColours.Size = New System.Drawing.Size(202, 44)
        Me.TabPgColours.TabIndex = 0
        Me.TabPgColours.Text = "Colors"
        '
        'LblColourKey6
        '
        Me.LblColourKey6.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.LblColourKey6.BackColor = System.Drawing.SystemColors.Window
        Me.LblColourKey6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblColourKey6.ForeColor = System.Drawing.Color.DarkViolet
        Me.LblColourKey6.Location = New System.Drawing.Point(4, 78)
        Me.LblColourKey6.Name = "LblColourKey6"
        Me.LblColourKey6.Size = New System.Drawing.Size(159, 16)
        Me.LblColourKey6.TabIndex = 118
        Me.LblColourKey6.Text = "Active Download (not 100% match with part file)"
        '
        'LblColourKey2
        '
        Me.LblColourKey2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.LblColourKey2.BackColor = System.Drawing.SystemColors.Window
        Me.LblColourKey2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblColourKey2.ForeColor = System.Drawing.Color.DarkRed
        Me.LblColourKey2.Location = New System.Drawing.Point(4, 19)
        Me.LblColourKey2.Name = "LblColourKey2"
        Me.LblColourKey2.Size = New System.Drawing.Size(159, 16)
        Me.LblColourKey2.TabIndex = 113
        Me.LblColourKey2.Text = "Dupes amoungst missing files"
        '
        'LblColourKey4
        '
        Me.LblColourKey4.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.LblColourKey4.BackColor = System.Drawing.SystemColors.Window
        Me.LblColourKey4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblColourKey4.ForeColor = System.Drawing.Color.DarkGreen
        Me.LblColourKey4.Location = New System.Drawing.Point(4, 48)
        Me.LblColourKey4.Name = "LblColourKey4"
        Me.LblColourKey4.Size = New System.Drawing.Size(159, 16)
        Me.LblColourKey4.TabIndex = 111
        Me.LblColourKey4.Text = "Existing file, Dupe of an Existing File ( not considerd a dupe)"
        '
        'LblColourKey3
        '
        Me.LblColourKey3.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.LblColourKey3.BackColor = System.Drawing.SystemColors.Window
        Me.LblColourKey3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblColourKey3.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblColourKey3.Location = New System.Drawing.Point(4, 34)
        Me.LblColourKey3.Name = "LblColourKey3"
        Me.LblColourKey3.Size = New System.Drawing.Size(159, 16)
        Me.LblColourKey3.TabIndex = 112
        Me.LblColourKey3.Text = "Existing File, has Duplicates"
        '
        'LblColourKey5
        '
        Me.LblColourKey5.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.LblColourKey5.BackColor = System.Drawing.SystemColors.Window
        Me.LblColourKey5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblColourKey5.ForeColor = System.Drawing.Color.Blue
        Me.LblColourKey5.Location = New System.Drawing.Point(4, 63)
        Me.LblColourKey5.Name = "LblColourKey5"
        Me.LblColourKey5.Size = New System.Drawing.Size(159, 16)
        Me.LblColourKey5.TabIndex = 117
        Me.LblColourKey5.Text = "Missing File, Dupe of an Existing File"
        '
        'LblColourKey1
        '
        Me.LblColourKey1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.LblColourKey1.BackColor = System.Drawing.SystemColors.Window
        Me.LblColourKey1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblColourKey1.ForeColor = System.Drawing.Color.Gray
        Me.LblColourKey1.Location = New System.Drawing.Point(4, 4)
        Me.LblColourKey1.Name = "LblColourKey1"
        Me.LblColourKey1.Size = New System.Drawing.Size(159, 16)
        Me.LblColourKey1.TabIndex = 110
        Me.LblColourKey1.Text = "Missing File"
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.LblStats)
        Me.TabPage7.Location = New System.Drawing.Point(4, 4)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(202, 44)
        Me.TabPage7.TabIndex = 1
        Me.TabPage7.Text = "Stats"
        '
        'LblStats
        '
        Me.LblStats.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblStats.Location = New System.Drawing.Point(0, 0)
        Me.LblStats.Name = "LblStats"
        Me.LblStats.Size = New System.Drawing.Size(202, 44)
        Me.LblStats.TabIndex = 0
        '
        'PnlKnownButtons
        '
        Me.PnlKnownButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PnlKnownButtons.Controls.Add(Me.BtnKnownRePopulate)
        Me.PnlKnownButtons.Controls.Add(Me.BtnKnownProcessFile)
        Me.PnlKnownButtons.Location = New System.Drawing.Point(4, 325)
        Me.PnlKnownButtons.Name = "PnlKnownButtons"
        Me.PnlKnownButtons.Size = New System.Drawing.Size(108, 52)
        Me.PnlKnownButtons.TabIndex = 113
        '
        'LvKnownFiles
        '
        Me.LvKnownFiles.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.LvKnownFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader25, Me.ColumnHeader26, Me.ColumnHeader27, Me.ColumnHeader29, Me.ColumnHeader30, Me.ColumnHeader32, Me.ColumnHeader34, Me.ColumnHeader38, Me.ColumnHeader39, Me.ColumnHeader40, Me.ColumnHeader41})
        Me.LvKnownFiles.ContextMenu = Me.CMenuKMet
        Me.LvKnownFiles.FullRowSelect = True
        Me.LvKnownFiles.GridLines = True
        Me.LvKnownFiles.Location = New System.Drawing.Point(4, 16)
        Me.LvKnownFiles.Name = "LvKnownFiles"
        Me.LvKnownFiles.Size = New System.Drawing.Size(676, 309)
        Me.LvKnownFiles.TabIndex = 61
        Me.LvKnownFiles.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "File Name"
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "Path"
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "File Size"
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "File Hash"
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "MD5"
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Text = "Crc32"
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Text = "Date/Time"
        '
        'ColumnHeader29
        '
        Me.ColumnHeader29.Text = "File Type"
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.Text = "Unknown/Unhandled Tags"
        '
        'ColumnHeader32
        '
        Me.ColumnHeader32.Text = "Part History"
        '
        'ColumnHeader34
        '
        Me.ColumnHeader34.Text = "UL Priority"
        '
        'ColumnHeader38
        '
        Me.ColumnHeader38.Text = "Stats: Transferred"
        '
        'ColumnHeader39
        '
        Me.ColumnHeader39.Text = "Stats: Requests"
        '
        'ColumnHeader40
        '
        Me.ColumnHeader40.Text = "Stats: Accepts"
        '
        'ColumnHeader41
        '
        Me.ColumnHeader41.Text = "Database Id"
        '
        'CMenuKMet
        '
        Me.CMenuKMet.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuKmetEditEntry, Me.CMenuKmetRemoveSelected, Me.CMenuKmetRemoveNotSelected, Me.CMenuKmetClear, Me.MenuItem22, Me.CMenuKmetExportPmet, Me.MenuItem10, Me.CMenuKmetAppendKMet, Me.CMenuKmetSaveKMet, Me.CMenuKmetSaveOptions, Me.CMenuKmetAutoSplit, Me.MenuItem13, Me.CMenuKmetChecksum, Me.CMenuKmetGenerateOutput, Me.MenuItem14, Me.CMenuKmetShellSelected, Me.MenuItem21, Me.CMenuKmetClipboard, Me.CMenuKmetViewTags, Me.MenuItem18, Me.CMenuKmetMergeManager})
        '
        'CMenuKmetEditEntry
        '
        Me.CMenuKmetEditEntry.Index = 0
        Me.CMenuKmetEditEntry.Text = "Edit Entry"
        '
        'CMenuKmetRemoveSelected
        '
        Me.CMenuKmetRemoveSelected.Index = 1
        Me.CMenuKmetRemoveSelected.Text = "Remove Selected Items"
        '
        'CMenuKmetRemoveNotSelected
        '
        Me.CMenuKmetRemoveNotSelected.Index = 2
        Me.CMenuKmetRemoveNotSelected.Text = "Remove all but Selected Items"
        '
        'CMenuKmetClear
        '
        Me.CMenuKmetClear.Index = 3
        Me.CMenuKmetClear.Text = "Clear Database + ListView"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 4
        Me.MenuItem22.Text = "-"
        '
        'CMenuKmetExportPmet
        '
        Me.CMenuKmetExportPmet.Index = 5
        Me.CMenuKmetExportPmet.Text = "Export / Recover Part.Met file"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 6
        Me.MenuItem10.Text = "-"
        '
        'CMenuKmetAppendKMet
        '
        Me.CMenuKmetAppendKMet.Index = 7
        Me.CMenuKmetAppendKMet.Text = "Append Known.met"
        '
        'CMenuKmetSaveKMet
        '
        Me.CMenuKmetSaveKMet.Index = 8
        Me.CMenuKmetSaveKMet.Text = "Save As.."
        '
        'CMenuKmetSaveOptions
        '
        Me.CMenuKmetSaveOptions.Index = 9
        Me.CMenuKmetSaveOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuKmetExcludePartHistory, Me.CMenuKmetWriteFloatTags})
        Me.CMenuKmetSaveOptions.Text = "Save Options"
        '
        'CMenuKmetExcludePartHistory
        '
        Me.CMenuKmetExcludePartHistory.Checked = True
        Me.CMenuKmetExcludePartHistory.Index = 0
        Me.CMenuKmetExcludePartHistory.Text = "Write Part History (Spread Bars, not writing can save some space)"
        '
        'CMenuKmetWriteFloatTags
        '
        Me.CMenuKmetWriteFloatTags.Checked = True
        Me.CMenuKmetWriteFloatTags.Index = 1
        Me.CMenuKmetWriteFloatTags.Text = "Write Float tags (Type 0x04, incompatable with eMules < .29)"
        '
        'CMenuKmetAutoSplit
        '
        Me.CMenuKmetAutoSplit.Index = 10
        Me.CMenuKmetAutoSplit.Text = "AutoSplit (missing, found files)"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 11
        Me.MenuItem13.Text = "-"
        '
        'CMenuKmetChecksum
        '
        Me.CMenuKmetChecksum.Index = 12
        Me.CMenuKmetChecksum.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuKmetGenChkSum, Me.MenuItem8, Me.CMenuKmetChecksumCrc32, Me.CMenuKmetChecksumMd5})
        Me.CMenuKmetChecksum.Text = "Generate Checksums"
        '
        'CMenuKmetGenChkSum
        '
        Me.CMenuKmetGenChkSum.Index = 0
        Me.CMenuKmetGenChkSum.Text = "Generate Checksums.."
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 1
        Me.MenuItem8.Text = "-"
        '
        'CMenuKmetChecksumCrc32
        '
        Me.CMenuKmetChecksumCrc32.Checked = True
        Me.CMenuKmetChecksumCrc32.Index = 2
        Me.CMenuKmetChecksumCrc32.Text = "Crc32"
        '
        'CMenuKmetChecksumMd5
        '
        Me.CMenuKmetChecksumMd5.Checked = True
        Me.CMenuKmetChecksumMd5.Index = 3
        Me.CMenuKmetChecksumMd5.Text = "Md5"
        '
        'CMenuKmetGenerateOutput
        '
        Me.CMenuKmetGenerateOutput.Index = 13
        Me.CMenuKmetGenerateOutput.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuKmetOutTabDelimited, Me.CMenuKmetOutHtmlTable, Me.CMenuKmetOutHtml, Me.CMenuKmetOutTextDos, Me.CMenuKmetOutTextUnix, Me.MenuItem20, Me.CMenuKmetOutSfv, Me.CMenuKmetOutSfvOptions})
        Me.CMenuKmetGenerateOutput.Text = "Generate Output Lists"
        '
        'CMenuKmetOutTabDelimited
        '
        Me.CMenuKmetOutTabDelimited.Index = 0
        Me.CMenuKmetOutTabDelimited.RadioCheck = True
        Me.CMenuKmetOutTabDelimited.Text = "List: Tab Delimited Output"
        '
        'CMenuKmetOutHtmlTable
        '
        Me.CMenuKmetOutHtmlTable.Index = 1
        Me.CMenuKmetOutHtmlTable.RadioCheck = True
        Me.CMenuKmetOutHtmlTable.Text = "Links: Html Table Format"
        '
        'CMenuKmetOutHtml
        '
        Me.CMenuKmetOutHtml.Index = 2
        Me.CMenuKmetOutHtml.RadioCheck = True
        Me.CMenuKmetOutHtml.Text = "Links: Html Format"
        '
        'CMenuKmetOutTextDos
        '
        Me.CMenuKmetOutTextDos.Index = 3
        Me.CMenuKmetOutTextDos.RadioCheck = True
        Me.CMenuKmetOutTextDos.Text = "Links: Text Dos Format"
        '
        'CMenuKmetOutTextUnix
        '
        Me.CMenuKmetOutTextUnix.Index = 4
        Me.CMenuKmetOutTextUnix.RadioCheck = True
        Me.CMenuKmetOutTextUnix.Text = "Links: Text *nix Format"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 5
        Me.MenuItem20.Text = "-"
        '
        'CMenuKmetOutSfv
        '
        Me.CMenuKmetOutSfv.Index = 6
        Me.CMenuKmetOutSfv.Text = "Crc32 .SFV"
        '
        'CMenuKmetOutSfvOptions
        '
        Me.CMenuKmetOutSfvOptions.Index = 7
        Me.CMenuKmetOutSfvOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuKmetOutSfvOptionsAutomatic, Me.CMenuKmetOutSfvOptionsSelected, Me.CMenuKmetOutSfvOptions8_3, Me.CMenuKmetOutSfvOptionsLongFN, Me.CMenuKmetOutSfvOptionsPath})
        Me.CMenuKmetOutSfvOptions.Text = ".SFV Output Options"
        '
        'CMenuKmetOutSfvOptionsAutomatic
        '
        Me.CMenuKmetOutSfvOptionsAutomatic.Index = 0
        Me.CMenuKmetOutSfvOptionsAutomatic.Text = "Generate Crc32's Automatically"
        '
        'CMenuKmetOutSfvOptionsSelected
        '
        Me.CMenuKmetOutSfvOptionsSelected.Index = 1
        Me.CMenuKmetOutSfvOptionsSelected.Text = "Process Selected Items Only"
        '
        'CMenuKmetOutSfvOptions8_3
        '
        Me.CMenuKmetOutSfvOptions8_3.Index = 2
        Me.CMenuKmetOutSfvOptions8_3.Text = "Output: Psuedo 8.3 File Names"
        '
        'CMenuKmetOutSfvOptionsLongFN
        '
        Me.CMenuKmetOutSfvOptionsLongFN.Index = 3
        Me.CMenuKmetOutSfvOptionsLongFN.Text = "Output: Long File Names"
        '
        'CMenuKmetOutSfvOptionsPath
        '
        Me.CMenuKmetOutSfvOptionsPath.Index = 4
        Me.CMenuKmetOutSfvOptionsPath.Text = "Output: Full Path + Long File Names"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 14
        Me.MenuItem14.Text = "-"
        '
        'CMenuKmetShellSelected
        '
        Me.CMenuKmetShellSelected.Index = 15
        Me.CMenuKmetShellSelected.Text = "Send Selected Items to eMule"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 16
        Me.MenuItem21.Text = "-"
        '
        'CMenuKmetClipboard
        '
        Me.CMenuKmetClipboard.Index = 17
        Me.CMenuKmetClipboard.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuKmetClipboardCopyFilename, Me.CMenuKmetClipboardCopyLink, Me.CMenuKmetClipboardCopyHtmlLink})
        Me.CMenuKmetClipboard.Text = "Clipboard"
        '
        'CMenuKmetClipboardCopyFilename
        '
        Me.CMenuKmetClipboardCopyFilename.Index = 0
        Me.CMenuKmetClipboardCopyFilename.Text = "Copy Filename"
        '
        'CMenuKmetClipboardCopyLink
        '
        Me.CMenuKmetClipboardCopyLink.Index = 1
        Me.CMenuKmetClipboardCopyLink.Text = "Copy Ed2k Link"
        '
        'CMenuKmetClipboardCopyHtmlLink
        '
        Me.CMenuKmetClipboardCopyHtmlLink.Index = 2
        Me.CMenuKmetClipboardCopyHtmlLink.Text = "Copy Html Ed2k Link"
        '
        'CMenuKmetViewTags
        '
        Me.CMenuKmetViewTags.Index = 18
        Me.CMenuKmetViewTags.Text = "View Extra Tags"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 19
        Me.MenuItem18.Text = "-"
        '
        'CMenuKmetMergeManager
        '
        Me.CMenuKmetMergeManager.Index = 20
        Me.CMenuKmetMergeManager.Text = "Merge Manager"
        '
        'PnlKnownOptions
        '
        Me.PnlKnownOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PnlKnownOptions.Controls.Add(Me.chkDupeMerge)
        Me.PnlKnownOptions.Controls.Add(Me.ChkDontShowMissingFiles)
        Me.PnlKnownOptions.Location = New System.Drawing.Point(117, 325)
        Me.PnlKnownOptions.Name = "PnlKnownOptions"
        Me.PnlKnownOptions.Size = New System.Drawing.Size(311, 52)
        Me.PnlKnownOptions.TabIndex = 114
        '
        'chkDupeMerge
        '
        Me.chkDupeMerge.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.chkDupeMerge.BackColor = System.Drawing.SystemColors.Control
        Me.chkDupeMerge.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkDupeMerge.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDupeMerge.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDupeMerge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDupeMerge.Location = New System.Drawing.Point(4, 20)
        Me.chkDupeMerge.Name = "chkDupeMerge"
        Me.chkDupeMerge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDupeMerge.Size = New System.Drawing.Size(308, 28)
        Me.chkDupeMerge.TabIndex = 97
        Me.chkDupeMerge.Text = "Comprehensive Dupe Merging (Currently Broken, use with Caution)"
        Me.chkDupeMerge.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'FrmRepair
        '
        Me.FrmRepair.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.FrmRepair.BackColor = System.Drawing.SystemColors.Control
        Me.FrmRepair.Controls.Add(Me.TabControl2)
        Me.FrmRepair.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrmRepair.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrmRepair.Location = New System.Drawing.Point(0, 52)
        Me.FrmRepair.Name = "FrmRepair"
        Me.FrmRepair.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrmRepair.Size = New System.Drawing.Size(684, 377)
        Me.FrmRepair.TabIndex = 32
        Me.FrmRepair.TabStop = False
        Me.FrmRepair.Text = "Tools"
        Me.FrmRepair.Visible = False
        '
        'TabControl2
        '
        Me.TabControl2.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.TabControl2.Controls.Add(Me.TabPgRepair)
        Me.TabControl2.Controls.Add(Me.TabPgMiscTools)
        Me.TabControl2.Location = New System.Drawing.Point(4, 16)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(676, 357)
        Me.TabControl2.TabIndex = 51
        '
        'TabPgRepair
        '
        Me.TabPgRepair.Controls.Add(Me.Panel1)
        Me.TabPgRepair.Location = New System.Drawing.Point(4, 23)
        Me.TabPgRepair.Name = "TabPgRepair"
        Me.TabPgRepair.Size = New System.Drawing.Size(668, 330)
        Me.TabPgRepair.TabIndex = 0
        Me.TabPgRepair.Text = "Download Recover"
        '
        'Panel1
        '
        Me.Panel1.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.GrpStep3)
        Me.Panel1.Controls.Add(Me.LblRecover)
        Me.Panel1.Controls.Add(Me.BtnDownloadsRepair)
        Me.Panel1.Controls.Add(Me.grpStep2)
        Me.Panel1.Controls.Add(Me.GrpStep4)
        Me.Panel1.Controls.Add(Me.grpStep1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(668, 330)
        Me.Panel1.TabIndex = 59
        '
        'GrpStep3
        '
        Me.GrpStep3.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.GrpStep3.Controls.Add(Me.CmbSensitivity)
        Me.GrpStep3.Controls.Add(Me.Label10)
        Me.GrpStep3.Controls.Add(Me.Label37)
        Me.GrpStep3.Controls.Add(Me.TxtSensitivity)
        Me.GrpStep3.Controls.Add(Me.Label38)
        Me.GrpStep3.Controls.Add(Me.Label34)
        Me.GrpStep3.Controls.Add(Me.BtnDownloadRepairMet)
        Me.GrpStep3.Controls.Add(Me.TxtPartMet)
        Me.GrpStep3.Controls.Add(Me.Label12)
        Me.GrpStep3.Controls.Add(Me.Label11)
        Me.GrpStep3.Controls.Add(Me.BtnDownloadRepairPart)
        Me.GrpStep3.Controls.Add(Me.TxtPartName)
        Me.GrpStep3.Location = New System.Drawing.Point(4, 176)
        Me.GrpStep3.Name = "GrpStep3"
        Me.GrpStep3.Size = New System.Drawing.Size(593, 188)
        Me.GrpStep3.TabIndex = 56
        Me.GrpStep3.TabStop = False
        '
        'CmbSensitivity
        '
        Me.CmbSensitivity.Items.AddRange(New Object() {"Very High", "Medium", "Lowish"})
        Me.CmbSensitivity.Location = New System.Drawing.Point(8, 156)
        Me.CmbSensitivity.Name = "CmbSensitivity"
        Me.CmbSensitivity.Size = New System.Drawing.Size(264, 22)
        Me.CmbSensitivity.TabIndex = 55
        Me.CmbSensitivity.Text = "Sensitivity"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(8, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(38, 16)
        Me.Label10.TabIndex = 42
        Me.Label10.Text = "Step 3"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(324, 160)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(232, 16)
        Me.Label37.TabIndex = 53
        Me.Label37.Text = "Bytes. Will be adjusted to a multiple of 4."
        '
        'TxtSensitivity
        '
        Me.TxtSensitivity.Location = New System.Drawing.Point(280, 156)
        Me.TxtSensitivity.Name = "TxtSensitivity"
        Me.TxtSensitivity.Size = New System.Drawing.Size(40, 20)
        Me.TxtSensitivity.TabIndex = 51
        Me.TxtSensitivity.Text = "4"
        '
        'Label38
        '
        Me.Label38.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label38.Location = New System.Drawing.Point(4, 108)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(581, 40)
        Me.Label38.TabIndex = 54
        Me.Label38.Text = "If sensitivity is too high for the file, youll get excess gaps. which may cause p" & _
            "roblems.  If sensitivity is too low, emule will drop parts and try to redownload" & _
            " them. Because gaps were missed. maybe. (or they had errors anyway)"
        '
        'Label34
        '
        Me.Label34.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label34.Location = New System.Drawing.Point(4, 64)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(581, 44)
        Me.Label34.TabIndex = 50
        Me.Label34.Text = "Sensitivity: How many blank bytes to consider a gap. This is very important to th" & _
            "e success of the repair. Some files naturally have blank space, and hence, metmed" & _
            "ic cannot determine what is a gap and what is normal blank space. Im sure eMule m" & _
            "ight not like a file with 100,000 gaps in it."
        '
        'BtnDownloadRepairMet
        '
        Me.BtnDownloadRepairMet.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.BtnDownloadRepairMet.BackColor = System.Drawing.SystemColors.Control
        Me.BtnDownloadRepairMet.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnDownloadRepairMet.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDownloadRepairMet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnDownloadRepairMet.ImageIndex = 0
        Me.BtnDownloadRepairMet.ImageList = Me.SmallImages16x16
        Me.BtnDownloadRepairMet.Location = New System.Drawing.Point(561, 16)
        Me.BtnDownloadRepairMet.Name = "BtnDownloadRepairMet"
        Me.BtnDownloadRepairMet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnDownloadRepairMet.Size = New System.Drawing.Size(25, 21)
        Me.BtnDownloadRepairMet.TabIndex = 34
        Me.BtnDownloadRepairMet.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'TxtPartMet
        '
        Me.TxtPartMet.AcceptsReturn = True
        Me.TxtPartMet.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.TxtPartMet.AutoSize = False
        Me.TxtPartMet.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPartMet.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPartMet.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPartMet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPartMet.Location = New System.Drawing.Point(220, 16)
        Me.TxtPartMet.MaxLength = 0
        Me.TxtPartMet.Name = "TxtPartMet"
        Me.TxtPartMet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPartMet.Size = New System.Drawing.Size(337, 22)
        Me.TxtPartMet.TabIndex = 36
        Me.TxtPartMet.Text = ""
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(8, 20)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(212, 16)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "Locate the new part.met file:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(8, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(212, 12)
        Me.Label11.TabIndex = 41
        Me.Label11.Text = "Locate the partial download you renamed:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnDownloadRepairPart
        '
        Me.BtnDownloadRepairPart.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.BtnDownloadRepairPart.BackColor = System.Drawing.SystemColors.Control
        Me.BtnDownloadRepairPart.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnDownloadRepairPart.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDownloadRepairPart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnDownloadRepairPart.ImageIndex = 0
        Me.BtnDownloadRepairPart.ImageList = Me.SmallImages16x16
        Me.BtnDownloadRepairPart.Location = New System.Drawing.Point(561, 40)
        Me.BtnDownloadRepairPart.Name = "BtnDownloadRepairPart"
        Me.BtnDownloadRepairPart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnDownloadRepairPart.Size = New System.Drawing.Size(25, 21)
        Me.BtnDownloadRepairPart.TabIndex = 35
        Me.BtnDownloadRepairPart.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'TxtPartName
        '
        Me.TxtPartName.AcceptsReturn = True
        Me.TxtPartName.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.TxtPartName.AutoSize = False
        Me.TxtPartName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPartName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPartName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPartName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPartName.Location = New System.Drawing.Point(220, 40)
        Me.TxtPartName.MaxLength = 0
        Me.TxtPartName.Name = "TxtPartName"
        Me.TxtPartName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPartName.Size = New System.Drawing.Size(337, 20)
        Me.TxtPartName.TabIndex = 37
        Me.TxtPartName.Text = ""
        '
        'LblRecover
        '
        Me.LblRecover.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.LblRecover.BackColor = System.Drawing.SystemColors.Control
        Me.LblRecover.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblRecover.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRecover.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblRecover.Location = New System.Drawing.Point(4, 4)
        Me.LblRecover.Name = "LblRecover"
        Me.LblRecover.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblRecover.Size = New System.Drawing.Size(593, 60)
        Me.LblRecover.TabIndex = 47
        Me.LblRecover.Text = "It is possible to repair the .part.met files if they get corrupted or set to 0. H" & _
            "ere is a tool to do this. If eMule can't see the part.met files, and neither can" & _
            " my program, then they are dead. Even if they are not zero in size, they might ju" & _
            "st be empty. Check with a hexeditor if you like. Also check for backup files, xxx" & _
            ".part.met.bak. If one exists, replace the original and try emule again. If no goo" & _
            "d, then best use this instead."
        '
        'BtnDownloadsRepair
        '
        Me.BtnDownloadsRepair.BackColor = System.Drawing.SystemColors.Control
        Me.BtnDownloadsRepair.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnDownloadsRepair.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDownloadsRepair.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnDownloadsRepair.Location = New System.Drawing.Point(4, 496)
        Me.BtnDownloadsRepair.Name = "BtnDownloadsRepair"
        Me.BtnDownloadsRepair.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnDownloadsRepair.Size = New System.Drawing.Size(112, 17)
        Me.BtnDownloadsRepair.TabIndex = 33
        Me.BtnDownloadsRepair.Text = "Process"
        '
        'grpStep2
        '
        Me.grpStep2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.grpStep2.Controls.Add(Me.Label8)
        Me.grpStep2.Controls.Add(Me.Label9)
        Me.grpStep2.Location = New System.Drawing.Point(4, 124)
        Me.grpStep2.Name = "grpStep2"
        Me.grpStep2.Size = New System.Drawing.Size(593, 48)
        Me.grpStep2.TabIndex = 58
        Me.grpStep2.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(8, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(38, 16)
        Me.Label8.TabIndex = 44
        Me.Label8.Text = "Step 2"
        '
        'Label9
        '
        Me.Label9.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(4, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(581, 29)
        Me.Label9.TabIndex = 43
        Me.Label9.Text = "Redownload the file. Not the whole file, just a few bytes to get it started. What" & _
            " i need is the .part.met file, with the hashset, file name and size etc."
        '
        'GrpStep4
        '
        Me.GrpStep4.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.GrpStep4.Controls.Add(Me.Label15)
        Me.GrpStep4.Controls.Add(Me.Label13)
        Me.GrpStep4.Controls.Add(Me.Label16)
        Me.GrpStep4.Controls.Add(Me.Label14)
        Me.GrpStep4.Location = New System.Drawing.Point(4, 372)
        Me.GrpStep4.Name = "GrpStep4"
        Me.GrpStep4.Size = New System.Drawing.Size(593, 120)
        Me.GrpStep4.TabIndex = 55
        Me.GrpStep4.TabStop = False
        '
        'Label15
        '
        Me.Label15.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(4, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(581, 29)
        Me.Label15.TabIndex = 48
        Me.Label15.Text = "If process works, a new part and .part.met file will created with the first free " & _
            "download number. Start emule up and carry on as normal. At this stage only full " & _
            "parts seem to be accepted by emule."
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(8, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(38, 16)
        Me.Label13.TabIndex = 39
        Me.Label13.Text = "Step 4"
        '
        'Label16
        '
        Me.Label16.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(4, 44)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(581, 28)
        Me.Label16.TabIndex = 49
        Me.Label16.Text = "Oh and it may be wise, if you can, to back up the partial download. (.part file)." & _
            " Just incase something bad happens."
        '
        'Label14
        '
        Me.Label14.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(4, 72)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(581, 45)
        Me.Label14.TabIndex = 38
        Me.Label14.Text = "Allow me to weave my magic. I will use the new .part.met file as a template, and " & _
            "scan backwards in each part of the partial download to find the start of the gap" & _
            ". NOTE: Incomplete parts will be dropped by emule anyway. Its best this way, sinc" & _
            "e parts can have more than 1 gap, and i have no way of determining this."
        '
        'grpStep1
        '
        Me.grpStep1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.grpStep1.Controls.Add(Me.Label6)
        Me.grpStep1.Controls.Add(Me.Label7)
        Me.grpStep1.Location = New System.Drawing.Point(4, 68)
        Me.grpStep1.Name = "grpStep1"
        Me.grpStep1.Size = New System.Drawing.Size(593, 52)
        Me.grpStep1.TabIndex = 57
        Me.grpStep1.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(38, 16)
        Me.Label6.TabIndex = 46
        Me.Label6.Text = "Step 1"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(12, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(365, 17)
        Me.Label7.TabIndex = 45
        Me.Label7.Text = " Rename the partial download. 001.part -> 001.part.backup for example."
        '
        'TabPgMiscTools
        '
        Me.TabPgMiscTools.Controls.Add(Me.GroupBox5)
        Me.TabPgMiscTools.Location = New System.Drawing.Point(4, 23)
        Me.TabPgMiscTools.Name = "TabPgMiscTools"
        Me.TabPgMiscTools.Size = New System.Drawing.Size(668, 330)
        Me.TabPgMiscTools.TabIndex = 1
        Me.TabPgMiscTools.Text = "Misc Tools"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label42)
        Me.GroupBox5.Controls.Add(Me.BtnIdIp)
        Me.GroupBox5.Controls.Add(Me.BtnIpId)
        Me.GroupBox5.Controls.Add(Me.TxtId)
        Me.GroupBox5.Controls.Add(Me.TxtIp)
        Me.GroupBox5.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(416, 44)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.SystemColors.Control
        Me.Label42.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(180, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(57, 16)
        Me.Label42.TabIndex = 4
        Me.Label42.Text = "Ip <==> Id"
        '
        'BtnIdIp
        '
        Me.BtnIdIp.Location = New System.Drawing.Point(212, 16)
        Me.BtnIdIp.Name = "BtnIdIp"
        Me.BtnIdIp.Size = New System.Drawing.Size(40, 20)
        Me.BtnIdIp.TabIndex = 3
        Me.BtnIdIp.Text = "<==="
        '
        'BtnIpId
        '
        Me.BtnIpId.Location = New System.Drawing.Point(164, 16)
        Me.BtnIpId.Name = "BtnIpId"
        Me.BtnIpId.Size = New System.Drawing.Size(44, 20)
        Me.BtnIpId.TabIndex = 2
        Me.BtnIpId.Text = "===>"
        '
        'TxtId
        '
        Me.TxtId.Location = New System.Drawing.Point(256, 16)
        Me.TxtId.Name = "TxtId"
        Me.TxtId.Size = New System.Drawing.Size(152, 20)
        Me.TxtId.TabIndex = 1
        Me.TxtId.Text = ""
        '
        'TxtIp
        '
        Me.TxtIp.Location = New System.Drawing.Point(8, 16)
        Me.TxtIp.Name = "TxtIp"
        Me.TxtIp.Size = New System.Drawing.Size(152, 20)
        Me.TxtIp.TabIndex = 0
        Me.TxtIp.Text = ""
        '
        'FrmDownloads
        '
        Me.FrmDownloads.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.FrmDownloads.BackColor = System.Drawing.SystemColors.Control
        Me.FrmDownloads.Controls.Add(Me.Picture1)
        Me.FrmDownloads.Controls.Add(Me.BtnDownloadsProcess)
        Me.FrmDownloads.Controls.Add(Me.Label4)
        Me.FrmDownloads.Controls.Add(Me.LvDownLoads)
        Me.FrmDownloads.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrmDownloads.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrmDownloads.Location = New System.Drawing.Point(0, 52)
        Me.FrmDownloads.Name = "FrmDownloads"
        Me.FrmDownloads.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrmDownloads.Size = New System.Drawing.Size(684, 377)
        Me.FrmDownloads.TabIndex = 24
        Me.FrmDownloads.TabStop = False
        Me.FrmDownloads.Text = "Downloads"
        Me.FrmDownloads.Visible = False
        '
        'Picture1
        '
        Me.Picture1.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.Picture1.BackColor = System.Drawing.Color.Gray
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.Color.Blue
        Me.Picture1.Location = New System.Drawing.Point(4, 333)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(676, 20)
        Me.Picture1.TabIndex = 27
        Me.Picture1.TabStop = False
        '
        'BtnDownloadsProcess
        '
        Me.BtnDownloadsProcess.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.BtnDownloadsProcess.BackColor = System.Drawing.SystemColors.Control
        Me.BtnDownloadsProcess.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnDownloadsProcess.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDownloadsProcess.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnDownloadsProcess.Location = New System.Drawing.Point(4, 357)
        Me.BtnDownloadsProcess.Name = "BtnDownloadsProcess"
        Me.BtnDownloadsProcess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnDownloadsProcess.Size = New System.Drawing.Size(97, 17)
        Me.BtnDownloadsProcess.TabIndex = 25
        Me.BtnDownloadsProcess.Text = "Process"
        '
        'Label4
        '
        Me.Label4.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(312, 357)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(367, 16)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Use the browse button above to locate any file in your Emule Partial folder."
        '
        'LvDownLoads
        '
        Me.LvDownLoads.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.LvDownLoads.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.LvDownLoads.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader59, Me.ColumnHeader60, Me.ColumnHeader61, Me.ColumnHeader62, Me.ColumnHeader63, Me.ColumnHeader64, Me.ColumnHeader65, Me.ColumnHeader66, Me.ColumnHeader67, Me.ColumnHeader68, Me.ColumnHeader74, Me.ColumnHeader28})
        Me.LvDownLoads.ContextMenu = Me.CMenuDownloads
        Me.LvDownLoads.FullRowSelect = True
        Me.LvDownLoads.GridLines = True
        Me.LvDownLoads.Location = New System.Drawing.Point(4, 16)
        Me.LvDownLoads.Name = "LvDownLoads"
        Me.LvDownLoads.Size = New System.Drawing.Size(676, 317)
        Me.LvDownLoads.TabIndex = 77
        Me.LvDownLoads.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader59
        '
        Me.ColumnHeader59.Text = "File Name"
        Me.ColumnHeader59.Width = 58
        '
        'ColumnHeader60
        '
        Me.ColumnHeader60.Text = "File Size"
        Me.ColumnHeader60.Width = 55
        '
        'ColumnHeader61
        '
        Me.ColumnHeader61.Text = "Raw Transferred"
        Me.ColumnHeader61.Width = 58
        '
        'ColumnHeader62
        '
        Me.ColumnHeader62.Text = "Real Transferred"
        Me.ColumnHeader62.Width = 55
        '
        'ColumnHeader63
        '
        Me.ColumnHeader63.Text = "Progress"
        Me.ColumnHeader63.Width = 56
        '
        'ColumnHeader64
        '
        Me.ColumnHeader64.Text = "Compression"
        Me.ColumnHeader64.Width = 54
        '
        'ColumnHeader65
        '
        Me.ColumnHeader65.Text = "Priority"
        Me.ColumnHeader65.Width = 47
        '
        'ColumnHeader66
        '
        Me.ColumnHeader66.Text = "Status"
        Me.ColumnHeader66.Width = 56
        '
        'ColumnHeader67
        '
        Me.ColumnHeader67.Text = "Part File Name"
        Me.ColumnHeader67.Width = 62
        '
        'ColumnHeader68
        '
        Me.ColumnHeader68.Text = "Data Id"
        '
        'ColumnHeader74
        '
        Me.ColumnHeader74.Text = "Catagory"
        '
        'ColumnHeader28
        '
        Me.ColumnHeader28.Text = "File Type"
        '
        'CMenuDownloads
        '
        Me.CMenuDownloads.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuPreview, Me.CMenuDownloadsDelete, Me.CMenuDownloadsMaintenance, Me.MenuItem6, Me.CMenuDownTools, Me.MenuItem11, Me.CMenuDownloadsClipboard})
        '
        'CMenuPreview
        '
        Me.CMenuPreview.Index = 0
        Me.CMenuPreview.Text = "Preview Download"
        '
        'CMenuDownloadsDelete
        '
        Me.CMenuDownloadsDelete.Index = 1
        Me.CMenuDownloadsDelete.Text = "Delete .part and .part.met"
        '
        'CMenuDownloadsMaintenance
        '
        Me.CMenuDownloadsMaintenance.Index = 2
        Me.CMenuDownloadsMaintenance.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuDownChangeLocalFilename, Me.CMenuDownResetPartialHashset, Me.CMenuDownRenumber})
        Me.CMenuDownloadsMaintenance.Text = "Maintenance"
        '
        'CMenuDownChangeLocalFilename
        '
        Me.CMenuDownChangeLocalFilename.Index = 0
        Me.CMenuDownChangeLocalFilename.Text = "Change Local Filename"
        '
        'CMenuDownResetPartialHashset
        '
        Me.CMenuDownResetPartialHashset.Index = 1
        Me.CMenuDownResetPartialHashset.Text = "Reset Partial Hashset"
        '
        'CMenuDownRenumber
        '
        Me.CMenuDownRenumber.Index = 2
        Me.CMenuDownRenumber.Text = "ReNumber Download"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 3
        Me.MenuItem6.Text = "-"
        '
        'CMenuDownTools
        '
        Me.CMenuDownTools.Index = 4
        Me.CMenuDownTools.Text = "Tools"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 5
        Me.MenuItem11.Text = "-"
        '
        'CMenuDownloadsClipboard
        '
        Me.CMenuDownloadsClipboard.Index = 6
        Me.CMenuDownloadsClipboard.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuDownloadsClipBoardCopyFilename, Me.CMenuDownloadsClipBoardCopyPartFileName, Me.CMenuDownloadsClipBoardCopyED2Klink})
        Me.CMenuDownloadsClipboard.Text = "Clipboard"
        '
        'CMenuDownloadsClipBoardCopyFilename
        '
        Me.CMenuDownloadsClipBoardCopyFilename.Index = 0
        Me.CMenuDownloadsClipBoardCopyFilename.Text = "Copy FileName"
        '
        'CMenuDownloadsClipBoardCopyPartFileName
        '
        Me.CMenuDownloadsClipBoardCopyPartFileName.Index = 1
        Me.CMenuDownloadsClipBoardCopyPartFileName.Text = "Copy PartFileName"
        '
        'CMenuDownloadsClipBoardCopyED2Klink
        '
        Me.CMenuDownloadsClipBoardCopyED2Klink.Index = 2
        Me.CMenuDownloadsClipBoardCopyED2Klink.Text = "Copy ED2K link"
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
        'FrmServer
        '
        Me.FrmServer.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.FrmServer.BackColor = System.Drawing.SystemColors.Control
        Me.FrmServer.Controls.Add(Me.LvServer)
        Me.FrmServer.Controls.Add(Me.lblUsers)
        Me.FrmServer.Controls.Add(Me.LblFiles)
        Me.FrmServer.Controls.Add(Me.LblNoServers)
        Me.FrmServer.Controls.Add(Me.BtnServerProcessFile)
        Me.FrmServer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrmServer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrmServer.Location = New System.Drawing.Point(0, 52)
        Me.FrmServer.Name = "FrmServer"
        Me.FrmServer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrmServer.Size = New System.Drawing.Size(684, 377)
        Me.FrmServer.TabIndex = 50
        Me.FrmServer.TabStop = False
        Me.FrmServer.Text = "Server.met"
        Me.FrmServer.Visible = False
        '
        'lblUsers
        '
        Me.lblUsers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblUsers.BackColor = System.Drawing.SystemColors.Control
        Me.lblUsers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUsers.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUsers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUsers.Location = New System.Drawing.Point(8, 337)
        Me.lblUsers.Name = "lblUsers"
        Me.lblUsers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUsers.Size = New System.Drawing.Size(228, 17)
        Me.lblUsers.TabIndex = 54
        Me.lblUsers.Text = "Total Users:"
        '
        'LblFiles
        '
        Me.LblFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblFiles.BackColor = System.Drawing.SystemColors.Control
        Me.LblFiles.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblFiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblFiles.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFiles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblFiles.Location = New System.Drawing.Point(240, 337)
        Me.LblFiles.Name = "LblFiles"
        Me.LblFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblFiles.Size = New System.Drawing.Size(228, 17)
        Me.LblFiles.TabIndex = 53
        Me.LblFiles.Text = "Total Files:"
        '
        'LblNoServers
        '
        Me.LblNoServers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblNoServers.BackColor = System.Drawing.SystemColors.Control
        Me.LblNoServers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblNoServers.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblNoServers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblNoServers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblNoServers.Location = New System.Drawing.Point(104, 357)
        Me.LblNoServers.Name = "LblNoServers"
        Me.LblNoServers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblNoServers.Size = New System.Drawing.Size(364, 17)
        Me.LblNoServers.TabIndex = 107
        Me.LblNoServers.Text = "Server Count:"
        '
        'BtnServerProcessFile
        '
        Me.BtnServerProcessFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnServerProcessFile.BackColor = System.Drawing.SystemColors.Control
        Me.BtnServerProcessFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnServerProcessFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnServerProcessFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnServerProcessFile.Location = New System.Drawing.Point(4, 357)
        Me.BtnServerProcessFile.Name = "BtnServerProcessFile"
        Me.BtnServerProcessFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnServerProcessFile.Size = New System.Drawing.Size(96, 17)
        Me.BtnServerProcessFile.TabIndex = 51
        Me.BtnServerProcessFile.Text = "Process"
        '
        'FrmLog
        '
        Me.FrmLog.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.FrmLog.BackColor = System.Drawing.SystemColors.Control
        Me.FrmLog.Controls.Add(Me.Splitter1)
        Me.FrmLog.Controls.Add(Me.LvLog)
        Me.FrmLog.Controls.Add(Me.TxtLog)
        Me.FrmLog.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrmLog.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrmLog.Location = New System.Drawing.Point(0, 52)
        Me.FrmLog.Name = "FrmLog"
        Me.FrmLog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrmLog.Size = New System.Drawing.Size(684, 377)
        Me.FrmLog.TabIndex = 108
        Me.FrmLog.TabStop = False
        Me.FrmLog.Text = "Log Window"
        Me.FrmLog.Visible = False
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(3, 250)
        Me.Splitter1.MinExtra = 94
        Me.Splitter1.MinSize = 75
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(678, 8)
        Me.Splitter1.TabIndex = 112
        Me.Splitter1.TabStop = False
        '
        'LvLog
        '
        Me.LvLog.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader56, Me.ColumnHeader57, Me.ColumnHeader58})
        Me.LvLog.ContextMenu = Me.CMenuLog
        Me.LvLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvLog.FullRowSelect = True
        Me.LvLog.GridLines = True
        Me.LvLog.Location = New System.Drawing.Point(3, 16)
        Me.LvLog.Name = "LvLog"
        Me.LvLog.Size = New System.Drawing.Size(678, 242)
        Me.LvLog.TabIndex = 111
        Me.LvLog.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader56
        '
        Me.ColumnHeader56.Text = "Time"
        Me.ColumnHeader56.Width = 48
        '
        'ColumnHeader57
        '
        Me.ColumnHeader57.Text = "Count"
        Me.ColumnHeader57.Width = 48
        '
        'ColumnHeader58
        '
        Me.ColumnHeader58.Text = "Item"
        '
        'CMenuLog
        '
        Me.CMenuLog.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuLogSelectAll, Me.mnuLogCopyLines, Me.MenuItem25, Me.mnuLogClear})
        '
        'mnuLogSelectAll
        '
        Me.mnuLogSelectAll.Index = 0
        Me.mnuLogSelectAll.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.mnuLogSelectAll.Text = "Select &All"
        '
        'mnuLogCopyLines
        '
        Me.mnuLogCopyLines.Index = 1
        Me.mnuLogCopyLines.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.mnuLogCopyLines.Text = "&Copy Line(s)"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 2
        Me.MenuItem25.Text = "-"
        '
        'mnuLogClear
        '
        Me.mnuLogClear.Index = 3
        Me.mnuLogClear.Text = "Clear"
        '
        'TxtLog
        '
        Me.TxtLog.AcceptsReturn = True
        Me.TxtLog.AutoSize = False
        Me.TxtLog.BackColor = System.Drawing.SystemColors.Window
        Me.TxtLog.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtLog.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TxtLog.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLog.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtLog.Location = New System.Drawing.Point(3, 258)
        Me.TxtLog.MaxLength = 0
        Me.TxtLog.Multiline = True
        Me.TxtLog.Name = "TxtLog"
        Me.TxtLog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtLog.Size = New System.Drawing.Size(678, 116)
        Me.TxtLog.TabIndex = 110
        Me.TxtLog.Text = ""
        '
        'FrmFriends
        '
        Me.FrmFriends.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.FrmFriends.Controls.Add(Me.BtnFriendsProcessFile)
        Me.FrmFriends.Controls.Add(Me.LvFriends)
        Me.FrmFriends.Location = New System.Drawing.Point(0, 52)
        Me.FrmFriends.Name = "FrmFriends"
        Me.FrmFriends.Size = New System.Drawing.Size(684, 377)
        Me.FrmFriends.TabIndex = 109
        Me.FrmFriends.TabStop = False
        Me.FrmFriends.Text = "Friends"
        Me.FrmFriends.Visible = False
        '
        'BtnFriendsProcessFile
        '
        Me.BtnFriendsProcessFile.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.BtnFriendsProcessFile.Location = New System.Drawing.Point(4, 357)
        Me.BtnFriendsProcessFile.Name = "BtnFriendsProcessFile"
        Me.BtnFriendsProcessFile.Size = New System.Drawing.Size(92, 16)
        Me.BtnFriendsProcessFile.TabIndex = 0
        Me.BtnFriendsProcessFile.Text = "Process"
        '
        'LvFriends
        '
        Me.LvFriends.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.LvFriends.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader20})
        Me.LvFriends.ContextMenu = Me.CMenuFriends
        Me.LvFriends.FullRowSelect = True
        Me.LvFriends.GridLines = True
        Me.LvFriends.Location = New System.Drawing.Point(4, 16)
        Me.LvFriends.Name = "LvFriends"
        Me.LvFriends.Size = New System.Drawing.Size(676, 337)
        Me.LvFriends.TabIndex = 1
        Me.LvFriends.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Nick"
        Me.ColumnHeader1.Width = 80
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "User Hash"
        Me.ColumnHeader2.Width = 200
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Ip"
        Me.ColumnHeader3.Width = 80
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Port"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Last Seen"
        Me.ColumnHeader5.Width = 80
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Last Chatted"
        Me.ColumnHeader6.Width = 80
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Id"
        '
        'CMenuFriends
        '
        Me.CMenuFriends.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuFriendsRemove, Me.CMenuFriendsClear, Me.MenuItem3, Me.CMenuFriendsAppend, Me.CMenuFriendsAppendOptions, Me.CMenuFriendsSave, Me.MenuItem9, Me.CMenuFriendsExport, Me.MenuItem1})
        '
        'CMenuFriendsRemove
        '
        Me.CMenuFriendsRemove.Index = 0
        Me.CMenuFriendsRemove.Text = "Remove Selected Items"
        '
        'CMenuFriendsClear
        '
        Me.CMenuFriendsClear.Index = 1
        Me.CMenuFriendsClear.Text = "Clear Database + ListView"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "-"
        '
        'CMenuFriendsAppend
        '
        Me.CMenuFriendsAppend.Index = 3
        Me.CMenuFriendsAppend.Text = "Append EmFriends.Met"
        '
        'CMenuFriendsAppendOptions
        '
        Me.CMenuFriendsAppendOptions.Index = 4
        Me.CMenuFriendsAppendOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuFriendsDupes})
        Me.CMenuFriendsAppendOptions.Text = "Append Options"
        '
        'CMenuFriendsDupes
        '
        Me.CMenuFriendsDupes.Checked = True
        Me.CMenuFriendsDupes.Index = 0
        Me.CMenuFriendsDupes.Text = "Dont Show Duplicates"
        '
        'CMenuFriendsSave
        '
        Me.CMenuFriendsSave.Index = 5
        Me.CMenuFriendsSave.Text = "Save As"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 6
        Me.MenuItem9.Text = "-"
        '
        'CMenuFriendsExport
        '
        Me.CMenuFriendsExport.Index = 7
        Me.CMenuFriendsExport.Text = "Export Friends List"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 8
        Me.MenuItem1.Text = "-"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "doc1"
        '
        'MainToolBar
        '
        Me.MainToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton4, Me.ToolBarButton5, Me.ToolBarButton9, Me.ToolBarButton12, Me.ToolBarButton8, Me.ToolBarButton6, Me.ToolBarButton13, Me.ToolBarButton7, Me.ToolBarButton11, Me.ToolBarButton10})
        Me.MainToolBar.ButtonSize = New System.Drawing.Size(47, 48)
        Me.MainToolBar.Divider = False
        Me.MainToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.MainToolBar.DropDownArrows = True
        Me.MainToolBar.ImageList = Me.ImageList1
        Me.MainToolBar.Location = New System.Drawing.Point(0, 0)
        Me.MainToolBar.Name = "MainToolBar"
        Me.MainToolBar.ShowToolTips = True
        Me.MainToolBar.Size = New System.Drawing.Size(496, 52)
        Me.MainToolBar.TabIndex = 0
        Me.MainToolBar.Wrappable = False
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.Pushed = True
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton1.Tag = "known"
        Me.ToolBarButton1.Text = "Shared"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 1
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton2.Tag = "clients"
        Me.ToolBarButton2.Text = "Clients"
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 2
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton3.Tag = "downloads"
        Me.ToolBarButton3.Text = "Downld"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ImageIndex = 3
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton4.Tag = "friends"
        Me.ToolBarButton4.Text = "Friends"
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.ImageIndex = 4
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton5.Tag = "server"
        Me.ToolBarButton5.Text = "Server"
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.ImageIndex = 5
        Me.ToolBarButton9.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton9.Tag = "ipfilter"
        Me.ToolBarButton9.Text = "IpFilter"
        '
        'ToolBarButton12
        '
        Me.ToolBarButton12.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.ImageIndex = 7
        Me.ToolBarButton8.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton8.Tag = "repair"
        Me.ToolBarButton8.Text = "Repair"
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.ImageIndex = 8
        Me.ToolBarButton6.Tag = "options"
        Me.ToolBarButton6.Text = "Options"
        '
        'ToolBarButton13
        '
        Me.ToolBarButton13.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.ImageIndex = 6
        Me.ToolBarButton7.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton7.Tag = "log"
        Me.ToolBarButton7.Text = "Log"
        '
        'ToolBarButton11
        '
        Me.ToolBarButton11.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton10
        '
        Me.ToolBarButton10.ImageIndex = 9
        Me.ToolBarButton10.Tag = "news"
        Me.ToolBarButton10.Text = "News"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(24, 24)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'StatusBar1
        '
        Me.StatusBar1.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right
        Me.StatusBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusBar1.Location = New System.Drawing.Point(0, 20)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.Info, Me.PanelCount, Me.PanelSelCount})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(684, 16)
        Me.StatusBar1.TabIndex = 1
        '
        'Info
        '
        Me.Info.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.Info.Width = 468
        '
        'PanelCount
        '
        Me.PanelCount.Text = "0"
        '
        'PanelSelCount
        '
        Me.PanelSelCount.Text = "0"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(32, 4)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(179, 16)
        Me.Label19.TabIndex = 110
        Me.Label19.Text = "Path for file you wish to process"
        '
        'CmbMainPath
        '
        Me.CmbMainPath.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.CmbMainPath.Location = New System.Drawing.Point(4, 28)
        Me.CmbMainPath.Name = "CmbMainPath"
        Me.CmbMainPath.Size = New System.Drawing.Size(180, 22)
        Me.CmbMainPath.TabIndex = 111
        '
        'PicMainProgBar
        '
        Me.PicMainProgBar.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right
        Me.PicMainProgBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicMainProgBar.Location = New System.Drawing.Point(4, 4)
        Me.PicMainProgBar.Name = "PicMainProgBar"
        Me.PicMainProgBar.Size = New System.Drawing.Size(676, 14)
        Me.PicMainProgBar.TabIndex = 112
        Me.PicMainProgBar.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'PnlToolbar
        '
        Me.PnlToolbar.Controls.Add(Me.PnlToolbarRight)
        Me.PnlToolbar.Controls.Add(Me.MainToolBar)
        Me.PnlToolbar.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlToolbar.Location = New System.Drawing.Point(0, 0)
        Me.PnlToolbar.Name = "PnlToolbar"
        Me.PnlToolbar.Size = New System.Drawing.Size(684, 52)
        Me.PnlToolbar.TabIndex = 113
        '
        'PnlToolbarRight
        '
        Me.PnlToolbarRight.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.PnlToolbarRight.Controls.Add(Me.BtnBrowse)
        Me.PnlToolbarRight.Controls.Add(Me.CmbMainPath)
        Me.PnlToolbarRight.Controls.Add(Me.BtnHelp)
        Me.PnlToolbarRight.Controls.Add(Me.Label19)
        Me.PnlToolbarRight.Location = New System.Drawing.Point(496, 0)
        Me.PnlToolbarRight.Name = "PnlToolbarRight"
        Me.PnlToolbarRight.Size = New System.Drawing.Size(188, 52)
        Me.PnlToolbarRight.TabIndex = 112
        '
        'PnlStatusbar
        '
        Me.PnlStatusbar.Controls.Add(Me.StatusBar1)
        Me.PnlStatusbar.Controls.Add(Me.PicMainProgBar)
        Me.PnlStatusbar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PnlStatusbar.Location = New System.Drawing.Point(0, 430)
        Me.PnlStatusbar.Name = "PnlStatusbar"
        Me.PnlStatusbar.Size = New System.Drawing.Size(684, 36)
        Me.PnlStatusbar.TabIndex = 114
        '
        'FrmIpFilter
        '
        Me.FrmIpFilter.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.FrmIpFilter.Controls.Add(Me.Label21)
        Me.FrmIpFilter.Controls.Add(Me.Label36)
        Me.FrmIpFilter.Controls.Add(Me.Label35)
        Me.FrmIpFilter.Controls.Add(Me.Label33)
        Me.FrmIpFilter.Controls.Add(Me.BtnIpFilterProcess)
        Me.FrmIpFilter.Controls.Add(Me.LvIpFilter)
        Me.FrmIpFilter.Controls.Add(Me.Label41)
        Me.FrmIpFilter.Location = New System.Drawing.Point(0, 52)
        Me.FrmIpFilter.Name = "FrmIpFilter"
        Me.FrmIpFilter.Size = New System.Drawing.Size(684, 377)
        Me.FrmIpFilter.TabIndex = 115
        Me.FrmIpFilter.TabStop = False
        Me.FrmIpFilter.Text = "IpFilter"
        Me.FrmIpFilter.Visible = False
        '
        'Label21
        '
        Me.Label21.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label21.BackColor = System.Drawing.SystemColors.Window
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label21.ForeColor = System.Drawing.Color.Gray
        Me.Label21.Location = New System.Drawing.Point(572, 353)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(108, 16)
        Me.Label21.TabIndex = 6
        Me.Label21.Text = "Comment"
        '
        'Label36
        '
        Me.Label36.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label36.BackColor = System.Drawing.SystemColors.Window
        Me.Label36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label36.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label36.Location = New System.Drawing.Point(465, 353)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(108, 16)
        Me.Label36.TabIndex = 4
        Me.Label36.Text = "Has Been Changed"
        '
        'Label35
        '
        Me.Label35.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label35.BackColor = System.Drawing.SystemColors.Window
        Me.Label35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label35.ForeColor = System.Drawing.Color.DarkRed
        Me.Label35.Location = New System.Drawing.Point(267, 353)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(100, 16)
        Me.Label35.TabIndex = 3
        Me.Label35.Text = "Blocked"
        '
        'Label33
        '
        Me.Label33.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label33.BackColor = System.Drawing.SystemColors.Window
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label33.ForeColor = System.Drawing.Color.DarkGreen
        Me.Label33.Location = New System.Drawing.Point(366, 353)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(100, 16)
        Me.Label33.TabIndex = 2
        Me.Label33.Text = "Not Blocked"
        '
        'BtnIpFilterProcess
        '
        Me.BtnIpFilterProcess.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.BtnIpFilterProcess.Location = New System.Drawing.Point(8, 353)
        Me.BtnIpFilterProcess.Name = "BtnIpFilterProcess"
        Me.BtnIpFilterProcess.Size = New System.Drawing.Size(80, 16)
        Me.BtnIpFilterProcess.TabIndex = 1
        Me.BtnIpFilterProcess.Text = "Process"
        '
        'LvIpFilter
        '
        Me.LvIpFilter.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.LvIpFilter.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader31, Me.ColumnHeader33})
        Me.LvIpFilter.ContextMenu = Me.CMenuIpFilter
        Me.LvIpFilter.FullRowSelect = True
        Me.LvIpFilter.GridLines = True
        Me.LvIpFilter.Location = New System.Drawing.Point(4, 16)
        Me.LvIpFilter.Name = "LvIpFilter"
        Me.LvIpFilter.Size = New System.Drawing.Size(676, 333)
        Me.LvIpFilter.TabIndex = 0
        Me.LvIpFilter.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Ip Start"
        Me.ColumnHeader17.Width = 88
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Ip End"
        Me.ColumnHeader18.Width = 90
        '
        'ColumnHeader31
        '
        Me.ColumnHeader31.Text = "Block Mode"
        Me.ColumnHeader31.Width = 70
        '
        'ColumnHeader33
        '
        Me.ColumnHeader33.Text = "Description"
        Me.ColumnHeader33.Width = 183
        '
        'CMenuIpFilter
        '
        Me.CMenuIpFilter.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuIpFilterInvertSelection, Me.CMenuIpFilterSelectIp, Me.MenuItem16, Me.CMenuIpFilterEnterNew, Me.CMenuIpFilterRemoveSelected, Me.MenuItem17, Me.CMenuIpFilterClipboard, Me.MenuItem26, Me.CMenuIpFilterAppend, Me.CMenuIpFilterAppendPG, Me.MenuItem19, Me.CMenuIpFilterSaveAsIPf, Me.CMenuIpFilterSaveAsPG})
        '
        'CMenuIpFilterInvertSelection
        '
        Me.CMenuIpFilterInvertSelection.Index = 0
        Me.CMenuIpFilterInvertSelection.Text = "Invert Selection"
        '
        'CMenuIpFilterSelectIp
        '
        Me.CMenuIpFilterSelectIp.Index = 1
        Me.CMenuIpFilterSelectIp.Text = "Select by IP"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 2
        Me.MenuItem16.Text = "-"
        '
        'CMenuIpFilterEnterNew
        '
        Me.CMenuIpFilterEnterNew.Index = 3
        Me.CMenuIpFilterEnterNew.Text = "Enter New IpFilter"
        '
        'CMenuIpFilterRemoveSelected
        '
        Me.CMenuIpFilterRemoveSelected.Index = 4
        Me.CMenuIpFilterRemoveSelected.Text = "Remove Selected Items"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 5
        Me.MenuItem17.Text = "-"
        '
        'CMenuIpFilterClipboard
        '
        Me.CMenuIpFilterClipboard.Index = 6
        Me.CMenuIpFilterClipboard.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuIpFilterClipboardIp, Me.CMenuIpFilterClipboardLine})
        Me.CMenuIpFilterClipboard.Text = "Clipboard"
        '
        'CMenuIpFilterClipboardIp
        '
        Me.CMenuIpFilterClipboardIp.Index = 0
        Me.CMenuIpFilterClipboardIp.Text = "Copy Ip Address"
        '
        'CMenuIpFilterClipboardLine
        '
        Me.CMenuIpFilterClipboardLine.Index = 1
        Me.CMenuIpFilterClipboardLine.Text = "Copy Ipfilter Line"
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 7
        Me.MenuItem26.Text = "-"
        '
        'CMenuIpFilterAppend
        '
        Me.CMenuIpFilterAppend.Index = 8
        Me.CMenuIpFilterAppend.Text = "Append Ipfilter.dat"
        '
        'CMenuIpFilterAppendPG
        '
        Me.CMenuIpFilterAppendPG.Index = 9
        Me.CMenuIpFilterAppendPG.Text = "Append PeerGuardian/AntiP2p file (*.p2p,*.txt)"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 10
        Me.MenuItem19.Text = "-"
        '
        'CMenuIpFilterSaveAsIPf
        '
        Me.CMenuIpFilterSaveAsIPf.Index = 11
        Me.CMenuIpFilterSaveAsIPf.Text = "Save IpFilter.dat As.."
        '
        'CMenuIpFilterSaveAsPG
        '
        Me.CMenuIpFilterSaveAsPG.Index = 12
        Me.CMenuIpFilterSaveAsPG.Text = "Save Guardian.p2p As.."
        '
        'Label41
        '
        Me.Label41.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label41.Location = New System.Drawing.Point(204, 353)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(64, 16)
        Me.Label41.TabIndex = 5
        Me.Label41.Text = "Colour Key:"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(684, 466)
        Me.Controls.Add(Me.FrmIpFilter)
        Me.Controls.Add(Me.PnlStatusbar)
        Me.Controls.Add(Me.PnlToolbar)
        Me.Controls.Add(Me.FrameKnown)
        Me.Controls.Add(Me.FrmLog)
        Me.Controls.Add(Me.FrmDownloads)
        Me.Controls.Add(Me.FrmServer)
        Me.Controls.Add(Me.FrmFriends)
        Me.Controls.Add(Me.FrmClients)
        Me.Controls.Add(Me.FrmRepair)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MinimumSize = New System.Drawing.Size(600, 300)
        Me.Name = "Form1"
        Me.Text = "MetMedic.."
        Me.FrmClients.ResumeLayout(False)
        Me.FrameKnown.ResumeLayout(False)
        Me.TbcInfoPanel.ResumeLayout(False)
        Me.TabPgColours.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.PnlKnownButtons.ResumeLayout(False)
        Me.PnlKnownOptions.ResumeLayout(False)
        Me.FrmRepair.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPgRepair.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GrpStep3.ResumeLayout(False)
        Me.grpStep2.ResumeLayout(False)
        Me.GrpStep4.ResumeLayout(False)
        Me.grpStep1.ResumeLayout(False)
        Me.TabPgMiscTools.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.FrmDownloads.ResumeLayout(False)
        Me.FrmServer.ResumeLayout(False)
        Me.FrmLog.ResumeLayout(False)
        Me.FrmFriends.ResumeLayout(False)
        CType(Me.Info, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelSelCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlToolbar.ResumeLayout(False)
        Me.PnlToolbarRight.ResumeLayout(False)
        Me.PnlStatusbar.ResumeLayout(False)
        Me.FrmIpFilter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
