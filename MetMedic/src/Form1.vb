' Declares the controls and per-instance state of a Windows Forms window. Controls are list views
' with their column headers, context menus, a toolbar, a status bar, tab pages, text boxes,
' buttons, file dialogs and timers. The form also keeps its own fields: flags, selection indices,
' preview strings, a range value and a remembered size and location. Because the file uses Option
' Compare Text, every string comparison made with =, <>, Like or StrComp's default mode in it is
' case-insensitive, so "ABC" = "abc" is True.
Option Compare Text
Option Explicit On

#Region " Imports "

Imports Microsoft.VisualBasic

Imports System
Imports System.ComponentModel
Imports System.Threading

#End Region

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Each control field is declared WithEvents, so any method with a Handles clause naming it is
    ''' attached to the current object. Assigning another instance to the field moves those handlers
    ''' to the new object and detaches them from the old one. The fields are Friend, so any code in
    ''' the same assembly can read or replace them.
    ''' </summary>
    Friend WithEvents ColumnHeader50 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader49 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader51 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader52 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader53 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader48 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LvLog As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader56 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader57 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader47 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader58 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader46 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LvClients As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader41 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CMenuFriendsAppendOptions As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader40 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader39 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader38 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader76 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader34 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LvDownLoads As System.Windows.Forms.ListView
    Friend WithEvents PnlToolbar As System.Windows.Forms.Panel
    Friend WithEvents ColumnHeader32 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader59 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader60 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader30 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader29 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader61 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader62 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader26 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader25 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader63 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader64 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader65 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader66 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LvKnownFiles As System.Windows.Forms.ListView
    ''' <summary>
    ''' The dialog is kept as a form-level field rather than created per call, so any settings left
    ''' on it persist between uses unless they are reset before showing it.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ColumnHeader67 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LvServer As System.Windows.Forms.ListView
    Friend WithEvents LvFriends As System.Windows.Forms.ListView
    Friend WithEvents PnlStatusbar As System.Windows.Forms.Panel
    Friend WithEvents ColumnHeader78 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader79 As System.Windows.Forms.ColumnHeader
    Friend WithEvents PnlKnownButtons As System.Windows.Forms.Panel
    Friend WithEvents BtnFriendsProcessFile As System.Windows.Forms.Button
    Friend WithEvents FrmFriends As System.Windows.Forms.GroupBox
    Friend WithEvents ColumnHeader68 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MainToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents PnlKnownOptions As System.Windows.Forms.Panel
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents CMenuDownloadsDelete As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuDownTools As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents CMenuDownloadsClipboard As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuDownloadsClipBoardCopyFilename As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuDownloadsClipBoardCopyPartFileName As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuServerClipboard As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuServerClipboardCopyName As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuServerClipboardCopyDescription As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuServerClipboardCopyLink As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuKmetClipboard As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuKmetClipboardCopyFilename As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents CMenuKmetClipboardCopyLink As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuKmetClipboardCopyHtmlLink As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuClientsWriteOptions As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuClientsWriteExtended As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' StatusBar1, Info, PanelCount and StatBar share the Windows Forms status-bar types; nothing
    ''' in these declarations itself places the panels inside the bar.
    ''' </summary>
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents Info As System.Windows.Forms.StatusBarPanel
    Friend WithEvents CMenuClientsCreateExtended As System.Windows.Forms.MenuItem
    Friend WithEvents PanelCount As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton12 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ColumnHeader28 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TxtSensitivity As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents CMenuKmetViewTags As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuKmetAutoSplit As System.Windows.Forms.MenuItem
    Friend WithEvents FrmIpFilter As System.Windows.Forms.GroupBox
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LvIpFilter As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader31 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader33 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CMenuIpFilter As System.Windows.Forms.ContextMenu
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CMenuIpFilterRemoveSelected As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents BtnIpFilterProcess As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CMenuIpFilterSelectIp As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CMenuKmetOutTextDos As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuKmetOutTextUnix As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuIpFilterInvertSelection As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CMenuIpFilterAppend As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CMenuIpFilterEnterNew As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CMenuKmetGenChkSum As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuKmetEditEntry As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CMenuKmetClear As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CMenuServerClear As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuClientsClear As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' SaveFileDialog1 sits beside OpenFileDialog1 as a separate object, so paths or filters set on
    ''' one do not carry over to the other.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents CMenuFriendsClear As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuIpFilterAppendPG As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuIpFilterSaveAsIPf As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuIpFilterSaveAsPG As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuKmetMergeManager As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents TbcInfoPanel As System.Windows.Forms.TabControl
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the thread that owns the form's message loop, so
    ''' a Tick handler can touch these controls directly. It can also stall the window if that
    ''' handler runs long.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents LblStats As System.Windows.Forms.Label

    ''' <summary>
    ''' Disposing an IContainer disposes every component that was added to it. Components that are
    ''' never added must be disposed separately.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' ToolTip1 is Public but lacks WithEvents, so no Handles clause can bind to its events.
    ''' Because Form1 itself is Friend, the field is still reachable only from inside the assembly.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtIp As System.Windows.Forms.TextBox
    Friend WithEvents BtnIpId As System.Windows.Forms.Button
    Friend WithEvents BtnIdIp As System.Windows.Forms.Button
    Friend WithEvents TxtId As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader74 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' cMenuPreviewer and its items are declared like the other context menus. A ContextMenu only
    ''' opens for a control whose ContextMenu property refers to it.
    ''' </summary>
    Friend WithEvents cMenuPreviewer As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLogCopyLines As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLogClear As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CMenuLog As System.Windows.Forms.ContextMenu
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CMenuKmetWriteFloatTags As System.Windows.Forms.MenuItem
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuIpFilterClipboardLine As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuIpFilterClipboardIp As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuIpFilterClipboard As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuKmetExportPmet As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents CMenuKmetShellSelected As System.Windows.Forms.MenuItem
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TabPgMiscTools As System.Windows.Forms.TabPage
    Friend WithEvents TabPgRepair As System.Windows.Forms.TabPage
    Friend WithEvents CmbSensitivity As System.Windows.Forms.ComboBox
    Friend WithEvents grpStep1 As System.Windows.Forms.GroupBox
    Friend WithEvents GrpStep3 As System.Windows.Forms.GroupBox
    Friend WithEvents GrpStep4 As System.Windows.Forms.GroupBox
    Friend WithEvents cMenuPreviewerAdd As System.Windows.Forms.MenuItem
    Friend WithEvents cMenuPreviewerRemove As System.Windows.Forms.MenuItem
    Friend WithEvents cMenuPreviewerEdit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents TabPgColours As System.Windows.Forms.TabPage
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents CMenuKmetSaveOptions As System.Windows.Forms.MenuItem
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label

