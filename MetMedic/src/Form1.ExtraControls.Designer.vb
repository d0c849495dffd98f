Partial Class Form1
	Inherits System.Windows.Forms.Form
	Friend WithEvents mnuLogSelectAll As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
	Friend WithEvents CMenuKmetOutSfvOptions As System.Windows.Forms.MenuItem
	Friend WithEvents CMenuKmetOutSfvOptionsAutomatic As System.Windows.Forms.MenuItem
	Friend WithEvents CMenuKmetOutSfvOptionsSelected As System.Windows.Forms.MenuItem
	Friend WithEvents CMenuKmetOutSfvOptions8_3 As System.Windows.Forms.MenuItem
	Friend WithEvents CMenuKmetOutSfvOptionsLongFN As System.Windows.Forms.MenuItem
	Friend WithEvents CMenuKmetOutSfvOptionsPath As System.Windows.Forms.MenuItem
	Friend WithEvents CMenuKmetOutSfv As System.Windows.Forms.MenuItem
	Friend WithEvents ToolBarButton10 As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
	Friend WithEvents PnlToolbarRight As System.Windows.Forms.Panel
	Friend WithEvents CMenuDownloadsClipBoardCopyED2Klink As System.Windows.Forms.MenuItem
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Public WithEvents LblRecover As System.Windows.Forms.Label
	Friend WithEvents grpStep2 As System.Windows.Forms.GroupBox
	Friend WithEvents LblColourKey2 As System.Windows.Forms.Label
	Friend WithEvents LblColourKey6 As System.Windows.Forms.Label
	Friend WithEvents LblColourKey3 As System.Windows.Forms.Label
	Friend WithEvents LblColourKey4 As System.Windows.Forms.Label
	Friend WithEvents LblColourKey1 As System.Windows.Forms.Label
	Friend WithEvents LblColourKey5 As System.Windows.Forms.Label
End Class
