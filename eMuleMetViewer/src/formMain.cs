/*
 * Main window that loads one known.met file through a single parser object, shows its records in a
 * virtual ListView and exports them to CSV. ProcessFile hands the file to the parser, then sizes
 * the list from the parser's record count. From then on, lvList_RetrieveVirtualItem builds each
 * visible row on demand from the parser's tags. ExportFileCSV writes a header row, then calls
 * ExportRecordCSV once per record, either for every record or only for the selected list indices.
 * The parser and HlpMain.Settings are shared by display and export. UpdateControlActivation must
 * run after any change to list size or selection so the export commands match the list.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using System.Web;

namespace eMuleMetViewer
{
#region Aliases

    using CTag = eMuleKnownMetParser.CRecordTags;

#endregion

    public partial class formMain : Form
    {
#region Fields

        /// <summary>
        /// The one parser behind both the list and the export; each load reuses it, and rows are
        /// read back from it by index.
        /// </summary>
        private eMuleKnownMetParser
              priv_eMuleKnownMetParser = new eMuleKnownMetParser();

#endregion

#region Initialization

        public formMain()
        {
            // Builds the designer controls and wires their events; the Load and Shown handlers
            // below run only after this.
            InitializeComponent();
        }

        private void
        formMain_Load(object sender, EventArgs e)
        {
            // Must come first: SetListColumnText reads HlpMain.Settings here, and formMain_Shown
            // reads HlpMain.CmdLineArgs.
            HlpMain.Initialize();
            // Passing 1 registers the window for Explorer drag-and-drop, so dropped files arrive
            // as WM_DROPFILES in WndProc.
            WinAPI.DragAcceptFiles(Handle, 1);
            // Sizes these columns to their caption width. Mono measures the items too, which a
            // virtual list refuses; the list is still empty, so this runs outside virtual mode.
            lvList.VirtualMode = false;
            // Indices follow the designer's column order: 2 is Temporary Filename, 6 to 9 are the
            // request, upload and priority columns, and 13 is Length (sec); reordering columns
            // there shifts these.
            lvList.Columns[2 ].AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize);
            lvList.Columns[6 ].AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize);
            lvList.Columns[7 ].AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize);
            lvList.Columns[8 ].AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize);
            lvList.Columns[9 ].AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize);
            lvList.Columns[13].AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize);
            // Rows are supplied only through RetrieveVirtualItem from here on, so virtual mode
            // must be back on before any file loads.
            lvList.VirtualMode = true;
            // Date column captions depend on the local-time setting, so they are set from settings
            // rather than left at the designer text.
            SetListColumnText();
            // The list is still empty, so both export commands start disabled.
            UpdateControlActivation();
        }

        private void
        formMain_Shown(object sender, EventArgs e)
        {
            // Loads the first command-line argument that is not a switch (no leading "/" or "-")
            // and names an existing file. With arguments "/x", "a.met", "b.met", only a.met is
            // loaded; bDone turns every later match into a no-op.
            Boolean
                bDone = false;
            // Running in Shown rather than Load means the window is already visible while the
            // parser updates the status strip.
            for (Int32 i = 0; i < HlpMain.CmdLineArgs.Length; i++)
              if(!HlpMain.CmdLineArgs[i].StartsWith("/") &&
                 !HlpMain.CmdLineArgs[i].StartsWith("-") && File.Exists(HlpMain.CmdLineArgs[i]) && !bDone)
                { ProcessFile(HlpMain.CmdLineArgs[i]);
                  bDone = true; }
        }

#endregion

#region Cleanup

        private void
        formMain_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Counterpart of HlpMain.Initialize in formMain_Load; mnuFileExit_Click also reaches
            // this, because Close raises FormClosing.
            HlpMain.Cleanup();
        }

        protected override void
        WndProc(ref Message m)
        {
            // Only WM_DROPFILES is handled here; every other message goes on to the base form.
            if (m.Msg == WinAPI.WM_DROPFILES)
              // Deactivate actions
              { Cursor = Cursors.WaitCursor;
                WinAPI.BringWindowToTop(Handle);
                StringBuilder str = new StringBuilder(WinAPI.MAX_PATH);
                // Passing UInt32.MaxValue as the index makes DragQueryFile return the number of
                // dropped files instead of copying a name.
                UInt32 iCount = WinAPI.DragQueryFile(m.WParam,
                                                     UInt32.MaxValue, str, WinAPI.MAX_PATH);
                // Exactly one dropped file is accepted; any other count only shows the warning,
                // and nothing is loaded.
                if   (iCount == 1)
                  { if (WinAPI.DragQueryFile(m.WParam, 0, str, WinAPI.MAX_PATH) > 0)
                        ProcessFile(str.ToString()); }
                else MessageBox.Show("Only one file can be processed at a time.",
                         "Process file", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                // Clean-Up
                m.Result = IntPtr.Zero;
                // DragFinish releases the drop handle, and it runs after either branch so the
                // handle is freed even when the drop was rejected.
                WinAPI.DragFinish(m.WParam);
                // Repaints at once so no area is left stale after the message box or a long parse.
                Refresh();
                // Activate actions
                Cursor = Cursors.Default; }
            else
                base.WndProc(ref m);
        }

#endregion

#region Events

        private void
        mnuFileOpen_Click(object sender, EventArgs e)
        {
            // The first filter shows only names containing "known" that end in .met; FilterIndex
            // is 1-based, so it selects that filter.
            dlgOpen.Filter      = "eMule known.met files|*known*.met|All files (*.*)|*.*";
            dlgOpen.FilterIndex = 1;
            if (dlgOpen.ShowDialog() == DialogResult.OK)
                ProcessFile(dlgOpen.FileName);
        }

        private void
        mnuFileExportAll_Click(object sender, EventArgs e)
        {
            dlgSave.Filter      = "CSV file (*.csv)|*.csv";
            dlgSave.FilterIndex = 1;
            if (dlgSave.ShowDialog() == DialogResult.OK)
              { int iResult = ExportFileCSV(false, dlgSave.FileName);
                // ExportFileCSV returns 0 on success, -1 if building the rows threw and -2 if
                // saving failed; every nonzero code gets this same message.
                if (iResult != 0)
                    MessageBox.Show(("The records can't be written to the file \"" +
                                     dlgSave.FileName) + "\".",
                                    "Export", MessageBoxButtons.OK, MessageBoxIcon.Error); }
        }

        private void
        mnuFileExportSel_Click(object sender, EventArgs e)
        {
            dlgSave.Filter      = "CSV file (*.csv)|*.csv";
            dlgSave.FilterIndex = 1;
            if (dlgSave.ShowDialog() == DialogResult.OK)
              { int iResult = ExportFileCSV(true, dlgSave.FileName);
                // Same flow as Export all, but only the list's current selection is written.
                if (iResult != 0)
                    MessageBox.Show(("The records can't be written to the file \"" +
                                     dlgSave.FileName) + "\".",
                                    "Export", MessageBoxButtons.OK, MessageBoxIcon.Error); }
        }

        private void
        mnuFileExit_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void
        mnuExtrasSettings_Click(object sender, EventArgs e)
        {
            formSettings
                frm = new formSettings();
            if (frm.ShowDialog() == DialogResult.OK)
              { // A virtual list holds no items of its own (Mono refuses Clear on one).
                if (!lvList.VirtualMode) lvList.Items.Clear();
                // Dropping every row forces the user to reload, because ProcessFile copies the
                // local-time setting into the parser only when a file is loaded; rows kept from
                // before would still follow the old setting.
                lvList.VirtualListSize = 0;
                // Captions are refreshed so the (UTC) suffix matches the new setting even while
                // the list is empty.
                SetListColumnText();
                UpdateControlActivation(); }
            // A form opened with ShowDialog is not disposed when it closes, so it is released here
            // explicitly.
            frm.Dispose();
        }

        private void
        mnuHelpHelp_Click(object sender, EventArgs e)
        {
            String
                sHelpFile = "Readme.rtf";
            // The relative name resolves against the current working directory, and the shell
            // opens it with whatever program is associated with .rtf files.
            try
              { Process
                    p = new Process();
                p.StartInfo.FileName        = sHelpFile;
                p.StartInfo.Arguments       = "";
                p.StartInfo.WindowStyle     = System.Diagnostics.ProcessWindowStyle.Maximized;
                // Shell execution is required to open a document or URL rather than start an
                // executable; any failure in this block ends in the catch message.
                p.StartInfo.UseShellExecute = true;
                p.Start(); }
            catch
              { MessageBox.Show(("The help file \"" + sHelpFile) + "\" can't be opened.",
                      "Help", MessageBoxButtons.OK, MessageBoxIcon.Error); }
        }

        private void
        mnuHelpWebsite_Click(object sender, EventArgs e)
        {
            try
              { Process
                    p = new Process();
                // With shell execution on, the URL opens in the default web browser.
                p.StartInfo.FileName        = "http://www.metviewer.example/";
                p.StartInfo.UseShellExecute = true;
                p.Start(); }
            catch
              { MessageBox.Show(this, "Your default web-browser can't be opened.",
                                "Default web-browser not found", MessageBoxButtons.OK, MessageBoxIcon.Error); }
        }

        private void
        mnuHelpEMail_Click(object sender, EventArgs e)
        {
            // The mail subject is built from the product name and version stored in the running
            // assembly's file version resource.
            try
              { FileInfo
                    fAsmInfo = new FileInfo(Assembly.GetExecutingAssembly().Location);
                FileVersionInfo
                    v = FileVersionInfo.GetVersionInfo(fAsmInfo.FullName);
                Process
                    p = new Process();
                String
                    sSubject = String.Format("{0} {1}", v.ProductName, v.ProductVersion);
                // UrlEncode turns spaces into '+', which a mailto subject would show as a literal
                // plus sign, so '+' is replaced with %20; "A B" becomes "A%20B".
                sSubject = HttpUtility.UrlEncode(sSubject).Replace("+", "%20");
                p.StartInfo.FileName        = "mailto:info@metviewer.example?subject=" + sSubject;
                p.StartInfo.UseShellExecute = true;
                p.Start(); }
            catch
              { MessageBox.Show(this, "Your default mail-client can't be opened.",
                                "Default mail-client not found", MessageBoxButtons.OK, MessageBoxIcon.Error); }
        }

        private void
        mnuHelpSupport_Click(object sender, EventArgs e)
        {
            try
              { Process
                    p = new Process();
                // Opened the same way as the website link, so the same browser error applies.
                p.StartInfo.FileName        = @"http://www.metviewer.example/en/tecdonate.php";
                p.StartInfo.UseShellExecute = true;
                p.Start(); }
            catch
              { MessageBox.Show(this, "Your default web-browser can't be opened.",
                                "Default web-browser not found", MessageBoxButtons.OK, MessageBoxIcon.Error); }
        }

        private void
        mnuHelpAbout_Click(object sender, EventArgs e)
        {
            formAbout
                frm = new formAbout();
            frm.ShowDialog();
            // Disposed explicitly for the same reason as the settings dialog.
            frm.Dispose();
        }

        private void
        lvList_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            // Builds one row whenever the list asks for index e.ItemIndex. Exactly one subitem is
            // added per column, in designer order (18 in all), and a missing tag becomes "" so
            // later values stay under their own headers.
            ListViewItem
                item = new ListViewItem();
            CTag
                tags = priv_eMuleKnownMetParser.GetRecordTags(e.ItemIndex);
            // The record index travels with the row, so code holding only the ListViewItem can
            // find its record in the parser.
            item.Tag = e.ItemIndex;
            // Filename
            if (tags.Avail.FileName)          item.Text = tags.Values.FileName;
            else                              item.Text = "";
            // File-Size
            if (tags.Avail.FileSize)          item.SubItems.Add(tags.Values.FileSize.        ToString("#,##0"));
            else                              item.SubItems.Add("");
            // Temporary filename
            if (tags.Avail.TemporaryFilename) item.SubItems.Add(tags.Values.TemporaryFilename);
            else                              item.SubItems.Add("");
            // Last Written
            item.SubItems.Add(priv_eMuleKnownMetParser.GetRecordLastWritten(e.ItemIndex).ToShortDateString() + " " +
                              priv_eMuleKnownMetParser.GetRecordLastWritten(e.ItemIndex).ToLongTimeString()   );
            // Last Posted
            if (tags.Avail.LastPosted)        item.SubItems.Add(tags.Values.LastPosted.ToShortDateString() + " " +
                                                                tags.Values.LastPosted.ToLongTimeString()       );
            else                              item.SubItems.Add("");
            // Last Shared
            if (tags.Avail.LastShared)        item.SubItems.Add(tags.Values.LastShared.ToShortDateString() + " " +
                                                                tags.Values.LastShared.ToLongTimeString()       );
            else                              item.SubItems.Add("");
            // Requests Total
            item.SubItems.Add(tags.Values.RequestsTotal.ToString   ("#,##0"));
            // Request Accepted
            item.SubItems.Add(tags.Values.RequestsAccepted.ToString("#,##0"));
            // Bytes Transferred
            item.SubItems.Add(tags.Values.BytesTransferred.ToString("#,##0"));
            // Priority
            if (tags.Avail.Priority)          item.SubItems.Add(priv_eMuleKnownMetParser.PriorityToString(tags.Values.Priority));
            else                              item.SubItems.Add("");
            // Artist
            if (tags.Avail.Artist)            item.SubItems.Add(tags.Values.Artist);
            else                              item.SubItems.Add("");
            // Album
            if (tags.Avail.Album)             item.SubItems.Add(tags.Values.Album);
            else                              item.SubItems.Add("");
            // Title
            if (tags.Avail.Title)             item.SubItems.Add(tags.Values.Title);
            else                              item.SubItems.Add("");
            // LengthSeconds
            if (tags.Avail.LengthSeconds)     item.SubItems.Add(tags.Values.LengthSeconds.ToString("#,##0"));
            else                              item.SubItems.Add("");
            // Bitrate
            if (tags.Avail.Bitrate)           item.SubItems.Add(tags.Values.Bitrate.      ToString("#,##0"));
            else                              item.SubItems.Add("");
            // Codec
            if (tags.Avail.Codec)             item.SubItems.Add(tags.Values.Codec);
            else                              item.SubItems.Add("");
            // File-Type
            if (tags.Avail.FileType)          item.SubItems.Add(tags.Values.FileType);
            else                              item.SubItems.Add("");
            // The hash is the final column and is added without an availability check.
            item.SubItems.Add(priv_eMuleKnownMetParser.GetFileHash(e.ItemIndex));
            // A virtual list shows nothing for this index unless e.Item is set.
            e.Item = item;
        }

        private void
        lvList_VirtualItemsSelectionRangeChanged(object sender, ListViewVirtualItemsSelectionRangeChangedEventArgs e)
        {
            // Shows, for example, "3 / 1,200 selected"; group separators follow the current
            // culture.
            tsslSelection.Text = (lvList.SelectedIndices.Count.ToString("#,##0") + " / ") +
                                       lvList.VirtualListSize.   ToString("#,##0") + " selected";
            // Range selections in virtual mode (Shift+click) raise this event, so the counter and
            // export commands are refreshed here.
            UpdateControlActivation();
        }

        private void
        lvList_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Single-item selection changes arrive through this event instead, so both handlers do
            // the same work.
            tsslSelection.Text = (lvList.SelectedIndices.Count.ToString("#,##0") + " / ") +
                                       lvList.VirtualListSize.   ToString("#,##0") + " selected";
            UpdateControlActivation();
        }

        // Process file
        private Int32
        ProcessFile(String sFileName)
        {
            // The list is emptied before parsing so it asks for no rows while the parser's
            // contents are being replaced.
            lvList.VirtualListSize = 0;
            tspbProgress.Value     = 0;
            tspbProgress.Visible   = true;
            // Date conversion happens while parsing, so the local-time setting must be copied to
            // the parser before ProcessFile runs.
            priv_eMuleKnownMetParser.pub_DateTimeAsLocalTime = HlpMain.Settings.DateTimeAsLocalTime;
            // The parser reports progress through the status strip, progress bar and label it
            // receives; it returns 0 on success and a nonzero error code otherwise.
            Int32
                iSuccess = priv_eMuleKnownMetParser.ProcessFile(sFileName,
                                                                ssMain, tspbProgress, tsslStatus);
            // Set even when parsing failed, so any records read before the error are still listed.
            lvList.VirtualListSize = priv_eMuleKnownMetParser.ListCount();
            tspbProgress  .Value   = 100;
            // ListCount can be lower than GetRecordCount: with 950 of 1,000 records listed, the
            // label reads "950 records loaded (out of a total of 1,000)".
            if (priv_eMuleKnownMetParser.ListCount() ==
                priv_eMuleKnownMetParser.GetRecordCount())
                tsslStatus.Text = priv_eMuleKnownMetParser.ListCount().ToString("#,##0") +
                                                                     " records loaded successfully";
            else
                tsslStatus.Text = (priv_eMuleKnownMetParser.ListCount().ToString("#,##0") +
                                   " records loaded (out of a total of ")     +
                                   priv_eMuleKnownMetParser.GetRecordCount().ToString("#,##0") + ")";
            tspbProgress.Visible   = false;

            // The parser's last error text and the numeric code are both shown to help tell
            // failures apart.
            if (iSuccess != 0)
                MessageBox.Show(("The file \"" + sFileName) + "\" can't be processed.\r\n\r\n" +
                                ("Error message:\r\n" + priv_eMuleKnownMetParser.pub_LastErrorMessage) +
                                  "\r\n\r\nError code: " + iSuccess.ToString(),
                                "Process file", MessageBoxButtons.OK, MessageBoxIcon.Error);

            // Selecting the first row feeds the selection counter and enables Export selected; on
            // an empty list nothing is selected.
            if (lvList.VirtualListSize > 0)
              { lvList.SelectedIndices.Add(0);
                lvList.Focus(); }
            // Called after the selection change so both export commands match the new list size.
            UpdateControlActivation();
            return iSuccess;
        }

#endregion

#region Private Sub Routines

        private void
        UpdateControlActivation()
        {
            // The only test for a loaded file is a nonzero list size, so a file with no listed
            // records leaves both exports disabled.
            Boolean
                bFileLoaded = (lvList.VirtualListSize             > 0);
            Boolean
                bRecSelected = (bFileLoaded && (lvList.SelectedIndices.Count > 0));
            mnuFileExportAll       .Enabled =  bFileLoaded;
            mnuFileExportSel       .Enabled = (bFileLoaded && bRecSelected);
            // The toolbar buttons copy the menu items' state, so the menu items must be set first.
            tbFileExportAll        .Enabled =  mnuFileExportAll.Enabled;
            tbFileExportSel        .Enabled =  mnuFileExportSel.Enabled;
        }

        private void
        SetListColumnText()
        {
            // Captions match the date values the parser produces: local time without a suffix, or
            // UTC marked with (UTC).
            if (HlpMain.Settings.DateTimeAsLocalTime)
              { colLastWritten.Text =     "Last Written";       colLastPosted.Text =     "Last Posted";
                colLastShared .Text =     "Last Shared"; }
            else
              { colLastWritten.Text = "Last Written (UTC)";   colLastPosted.Text = "Last Posted (UTC)";
                colLastShared .Text = "Last Shared (UTC)"; }
        }

        private Int32
        ExportFileCSV(Boolean bSelectedOnly, String sFileName)
        {
            // Settings are turned into an Encoding, a cell separator and a string boundary before
            // any rows are built.
            CsvExporter
                csv = new CsvExporter();
            Encoding
                conv;
            switch(HlpMain.Settings.ExportCsv.Encoding)
              { case HlpMain.EEncoding.ANSI:    conv = Encoding.Default; break;
                case HlpMain.EEncoding.ASCII:   conv = Encoding.ASCII; break;
                case HlpMain.EEncoding.Unicode: conv = Encoding.Unicode; break;
                case HlpMain.EEncoding.UnicodeBE: conv = Encoding.BigEndianUnicode; break;
                case HlpMain.EEncoding.UTF32:   conv = Encoding.UTF32; break;
                case HlpMain.EEncoding.UTF7:    conv = Encoding.UTF7; break;
                default:            conv = Encoding.UTF8; break; };
            switch(HlpMain.Settings.ExportCsv.CellSeparator)
              { case HlpMain.ECellSeparator.Colon:     csv.CellSeparator = ":";  break;
                case HlpMain.ECellSeparator.Comma:     csv.CellSeparator = ",";  break;
                case HlpMain.ECellSeparator.Pipe:      csv.CellSeparator = "|";  break;
                case HlpMain.ECellSeparator.Space:     csv.CellSeparator = " ";  break;
                case HlpMain.ECellSeparator.Tabulator: csv.CellSeparator = "\t"; break;
                // Any separator value not listed falls back to a semicolon.
                default:                               csv.CellSeparator = ";";  break; };
            if   (HlpMain.Settings.ExportCsv.StringBoundary ==
                      HlpMain.EStringBoundary.SingleQuote)
                  csv.StringBoundary = "'";
            else  csv.StringBoundary = "\"";

            try
              { this   .Cursor             = Cursors.WaitCursor;
                mnuMain.Enabled            = false;
                tbMain.Enabled             = false;
                lvList.Enabled             = false;
                tspbProgress.Value         = 0;
                tspbProgress.Visible       = true;
                try
                  { csv.AddCell("Filename");
                    csv.AddCell("File Size");
                    csv.AddCell("Temporary Filename");
                    if (HlpMain.Settings.DateTimeAsLocalTime) csv.AddCell("Last Written");    else csv.AddCell("Last Written (UTC)");
                    if (HlpMain.Settings.DateTimeAsLocalTime) csv.AddCell("Last Posted");     else csv.AddCell("Last Posted (UTC)");
                    if (HlpMain.Settings.DateTimeAsLocalTime) csv.AddCell("Last Shared");     else csv.AddCell("Last Shared (UTC)");
                    csv.AddCell("Requests Total");
                    csv.AddCell("Requests Accepted");
                    csv.AddCell("Bytes Uploaded");
                    csv.AddCell("Upload Priority");
                    csv.AddCell("Artist");
                    csv.AddCell("Album");
                    csv.AddCell("Title");
                    csv.AddCell("Length (sec)");
                    csv.AddCell("Bitrate");
                    csv.AddCell("Codec");
                    csv.AddCell("File Type");
                    csv.AddCell("File Hash");
                    csv.AddRow();

                    // iCount counts rows written; iIterator counts rows since the progress bar
                    // last moved.
                    Int32 iCount = 0, iIterator = 0;
                    if   (bSelectedOnly)
                      { String sNumRecords = lvList.SelectedIndices.Count.ToString("#,##0");
                        // Dividing by 80 moves the bar by at most 80 steps during the loop: with
                        // 1,600 records iModulo is 20, so the bar gains one step every 20 rows.
                        Double iModulo     = priv_eMuleKnownMetParser.ListCount() / 80.0;
                        foreach (Int32 iIndex in lvList.SelectedIndices)
                          { ExportRecordCSV(iIndex, ref csv);
                            ++iCount; ++iIterator;
                            if (iIterator >= iModulo)
                              { if (tspbProgress.Value < 100) ++tspbProgress.Value;
                                ssMain.Update(); iIterator = 0; }
                            // Refreshing the label only every 100th index keeps status-strip
                            // repaints from slowing the loop.
                            if (iIndex % 100 == 0)
                                  { tsslStatus.Text = ("Exporting record " + iIndex.ToString("#,##0")) +
                                                                                " out of a total of " + sNumRecords;
                                    ssMain.Update(); } } }
                    else
                      { String sNumRecords = priv_eMuleKnownMetParser.ListCount().ToString("#,##0");
                        Double iModulo     = priv_eMuleKnownMetParser.ListCount() / 80.0;
                        // ListCount is read again on every pass, and records are written in list
                        // order.
                        for (int iIndex = 0; iIndex < priv_eMuleKnownMetParser.ListCount(); iIndex++)
                          { ExportRecordCSV(iIndex, ref csv);
                            ++iCount; ++iIterator;
                            if (iIterator >= iModulo)
                              { if (tspbProgress.Value < 100) ++tspbProgress.Value;
                                ssMain.Update(); iIterator = 0; }
                            if (iIndex % 100 == 0)
                                  { tsslStatus.Text = ("Exporting record " + iIndex.ToString("#,##0")) +
                                                                                " out of a total of " + sNumRecords;
                                    ssMain.Update(); } } }
                    // Saving is the last step, shown at 80 before the file is written.
                    tspbProgress.Value = 80;
                    // A failed save returns -2; any exception thrown while the rows were being
                    // built is caught below and returns -1.
                    if (csv.Save(sFileName, conv) == false)
                        { return -2; }
                    else
                      { tspbProgress.Value = 100;
                        tsslStatus.Text = iCount.ToString("#,##0") + " selected records exported successfully";
                        return 0; }
                  }
                catch { return -1; } }
              finally
                { tspbProgress.Visible = false;
                  mnuMain.Enabled = true; tbMain.Enabled = true;
                  // Focus returns to the list after it is re-enabled, and the cursor is reset
                  // whether the export succeeded or failed.
                  lvList.Enabled = true; lvList.Focus(); Cursor = Cursors.Default; }
        }

        /// <summary>
        /// Adds one row for a record, with exactly one cell per header column in the same order.
        /// Numbers are written without group separators, unlike in the list.
        /// </summary>
        private Int32
        ExportRecordCSV(Int32 iIndex, ref CsvExporter csv)
        {
            CTag
                tags = priv_eMuleKnownMetParser.GetRecordTags(iIndex);
            csv.AddCell(tags.Values.FileName);
            if (tags.Avail.FileSize)           csv.AddCell(tags.Values.FileSize.        ToString());
            else                               csv.AddCell("");
            csv.AddCell(tags.Values.TemporaryFilename);
            // DateTimeFormat 1 writes dates with the user's format string; any other value writes
            // an OLE Automation date, where 31 Dec 1899 12:00 becomes 1.5.
            if (HlpMain.Settings.ExportCsv.DateTimeFormat == 1)
                csv.AddCell(priv_eMuleKnownMetParser.GetRecordLastWritten(iIndex).ToString(HlpMain.
                                                                   Settings.ExportCsv.DateTimeUserFormat));
            else csv.AddCell(priv_eMuleKnownMetParser.GetRecordLastWritten(iIndex).ToOADate().
                                                                    ToString());
            // The same choice is made for Last Posted, and a missing tag still adds an empty cell
            // to keep the columns aligned.
            if   (HlpMain.Settings.ExportCsv.DateTimeFormat == 1)
              { if (tags.Avail.LastPosted)     csv.AddCell(tags.Values.LastPosted.      ToString(HlpMain.
                                                                   Settings.ExportCsv.DateTimeUserFormat));
                else                           csv.AddCell(""); }
            else if (tags.Avail.LastPosted)    csv.AddCell(tags.Values.LastPosted.      ToOADate().
                                                                    ToString());
                 else                          csv.AddCell("");
            // Last Shared follows the same rule as Last Posted.
            if   (HlpMain.Settings.ExportCsv.DateTimeFormat == 1)
              { if (tags.Avail.LastShared)     csv.AddCell(tags.Values.LastShared.      ToString(HlpMain.
                                                                   Settings.ExportCsv.DateTimeUserFormat));
                else                           csv.AddCell(""); }
            else if (tags.Avail.LastShared)    csv.AddCell(tags.Values.LastShared.      ToOADate().
                                                                    ToString());
                 else                          csv.AddCell("");
            // Request and upload counters are written without an availability check, as in the
            // list view.
            csv.AddCell(tags.Values.RequestsTotal.      ToString());
            csv.AddCell(tags.Values.RequestsAccepted.   ToString());
            csv.AddCell(tags.Values.BytesTransferred.   ToString());
            if (tags.Avail.Priority)           csv.AddCell(priv_eMuleKnownMetParser.  PriorityToString(tags.Values.Priority));
            else                               csv.AddCell("");
            csv.AddCell(tags.Values.Artist);
            csv.AddCell(tags.Values.Album);
            csv.AddCell(tags.Values.Title);
            if (tags.Avail.LengthSeconds)      csv.AddCell(tags.Values.LengthSeconds.   ToString());
            else                               csv.AddCell("");
            if (tags.Avail.Bitrate)            csv.AddCell(tags.Values.Bitrate.         ToString());
            else                               csv.AddCell("");
            csv.AddCell(tags.Values.Codec);
            csv.AddCell(tags.Values.FileType);
            // The hash ends the row, and AddRow then closes it.
            csv.AddCell(priv_eMuleKnownMetParser.GetFileHash(iIndex));
            csv.AddRow();
            return 0;
        }

#endregion
    };
}