#End Region

    ''' <summary>
    ''' The field is Shared, so all Form1 instances in the application domain see one reference. It
    ''' starts as Nothing until some code stores an instance in it.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Form1
    ''' <summary>
    ''' This Shared flag starts False and, like the reference above it, is common to every Form1
    ''' instance.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

#Region "Variables Declarations"

    ''' <summary>
    ''' A Dim at class level is Private to Form1. These Boolean fields each start False for every
    ''' new instance.
    ''' </summary>
    Dim ColourSwitch As Boolean
    Dim InitValue As Boolean
    Dim InitProcess As Boolean
    ''' <summary>
    ''' SplashScreen holds a frmSplash reference and is Nothing until assigned. Calling a member on
    ''' it before then raises NullReferenceException.
    ''' </summary>
    Dim SplashScreen As frmSplash
    ''' <summary>
    ''' SplashTimer is not WithEvents, so its Tick handler can only be attached with AddHandler and
    ''' detached with RemoveHandler, not with a Handles clause. It is also a separate object from
    ''' Timer1, so starting or stopping one leaves the other untouched.
    ''' </summary>
    Dim SplashTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' These Integer fields are Public, yet their reach is limited to the assembly because Form1 is
    ''' Friend. Each is 32-bit and starts at 0 on a new instance.
    ''' </summary>
    Public SelServer As Integer
    Public SelServerList As Integer
    Public SelDownload As Integer
    Public SelDownloadList As Integer

    ''' <summary>
    ''' Both strings start as Nothing rather than an empty string. String methods called on them
    ''' before assignment throw NullReferenceException, while VB's = operator treats Nothing as an
    ''' empty string when comparing.
    ''' </summary>
    Public AviCPreviewIN As String
    Public AviCPreviewOUT As String
    ''' <summary>
    ''' Long is 64-bit here, twice the width of the Integer fields around it. Storing it into one of
    ''' them narrows the value, and the conversion can fail when it exceeds the Int32 range of
    ''' -2,147,483,648 to 2,147,483,647.
    ''' </summary>
    Public PicRange As Long
    ''' <summary>
    ''' IconCounter is Private and starts at 0. Being Integer, incrementing it past 2,147,483,647
    ''' overflows.
    ''' </summary>
    Dim IconCounter As Integer

    ''' <summary>
    ''' ProgIsDrawing is a Private Boolean that starts False. Only code inside Form1 can set or read
    ''' it.
    ''' </summary>
    Dim ProgIsDrawing As Boolean

    ''' <summary>
    ''' StatusBarPanel is a class, so StatBar holds a reference. Assigning Info or PanelCount to it
    ''' makes StatBar another name for that same panel, and text set through either name shows on
    ''' the one panel.
    ''' </summary>
    Public StatBar As StatusBarPanel
    ''' <summary>
    ''' varGrpColoursSpring is a Private Boolean, False on a new instance like the other flags.
    ''' </summary>
    Dim varGrpColoursSpring As Boolean
    ''' <summary>
    ''' System.Drawing.Size is a structure, so this field holds its own copy of a width and height.
    ''' Changing it resizes no control, and a new instance starts at Size.Empty, that is, width 0
    ''' and height 0.
    ''' </summary>
    Dim varGrpColoursSize As System.Drawing.Size
    ''' <summary>
    ''' System.Drawing.Point is also a structure, so the stored location is a copy that starts at
    ''' (0, 0). Assigning it back to a control's Location is what moves that control; editing the
    ''' field alone does not.
    ''' </summary>
    Dim varGrpColoursLoc As System.Drawing.Point

#End Region


End Class
