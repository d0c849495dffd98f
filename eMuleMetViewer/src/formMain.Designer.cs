namespace eMuleMetViewer
{
    partial class formMain
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(formMain));
            this.lvList = new System.Windows.Forms.ListView();
            this.colFileName = new System.Windows.Forms.ColumnHeader();
            this.colFileSize = new System.Windows.Forms.ColumnHeader();
            this.colTempFile = new System.Windows.Forms.ColumnHeader();
            this.colLastWritten = new System.Windows.Forms.ColumnHeader();
            this.colLastPosted = new System.Windows.Forms.ColumnHeader();
            this.colLastShared = new System.Windows.Forms.ColumnHeader();
            this.colRequestsTotal = new System.Windows.Forms.ColumnHeader();
            this.colRequestsAccepted = new System.Windows.Forms.ColumnHeader();
            this.colBytesTransferred = new System.Windows.Forms.ColumnHeader();
            this.colPriority = new System.Windows.Forms.ColumnHeader();
            this.colArtist = new System.Windows.Forms.ColumnHeader();
            this.colAlbum = new System.Windows.Forms.ColumnHeader();
            this.colTitle = new System.Windows.Forms.ColumnHeader();
            this.colLengthSec = new System.Windows.Forms.ColumnHeader();
            this.colBitrate = new System.Windows.Forms.ColumnHeader();
            this.colCodec = new System.Windows.Forms.ColumnHeader();
            this.colFileType = new System.Windows.Forms.ColumnHeader();
            this.colFileHash = new System.Windows.Forms.ColumnHeader();
            this.mnuMain = new System.Windows.Forms.MenuStrip();
            this.mnuFile = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuFileOpen = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.mnuFileExportAll = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuFileExportSel = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem1 = new System.Windows.Forms.ToolStripSeparator();
            this.mnuFileExit = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuExtras = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuExtrasSettings = new System.Windows.Forms.ToolStripMenuItem();
            this.helpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuHelpHelp = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem2 = new System.Windows.Forms.ToolStripSeparator();
            this.mnuHelpWebsite = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuHelpEMail = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuHelpSupport = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem3 = new System.Windows.Forms.ToolStripSeparator();
            this.mnuHelpAbout = new System.Windows.Forms.ToolStripMenuItem();
            this.dlgOpen = new System.Windows.Forms.OpenFileDialog();
            this.ssMain = new System.Windows.Forms.StatusStrip();
            this.tsslSelection = new System.Windows.Forms.ToolStripStatusLabel();
            this.tspbProgress = new System.Windows.Forms.ToolStripProgressBar();
            this.tsslStatus = new System.Windows.Forms.ToolStripStatusLabel();
            this.tbMain = new System.Windows.Forms.ToolStrip();
            this.tbFileOpen = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.tbFileExportAll = new System.Windows.Forms.ToolStripButton();
            this.tbFileExportSel = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.tbExtrasSettings = new System.Windows.Forms.ToolStripButton();
            this.dlgSave = new System.Windows.Forms.SaveFileDialog();
            this.mnuMain.SuspendLayout();
            this.ssMain.SuspendLayout();
            this.tbMain.SuspendLayout();
            this.SuspendLayout();
            // 
            // lvList
            // 
            this.lvList.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.colFileName,
            this.colFileSize,
            this.colTempFile,
            this.colLastWritten,
            this.colLastPosted,
            this.colLastShared,
            this.colRequestsTotal,
            this.colRequestsAccepted,
            this.colBytesTransferred,
            this.colPriority,
            this.colArtist,
            this.colAlbum,
            this.colTitle,
            this.colLengthSec,
            this.colBitrate,
            this.colCodec,
            this.colFileType,
            this.colFileHash});
            this.lvList.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lvList.FullRowSelect = true;
            this.lvList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.lvList.HideSelection = false;
            this.lvList.Location = new System.Drawing.Point(0, 49);
            this.lvList.Name = "lvList";
            this.lvList.ShowGroups = false;
            this.lvList.ShowItemToolTips = true;
            this.lvList.Size = new System.Drawing.Size(759, 420);
            this.lvList.TabIndex = 0;
            this.lvList.UseCompatibleStateImageBehavior = false;
            this.lvList.View = System.Windows.Forms.View.Details;
            this.lvList.VirtualMode = true;
            this.lvList.VirtualItemsSelectionRangeChanged += new System.Windows.Forms.ListViewVirtualItemsSelectionRangeChangedEventHandler(this.lvList_VirtualItemsSelectionRangeChanged);
            this.lvList.SelectedIndexChanged += new System.EventHandler(this.lvList_SelectedIndexChanged);
            this.lvList.RetrieveVirtualItem += new System.Windows.Forms.RetrieveVirtualItemEventHandler(this.lvList_RetrieveVirtualItem);
            // 
            // colFileName
            // 
            this.colFileName.Text = "Filename";
            this.colFileName.Width = 250;
            // 
            // colFileSize
            // 
            this.colFileSize.Text = "File Size";
            this.colFileSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.colFileSize.Width = 85;
            // 
            // colTempFile
            // 
            this.colTempFile.Text = "Temporary Filename";
            // 
            // colLastWritten
            // 
            this.colLastWritten.Text = "Last Written (UTC)";
            this.colLastWritten.Width = 120;
            // 
            // colLastPosted
            // 
            this.colLastPosted.Text = "Last Posted (UTC)";
            this.colLastPosted.Width = 120;
            // 
            // colLastShared
            // 
            this.colLastShared.Text = "Last Shared (UTC)";
            this.colLastShared.Width = 120;
            // 
            // colRequestsTotal
            // 
            this.colRequestsTotal.Text = "Requests Total";
            this.colRequestsTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // colRequestsAccepted
            // 
            this.colRequestsAccepted.Text = "Requests Accepted";
            this.colRequestsAccepted.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // colBytesTransferred
            // 
            this.colBytesTransferred.Text = "Bytes Uploaded";
            this.colBytesTransferred.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.colBytesTransferred.Width = 85;
            // 
            // colPriority
            // 
            this.colPriority.Text = "Upload Priority";
            // 
            // colArtist
            // 
            this.colArtist.Text = "Artist";
            this.colArtist.Width = 120;
            // 
            // colAlbum
            // 
            this.colAlbum.Text = "Album";
            this.colAlbum.Width = 120;
            // 
            // colTitle
            // 
            this.colTitle.Text = "Title";
            this.colTitle.Width = 120;
            // 
            // colLengthSec
            // 
            this.colLengthSec.Text = "Length (sec)";
            this.colLengthSec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.colLengthSec.Width = 65;
            // 
            // colBitrate
            // 
            this.colBitrate.Text = "Bitrate";
            this.colBitrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.colBitrate.Width = 55;
            // 
            // colCodec
            // 
            this.colCodec.Text = "Codec";
            this.colCodec.Width = 50;
            // 
            // colFileType
            // 
            this.colFileType.Text = "File Type";
            this.colFileType.Width = 65;
            // 
            // colFileHash
            // 
            this.colFileHash.Text = "File Hash";
            this.colFileHash.Width = 225;
            // 
            // mnuMain
            // 
            this.mnuMain.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuFile,
            this.mnuExtras,
            this.helpToolStripMenuItem});
            this.mnuMain.Location = new System.Drawing.Point(0, 0);
            this.mnuMain.Name = "mnuMain";
            this.mnuMain.Size = new System.Drawing.Size(759, 24);
            this.mnuMain.TabIndex = 0;
            // 
            // mnuFile
            // 
            this.mnuFile.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuFileOpen,
            this.toolStripSeparator2,
            this.mnuFileExportAll,
            this.mnuFileExportSel,
            this.toolStripMenuItem1,
            this.mnuFileExit});
            this.mnuFile.Name = "mnuFile";
            this.mnuFile.Size = new System.Drawing.Size(35, 20);
            this.mnuFile.Text = "&File";
            // 
            // mnuFileOpen
            // 
            this.mnuFileOpen.Image = global::eMuleMetViewer.Properties.Resources.Open;
            this.mnuFileOpen.Name = "mnuFileOpen";
            this.mnuFileOpen.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.O;
            this.mnuFileOpen.Size = new System.Drawing.Size(289, 22);
            this.mnuFileOpen.Text = "&Open...";
            this.mnuFileOpen.Click += new System.EventHandler(this.mnuFileOpen_Click);
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new System.Drawing.Size(286, 6);
            // 
            // mnuFileExportAll
            // 
            this.mnuFileExportAll.Image = global::eMuleMetViewer.Properties.Resources.Export;
            this.mnuFileExportAll.Name = "mnuFileExportAll";
            this.mnuFileExportAll.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.E;
            this.mnuFileExportAll.Size = new System.Drawing.Size(289, 22);
            this.mnuFileExportAll.Text = "&Export all...";
            this.mnuFileExportAll.Click += new System.EventHandler(this.mnuFileExportAll_Click);
            // 
            // mnuFileExportSel
            // 
            this.mnuFileExportSel.Image = global::eMuleMetViewer.Properties.Resources.ExportSel;
            this.mnuFileExportSel.Name = "mnuFileExportSel";
            this.mnuFileExportSel.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Shift | System.Windows.Forms.Keys.E;
            this.mnuFileExportSel.Size = new System.Drawing.Size(289, 22);
            this.mnuFileExportSel.Text = "Export selected...";
            this.mnuFileExportSel.Click += new System.EventHandler(this.mnuFileExportSel_Click);
            // 
            // toolStripMenuItem1
            // 
            this.toolStripMenuItem1.Name = "toolStripMenuItem1";
            this.toolStripMenuItem1.Size = new System.Drawing.Size(286, 6);
            // 
            // mnuFileExit
            // 
            this.mnuFileExit.Image = global::eMuleMetViewer.Properties.Resources.Exit;
            this.mnuFileExit.Name = "mnuFileExit";
            this.mnuFileExit.ShortcutKeys = System.Windows.Forms.Keys.Alt | System.Windows.Forms.Keys.F4;
            this.mnuFileExit.Size = new System.Drawing.Size(289, 22);
            this.mnuFileExit.Text = "E&xit";
            this.mnuFileExit.Click += new System.EventHandler(this.mnuFileExit_Click);
            // 
            // mnuExtras
            // 
            this.mnuExtras.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuExtrasSettings});
            this.mnuExtras.Name = "mnuExtras";
            this.mnuExtras.Size = new System.Drawing.Size(50, 20);
            this.mnuExtras.Text = "E&xtras";
            // 
            // mnuExtrasSettings
            // 
            this.mnuExtrasSettings.Image = global::eMuleMetViewer.Properties.Resources.Settings;
            this.mnuExtrasSettings.Name = "mnuExtrasSettings";
            this.mnuExtrasSettings.Size = new System.Drawing.Size(152, 22);
            this.mnuExtrasSettings.Text = "&Settings...";
            this.mnuExtrasSettings.Click += new System.EventHandler(this.mnuExtrasSettings_Click);
            // 
            // helpToolStripMenuItem
            // 
            this.helpToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuHelpHelp,
            this.toolStripMenuItem2,
            this.mnuHelpWebsite,
            this.mnuHelpEMail,
            this.mnuHelpSupport,
            this.toolStripMenuItem3,
            this.mnuHelpAbout});
            this.helpToolStripMenuItem.Name = "helpToolStripMenuItem";
            this.helpToolStripMenuItem.Size = new System.Drawing.Size(40, 20);
            this.helpToolStripMenuItem.Text = "&Help";
            // 
            // mnuHelpHelp
            // 
            this.mnuHelpHelp.Image = global::eMuleMetViewer.Properties.Resources.Help;
            this.mnuHelpHelp.Name = "mnuHelpHelp";
            this.mnuHelpHelp.ShortcutKeys = System.Windows.Forms.Keys.F1;
            this.mnuHelpHelp.Size = new System.Drawing.Size(212, 22);
            this.mnuHelpHelp.Text = "&Help";
            this.mnuHelpHelp.Click += new System.EventHandler(this.mnuHelpHelp_Click);
            // 
            // toolStripMenuItem2
            // 
            this.toolStripMenuItem2.Name = "toolStripMenuItem2";
            this.toolStripMenuItem2.Size = new System.Drawing.Size(209, 6);
            // 
            // mnuHelpWebsite
            // 
            this.mnuHelpWebsite.Image = global::eMuleMetViewer.Properties.Resources.Home;
            this.mnuHelpWebsite.Name = "mnuHelpWebsite";
            this.mnuHelpWebsite.Size = new System.Drawing.Size(212, 22);
            this.mnuHelpWebsite.Text = "Visit product website";
            this.mnuHelpWebsite.Click += new System.EventHandler(this.mnuHelpWebsite_Click);
            // 
            // mnuHelpEMail
            // 
            this.mnuHelpEMail.Image = global::eMuleMetViewer.Properties.Resources.EMail;
            this.mnuHelpEMail.Name = "mnuHelpEMail";
            this.mnuHelpEMail.Size = new System.Drawing.Size(212, 22);
            this.mnuHelpEMail.Text = "E-Mail the author";
            this.mnuHelpEMail.Click += new System.EventHandler(this.mnuHelpEMail_Click);
            // 
            // mnuHelpSupport
            // 
            this.mnuHelpSupport.Image = global::eMuleMetViewer.Properties.Resources.Support;
            this.mnuHelpSupport.Name = "mnuHelpSupport";
            this.mnuHelpSupport.Size = new System.Drawing.Size(212, 22);
            this.mnuHelpSupport.Text = "&Support eMule MET Viewer";
            this.mnuHelpSupport.Click += new System.EventHandler(this.mnuHelpSupport_Click);
            // 
            // toolStripMenuItem3
            // 
            this.toolStripMenuItem3.Name = "toolStripMenuItem3";
            this.toolStripMenuItem3.Size = new System.Drawing.Size(209, 6);
            // 
            // mnuHelpAbout
            // 
            this.mnuHelpAbout.Image = global::eMuleMetViewer.Properties.Resources.About;
            this.mnuHelpAbout.Name = "mnuHelpAbout";
            this.mnuHelpAbout.Size = new System.Drawing.Size(212, 22);
            this.mnuHelpAbout.Text = "About";
            this.mnuHelpAbout.Click += new System.EventHandler(this.mnuHelpAbout_Click);
            // 
            // ssMain
            // 
            this.ssMain.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsslSelection,
            this.tspbProgress,
            this.tsslStatus});
            this.ssMain.Location = new System.Drawing.Point(0, 469);
            this.ssMain.Name = "ssMain";
            this.ssMain.Size = new System.Drawing.Size(759, 22);
            this.ssMain.TabIndex = 5;
            // 
            // tsslSelection
            // 
            this.tsslSelection.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right;
            this.tsslSelection.Name = "tsslSelection";
            this.tsslSelection.Size = new System.Drawing.Size(76, 17);
            this.tsslSelection.Text = "0 / 0 selected";
            // 
            // tspbProgress
            // 
            this.tspbProgress.Name = "tspbProgress";
            this.tspbProgress.Size = new System.Drawing.Size(250, 16);
            this.tspbProgress.Visible = false;
            // 
            // tsslStatus
            // 
            this.tsslStatus.Name = "tsslStatus";
            this.tsslStatus.Size = new System.Drawing.Size(38, 17);
            this.tsslStatus.Text = "Ready";
            // 
            // tbMain
            // 
            this.tbMain.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tbFileOpen,
            this.toolStripSeparator1,
            this.tbFileExportAll,
            this.tbFileExportSel,
            this.toolStripSeparator3,
            this.tbExtrasSettings});
            this.tbMain.Location = new System.Drawing.Point(0, 24);
            this.tbMain.Name = "tbMain";
            this.tbMain.Size = new System.Drawing.Size(759, 25);
            this.tbMain.TabIndex = 1;
            // 
            // tbFileOpen
            // 
            this.tbFileOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbFileOpen.Image = global::eMuleMetViewer.Properties.Resources.Open;
            this.tbFileOpen.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tbFileOpen.Name = "tbFileOpen";
            this.tbFileOpen.Size = new System.Drawing.Size(23, 22);
            this.tbFileOpen.ToolTipText = "Open file";
            this.tbFileOpen.Click += new System.EventHandler(this.mnuFileOpen_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 25);
            // 
            // tbFileExportAll
            // 
            this.tbFileExportAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbFileExportAll.Image = global::eMuleMetViewer.Properties.Resources.Export;
            this.tbFileExportAll.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tbFileExportAll.Name = "tbFileExportAll";
            this.tbFileExportAll.Size = new System.Drawing.Size(23, 22);
            this.tbFileExportAll.ToolTipText = "Export all items";
            this.tbFileExportAll.Click += new System.EventHandler(this.mnuFileExportAll_Click);
            // 
            // tbFileExportSel
            // 
            this.tbFileExportSel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbFileExportSel.Image = ((System.Drawing.Image)(resources.GetObject("tbFileExportSel.Image")));
            this.tbFileExportSel.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tbFileExportSel.Name = "tbFileExportSel";
            this.tbFileExportSel.Size = new System.Drawing.Size(23, 22);
            this.tbFileExportSel.ToolTipText = "Export selected items";
            this.tbFileExportSel.Click += new System.EventHandler(this.mnuFileExportSel_Click);
            // 
            // toolStripSeparator3
            // 
            this.toolStripSeparator3.Name = "toolStripSeparator3";
            this.toolStripSeparator3.Size = new System.Drawing.Size(6, 25);
            // 
            // tbExtrasSettings
            // 
            this.tbExtrasSettings.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbExtrasSettings.Image = global::eMuleMetViewer.Properties.Resources.Settings;
            this.tbExtrasSettings.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tbExtrasSettings.Name = "tbExtrasSettings";
            this.tbExtrasSettings.Size = new System.Drawing.Size(23, 22);
            this.tbExtrasSettings.ToolTipText = "Settings";
            this.tbExtrasSettings.Click += new System.EventHandler(this.mnuExtrasSettings_Click);
            // 
            // formMain
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.ClientSize = new System.Drawing.Size(759, 491);
            this.Controls.Add(this.lvList);
            this.Controls.Add(this.tbMain);
            this.Controls.Add(this.ssMain);
            this.Controls.Add(this.mnuMain);
            this.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MainMenuStrip = this.mnuMain;
            this.Name = "formMain";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "eMule MET Viewer";
            this.Load += new System.EventHandler(this.formMain_Load);
            this.Shown += new System.EventHandler(this.formMain_Shown);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.formMain_FormClosing);
            this.mnuMain.ResumeLayout(false);
            this.mnuMain.PerformLayout();
            this.ssMain.ResumeLayout(false);
            this.ssMain.PerformLayout();
            this.tbMain.ResumeLayout(false);
            this.tbMain.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.ListView lvList;
        private System.Windows.Forms.ColumnHeader colFileName;
        private System.Windows.Forms.ColumnHeader colFileSize;
        private System.Windows.Forms.ColumnHeader colFileType;
        private System.Windows.Forms.ColumnHeader colTempFile;
        private System.Windows.Forms.ColumnHeader colLastWritten;
        private System.Windows.Forms.ColumnHeader colLastPosted;
        private System.Windows.Forms.ColumnHeader colRequestsTotal;
        private System.Windows.Forms.ColumnHeader colRequestsAccepted;
        private System.Windows.Forms.ColumnHeader colBytesTransferred;
        private System.Windows.Forms.MenuStrip mnuMain;
        private System.Windows.Forms.ToolStripMenuItem mnuFile;
        private System.Windows.Forms.ToolStripMenuItem mnuFileOpen;
        private System.Windows.Forms.ToolStripSeparator toolStripMenuItem1;
        private System.Windows.Forms.ToolStripMenuItem mnuFileExit;
        private System.Windows.Forms.ToolStripMenuItem helpToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem mnuHelpHelp;
        private System.Windows.Forms.ToolStripSeparator toolStripMenuItem2;
        private System.Windows.Forms.ToolStripMenuItem mnuHelpWebsite;
        private System.Windows.Forms.ToolStripMenuItem mnuHelpSupport;
        private System.Windows.Forms.ToolStripSeparator toolStripMenuItem3;
        private System.Windows.Forms.ToolStripMenuItem mnuHelpAbout;
        private System.Windows.Forms.ToolStripMenuItem mnuFileExportAll;
        private System.Windows.Forms.OpenFileDialog dlgOpen;
        private System.Windows.Forms.StatusStrip ssMain;
        public System.Windows.Forms.ToolStripProgressBar tspbProgress;
        public System.Windows.Forms.ToolStripStatusLabel tsslStatus;
        private System.Windows.Forms.ToolStripStatusLabel tsslSelection;
        private System.Windows.Forms.ToolStrip tbMain;
        private System.Windows.Forms.ToolStripButton tbFileOpen;
        private System.Windows.Forms.ToolStripMenuItem mnuFileExportSel;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripButton tbFileExportAll;
        private System.Windows.Forms.ToolStripButton tbFileExportSel;
        private System.Windows.Forms.ColumnHeader colArtist;
        private System.Windows.Forms.ColumnHeader colAlbum;
        private System.Windows.Forms.ColumnHeader colTitle;
        private System.Windows.Forms.ColumnHeader colLengthSec;
        private System.Windows.Forms.ColumnHeader colBitrate;
        private System.Windows.Forms.ColumnHeader colCodec;
        private System.Windows.Forms.ColumnHeader colFileHash;
        private System.Windows.Forms.ColumnHeader colPriority;
        private System.Windows.Forms.SaveFileDialog dlgSave;
        private System.Windows.Forms.ColumnHeader colLastShared;
        private System.Windows.Forms.ToolStripMenuItem mnuHelpEMail;
        private System.Windows.Forms.ToolStripMenuItem mnuExtras;
        private System.Windows.Forms.ToolStripMenuItem mnuExtrasSettings;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
        private System.Windows.Forms.ToolStripButton tbExtrasSettings;
    }
}
