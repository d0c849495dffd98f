/*
 * Shows web pages, images and Flash files from a chosen folder tree in an embedded browser, one
 * file at a time, and captures the screen with a log of each captured file's timestamps. A folder
 * choice, a type toggle, a sort button or accepted settings all lead to CreateList, which runs the
 * nested FileList over the folder. BuildFileList then filters the paths by the type flags in
 * FragGlobal.Global, fills five parallel arrays and sorts them with SortArray before filling the
 * list box. Selecting an entry loads PathFileArray at that index into the browser, so list order
 * and array order must match. Window geometry, both folders and the feedback and fullapp flags are
 * loaded from FragGlobal.MyUserSettings in the constructor and written back in OnClosing.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Collections;
using System.IO;
using System.Security.Policy;
using System.Security.Permissions;
using System.Security;
using System.Media;

namespace FragView
{
    public partial class FragView : Form 
    {
        //create arrays for file and path of a size 10, to reduce resize operations later.
        private string[] NameFileArray = new string[10];
        /// <summary>
        /// The five arrays are parallel: index i in each one describes the same file, with its full
        /// path here, its bare name in NameFileArray and its three timestamps in the DateTime
        /// arrays. BuildFileList resizes them all to the number of shown files, and the list box
        /// index is used directly as an index into PathFileArray.
        /// </summary>
        private string[] PathFileArray = new string[10];
        private DateTime[] CreateFileArray = new DateTime[10];
        private DateTime[] ModifyFileArray = new DateTime[10];
        private DateTime[] AccessFileArray = new DateTime[10];
        /// <summary>
        /// Folder that CreateList scans, kept static and persisted through the user settings. It
        /// stays null until set from settings or the folder dialog, and each rebuild path checks it
        /// for null first.
        /// </summary>
        public static string UserDir;
        /// <summary>
        /// Folder where captures and Capture.log are written; the capture handler replaces it with
        /// the folder the user picks after a failed save.
        /// </summary>
        public static string SaveDir;
        /// <summary>
        /// Suffix counter for capture names; reset to zero on each capture and left one above the
        /// last suffix used, which the log step reads to tell a numbered name from a plain one.
        /// </summary>
        public static int SaveNum;
        
        public FragView()
        {
            //Start InitializeComponents
            InitializeComponent();
            
            this.WriteNewStatus("Welcome to FragView!");
            this.Text = "IXSARIX FragView " + Application.ProductVersion.ToString();
            // The window starts at 90 percent of the screen working area, so 1920 by 1040 gives
            // 1728 by 936; the saved size applied a few lines below replaces this.
            this.Height = SystemInformation.WorkingArea.Height;
            this.Width = SystemInformation.WorkingArea.Width;
            this.Height = (int)(this.Height * .9);
            this.Width = (int)(this.Width * .9);

            //Initialize buttons on toolbar
            SetButtons();

            // Restores the window size, position, splitter position, both folders and the feedback
            // and fullapp flags that OnClosing saves; the same names are written back there, so a
            // setting added in one place needs the other too.
            FragGlobal.MyUserSettings s = new FragGlobal.MyUserSettings();
            this.Size = s.AppSize;
            this.Location = s.AppLocation;
            this.splitContainer1.SplitterDistance = s.SplitSize;
            UserDir = s.openFolder;
            SaveDir = s.SaveFolder;
            FragGlobal.Global.feedback = s.feedback;
            FragGlobal.Global.fullapp = s.fullapp;
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            // Close raises OnClosing, so the settings are saved on this path as well.
            this.Close();
        }

        protected override void OnClosing(CancelEventArgs e)
        {
            // Writes back exactly the values the constructor reads, and does so before the base
            // handler runs.
            FragGlobal.MyUserSettings s = new FragGlobal.MyUserSettings();
            s.AppSize = this.Size;
            s.AppLocation = this.Location;
            s.SplitSize = splitContainer1.SplitterDistance;
            s.openFolder = UserDir;
            s.SaveFolder = SaveDir;
            s.feedback = FragGlobal.Global.feedback;
            s.fullapp = FragGlobal.Global.fullapp;
            s.Save();
            base.OnClosing(e);
        }

        private void FolderBrowseButton_Click(object sender, EventArgs e)
        {
            // A fresh dialog each time, opened at the last folder; the browser is blanked before
            // it shows, even if the user then cancels.
            FolderBrowserDialog openFolderDialog = new FolderBrowserDialog();
            openFolderDialog.Description = "Select a folder to view";
            openFolderDialog.SelectedPath = UserDir;
            webBrowser.Navigate("about:blank");
                        
            // Zero never equals 1 after being decremented in FileList.BuildList, so the scan
            // descends through every subfolder level.
            int recursion = 0; //set to infinite recursion
            if (openFolderDialog.ShowDialog() == DialogResult.OK)
            {
                UserDir = openFolderDialog.SelectedPath;
                if (UserDir != null)
                {
                    CreateList(recursion);
                }
            }
        }

        private void btnRefresh_Click(object sender, EventArgs e)
        {
            // Reloads the page the browser currently shows; the file list is not rescanned.
            webBrowser.Refresh();
        }

        private void btnAbout_Click(object sender, EventArgs e)
        {
            System.Windows.Forms.MessageBox.Show("FragView 1.2   © Copyright 2006 - 2008 \nAlex Morgan   IXSARIX Forensic Services Section       ", "About FragView", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
        }

        /// <summary>
        /// Writes to the first status strip item and repaints at once, so the text is visible while
        /// long synchronous work such as a folder scan runs on the UI thread.
        /// </summary>
        private void WriteNewStatus(string strMessage)
        {
            statusStrip1.Items[0].Text = strMessage;
            this.Refresh();
        }

        private void CheckSettings()
        {
            // Copies the settings flags ignore and noext into the browser; called after the
            // settings dialog is accepted.
            webBrowser.ScriptErrorsSuppressed = FragGlobal.Global.ignore;
            webBrowser.AllowNavigation = FragGlobal.Global.noext;
        }

        private void btnSettings_Click(object sender, EventArgs e)
        {
            // Settings is shown modally; only an OK result reapplies the browser options and
            // rebuilds the list, which is cleared first even when no folder is set.
            Form frmsettings = new Settings();
            int recursion = 0; //set to infinite recursion

            if (frmsettings.ShowDialog() == DialogResult.OK)
            {
                CheckSettings();
                this.FileListBox.Items.Clear();
                if (UserDir != null)
                {
                    CreateList(recursion);
                }
            }
        }

        private void CreateList(int Recurse)
        {
            // Status and repaint come first because the scan below blocks the UI until it
            // finishes.
            this.WriteNewStatus("Compiling file list...");
            this.Refresh();
            // The FileList constructor builds the list at once. It throws if UserDir names a
            // missing folder or is empty; the status bar then says so and the list stays as it is.
            FileList fl = null;
            try
            {
                fl = new FileList(UserDir, "*.*", Recurse);
            }
            catch (Exception ex)
            {
                this.WriteNewStatus(ex.Message);
            }
            BuildFileList(fl);
        }

        /// <summary>
        /// Turns the raw path list into the shown list: keeps only paths whose ending matches an
        /// enabled type, records each kept file's name and three timestamps, trims the arrays to
        /// the kept count, sorts them and adds each name to the list box.
        /// </summary>
        private void BuildFileList(FileList FL)
        {
            //builds a list of files for review in this fragview session
            //and acquires the CTIME date for the file for FIFO review

            if (FL == null)
            {
                return;
            }

            // Blanks the browser before the arrays and list box are rebuilt, so no page from the
            // previous list stays shown.
            webBrowser.Navigate("about:blank");
            string strFileName;
            int numfiles = 0;
            ArrayList FilesArray = FL._Files;
            FileListBox.Items.Clear();
            this.NameFileArray.Initialize();
            this.PathFileArray.Initialize();
            this.CreateFileArray.Initialize();
            this.ModifyFileArray.Initialize();
            this.AccessFileArray.Initialize();
            // Arrays are first sized for every scanned path, the most that can be kept, and
            // trimmed below once numfiles is known; with no scanned paths they become empty.
            Array.Resize(ref this.NameFileArray, FilesArray.Count);
            Array.Resize(ref this.PathFileArray, FilesArray.Count);
            Array.Resize(ref this.CreateFileArray, FilesArray.Count);
            Array.Resize(ref this.ModifyFileArray, FilesArray.Count);
            Array.Resize(ref this.AccessFileArray, FilesArray.Count);
            if (FilesArray.Count != 0)
            {
                //add name to array that pulls file name and path for url, next add then enumerate an array of dates for each file.
                for (int i = 0; i < FilesArray.Count; i++)
                {
                    // & binds tighter than ||, so each ending is paired with its own type flag:
                    // with html on and graphics off, a.htm passes and b.jpg does not. The test is
                    // on the name's last characters with case ignored and no dot required, so
                    // x.HTML and x.htm both count as HTML.
                    if (FilesArray[i].ToString().EndsWith("htm", StringComparison.CurrentCultureIgnoreCase) & FragGlobal.Global.html 
                        || FilesArray[i].ToString().EndsWith("php", StringComparison.CurrentCultureIgnoreCase) & FragGlobal.Global.html
                        || FilesArray[i].ToString().EndsWith("asp", StringComparison.CurrentCultureIgnoreCase) & FragGlobal.Global.html
                        || FilesArray[i].ToString().EndsWith("gif", StringComparison.CurrentCultureIgnoreCase) & FragGlobal.Global.graphics
                        || FilesArray[i].ToString().EndsWith("jpg", StringComparison.CurrentCultureIgnoreCase) & FragGlobal.Global.graphics
                        || FilesArray[i].ToString().EndsWith("png", StringComparison.CurrentCultureIgnoreCase) & FragGlobal.Global.graphics
                        || FilesArray[i].ToString().EndsWith("swf", StringComparison.CurrentCultureIgnoreCase) & FragGlobal.Global.flash
                        || FilesArray[i].ToString().EndsWith("html", StringComparison.CurrentCultureIgnoreCase) & FragGlobal.Global.html)
                    {
                        FileInfo fi = new FileInfo(FilesArray[i].ToString());
                        if (FilesArray[i].ToString().EndsWith("htm", StringComparison.CurrentCultureIgnoreCase) 
                            || FilesArray[i].ToString().EndsWith("php", StringComparison.CurrentCultureIgnoreCase) 
                            || FilesArray[i].ToString().EndsWith("asp", StringComparison.CurrentCultureIgnoreCase) 
                            || FilesArray[i].ToString().EndsWith("gif", StringComparison.CurrentCultureIgnoreCase) 
                            || FilesArray[i].ToString().EndsWith("jpg", StringComparison.CurrentCultureIgnoreCase) 
                            || FilesArray[i].ToString().EndsWith("png", StringComparison.CurrentCultureIgnoreCase) 
                            || FilesArray[i].ToString().EndsWith("swf", StringComparison.CurrentCultureIgnoreCase) 
                            || FilesArray[i].ToString().EndsWith("html", StringComparison.CurrentCultureIgnoreCase))
                        {
                            PathFileArray[numfiles] = FilesArray[i].ToString();
                            // Takes the text after the last directory separator as the bare name,
                            // so C:\site\a.htm gives a.htm; a path with no separator past index 0
                            // keeps the whole path.
                            int posn = FilesArray[i].ToString().LastIndexOf(Path.DirectorySeparatorChar.ToString(),FilesArray[i].ToString().Length);
                            if (posn > 0)
                            {
                                strFileName = FilesArray[i].ToString().Substring(posn+1, FilesArray[i].ToString().Length-posn-1);
                            }
                            else {
                                strFileName = FilesArray[i].ToString(); 
                            }
                            NameFileArray[numfiles] = strFileName;
                            // Timestamps are read from disk here; numfiles advances only in the
                            // last call, after both name arrays and all three date arrays have
                            // filled slot numfiles.
                            this.CreateFileArray[numfiles] = System.IO.File.GetCreationTime(PathFileArray[numfiles]);
                            this.ModifyFileArray[numfiles] = System.IO.File.GetLastWriteTime(PathFileArray[numfiles]);
                            this.AccessFileArray[numfiles] = System.IO.File.GetLastAccessTime(PathFileArray[numfiles++]);
                        }
                    }
                }
                
                // When nothing passes the filter, the arrays keep their scanned size with empty
                // slots, the list box stays empty and the status line still shows the scan
                // message.
                if (numfiles > 0)
                {
                    Array.Resize(ref NameFileArray, numfiles);
                    Array.Resize(ref PathFileArray, numfiles);
                    Array.Resize(ref this.CreateFileArray, numfiles);
                    Array.Resize(ref this.ModifyFileArray, numfiles);
                    Array.Resize(ref this.AccessFileArray, numfiles);
                    
                    // Sorting happens before the list box is filled, so list index i lines up with
                    // PathFileArray[i] after the sort.
                    SortArray();
                    
                    int posn = 0;
                    for (int i = 0; i < numfiles; i++)
                    {
                        // The name is cut from the sorted path again, so it follows
                        // PathFileArray's order; an entry is added only when a separator lies past
                        // the first character, which full paths from FileList have.
                        posn = PathFileArray[i].ToString().LastIndexOf(Path.DirectorySeparatorChar.ToString(), PathFileArray[i].ToString().Length);
                        if (posn > 0)
                        {
                            FileListBox.Items.Add(PathFileArray[i].ToString().Substring(posn + 1, PathFileArray[i].ToString().Length - posn - 1));
                        }
                    }

                this.WriteNewStatus("File list complete: "+numfiles+" files.");
                } 
            }
            this.Refresh();
        }
        /// <summary>
        /// Applies the sort chosen by the flags name, create, modify and access, tested in that
        /// order. Each Array.Sort call sorts the key array in place and moves the entries of the
        /// paired array by the same permutation, with the key array paired with each other array in
        /// turn. With no flag set the arrays keep FileList's order; with several set, each block
        /// runs and the last one sets the final key order.
        /// </summary>
        private void SortArray()
        {
            if (FragGlobal.Global.name)
            {
                Array.Sort<string, string>(NameFileArray, PathFileArray);
                Array.Sort<string, DateTime>(NameFileArray, CreateFileArray);
                Array.Sort<string, DateTime>(NameFileArray, ModifyFileArray);
                Array.Sort<string, DateTime>(NameFileArray, AccessFileArray);
            }
            if (FragGlobal.Global.create)
            {
                Array.Sort<DateTime, string> (CreateFileArray, PathFileArray);
                Array.Sort<DateTime, string>(CreateFileArray, NameFileArray);
                Array.Sort<DateTime, DateTime>(CreateFileArray, ModifyFileArray);
                Array.Sort<DateTime, DateTime>(CreateFileArray, AccessFileArray);
            }
            if (FragGlobal.Global.modify)
            {
                Array.Sort<DateTime, string> (ModifyFileArray, PathFileArray);
                Array.Sort<DateTime, string>(ModifyFileArray, NameFileArray);
                Array.Sort<DateTime, DateTime>(ModifyFileArray, CreateFileArray);
                Array.Sort<DateTime, DateTime>(ModifyFileArray, AccessFileArray);
            }
            if (FragGlobal.Global.access)
            {
                Array.Sort<DateTime, string> (AccessFileArray, PathFileArray);
                Array.Sort<DateTime, string>(AccessFileArray, NameFileArray);
                Array.Sort<DateTime, DateTime>(AccessFileArray, CreateFileArray);
                Array.Sort<DateTime, DateTime>(AccessFileArray, ModifyFileArray);
            }
        }

        /// <summary>
        /// Blanks the browser first so that a cleared selection, which gives index -1, leaves
        /// nothing shown; otherwise loads the file at the same index in PathFileArray.
        /// </summary>
        private void FilelistBox_SelectedIndexChanged(object sender, EventArgs e)
        {
            string fileinfo = null;
            webBrowser.Navigate("about:blank");
            int index = FileListBox.SelectedIndex;
            if (index < 0)
            {
                return;
            }
            // A Uri built from an absolute local path is a file URI, which the WebBrowser control
            // loads directly.
            webBrowser.Url = new Uri(PathFileArray[index].ToString());
            fileinfo = "File: " + PathFileArray[index].ToString();
            // Timestamps are read from disk again rather than from the arrays, so the status line
            // shows their values at the moment of selection.
            fileinfo = fileinfo + "      Created: " + System.IO.File.GetCreationTime(PathFileArray[index].ToString());
            fileinfo = fileinfo + "      Modified: " + System.IO.File.GetLastWriteTime(PathFileArray[index].ToString());
            fileinfo = fileinfo + "      Last Access: " + System.IO.File.GetLastAccessTime(PathFileArray[index].ToString());
            
            WriteNewStatus(fileinfo);

            this.Refresh();

        }

        private void showsize_Click(object sender, EventArgs e)
        {
            WriteNewStatus("Height: "+this.Height.ToString()+" Width: "+this.Width.ToString());
        }

        /// <summary>
        /// Flips the HTML flag and rescans. The button has CheckOnClick set, so its check mark
        /// flips on its own and stays in step with the flag as long as SetButtons matched them at
        /// start-up.
        /// </summary>
        private void btnHTML_Click(object sender, EventArgs e)
        {
            if (FragGlobal.Global.html == true)
            {
                FragGlobal.Global.html = false;
            }
            else {
                FragGlobal.Global.html = true;
            }
            int recursion = 0; //set to infinite recursion
            if (UserDir != null)
            {
                CreateList(recursion);
            }
        }

        /// <summary>
        /// Same pattern as btnHTML_Click, for the gif, jpg and png endings.
        /// </summary>
        private void btnGraphics_Click(object sender, EventArgs e)
        {
            if (FragGlobal.Global.graphics == true)
            {
                FragGlobal.Global.graphics = false;
            }
            else
            {
                FragGlobal.Global.graphics = true;
            }
            int recursion = 0; //set to infinite recursion
            if (UserDir != null)
            {
                CreateList(recursion);
            }
        }

        /// <summary>
        /// Same pattern as btnHTML_Click, for the swf ending.
        /// </summary>
        private void btnFlash_Click(object sender, EventArgs e)
        {
            if (FragGlobal.Global.flash == true)
            {
                FragGlobal.Global.flash = false;
            }
            else
            {
                FragGlobal.Global.flash = true;
            }
            int recursion = 0; //set to infinite recursion
            if (UserDir != null)
            {
                CreateList(recursion);
            }
        }

        /// <summary>
        /// Copies pixels from the screen, not the control's own rendering, so anything covering the
        /// window is captured too. A selected entry is required, since the image is named after the
        /// list item and the log entry reads PathFileArray at the selected index.
        /// </summary>
        private void btnPrintScreen_Click(object sender, EventArgs e)
        {
            int current = FileListBox.SelectedIndex;
            if (current < 0)
            {
                return;
            }
            string FileName = FileListBox.SelectedItem.ToString();
            string numberedFile = null;
            //this function captures the screen area of either the whole application or the browser pane
            bool nologwrite = false;

            Bitmap bmp;
            Rectangle bounds = new Rectangle();
            // fullapp captures the whole window at its screen position, borders included.
            // Otherwise the region starts at fixed offsets from the window's top-left corner: with
            // Left 100 and a list 189 wide, X is 100 + 189 + 8 = 297.
            if (FragGlobal.Global.fullapp == true)
            {
                bounds.X = this.Left;
                bounds.Y = this.Top;
                bounds.Width = this.Width;
                bounds.Height = this.Height;
                bmp = new Bitmap(this.Width, this.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb);
                Graphics graph = Graphics.FromImage(bmp);
                graph.CopyFromScreen(bounds.Left, bounds.Top, 0, 0, bounds.Size);
            }
            else
            {
                bounds.X = this.Left + FileListBox.Width + 8;
                bounds.Y = this.Top + 24;
                bounds.Width = webBrowser.Width - 20;
                bounds.Height = webBrowser.Height;
                bmp = new Bitmap(webBrowser.Width, webBrowser.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb);
                Graphics graph = Graphics.FromImage(bmp);
                graph.CopyFromScreen(bounds.Left, bounds.Top, 0, 0, bounds.Size);
            }
            // Builds SaveDir plus the list name plus .jpg; if that exists, appends [0], [1] and so
            // on until a free name is found. With a.htm.jpg and a.htm[0].jpg present, the loop
            // ends on a.htm[1].jpg and leaves SaveNum at 2.
            string jpgFile = SaveDir + Path.DirectorySeparatorChar + FileName  + ".jpg";
            SaveNum = 0;
            while (File.Exists(jpgFile))
            {
                numberedFile = FileName;
                numberedFile = numberedFile + "[" + SaveNum++ + "]";
                jpgFile = SaveDir + Path.DirectorySeparatorChar + numberedFile + ".jpg";
            }
            try
            {
                bmp.Save(jpgFile);
            }
               catch (Exception saveerr)
            {
                // Any save failure is reported as a missing folder. If the user then picks a path,
                // SaveDir becomes that path's folder for the log below and for later captures;
                // cancelling sets nologwrite so no log entry is written.
                MessageBox.Show("Error!\nThe output folder defined in your preferences does not exist.", "Folder not found", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
                Console.WriteLine(saveerr.Message);

                SaveFileDialog alternate = new SaveFileDialog();
                alternate.Filter = "Jpeg File | *.jpg";
                alternate.AddExtension = true;
                alternate.DefaultExt = ".jpg";
                alternate.ValidateNames = true;
                alternate.CheckFileExists = false;
                alternate.OverwritePrompt = true;
                alternate.Title = "Please define a new capture location";
                alternate.InitialDirectory = SaveDir;
                alternate.FileName = jpgFile;
                if (alternate.ShowDialog() != DialogResult.OK)
                {
                    MessageBox.Show("Your screen capture could not be saved to this location.", "Folder does not exist", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1);
                    nologwrite = true;
                }
                else
                {
                    int endf = alternate.FileName.LastIndexOf(Path.DirectorySeparatorChar.ToString(), alternate.FileName.Length);
                    if (endf > 0)
                    {
                        SaveDir = alternate.FileName.Substring(0, endf);
                    }
                }
            }
               // Capture.log gets a header line only when it does not already exist in SaveDir;
               // CreateNew would throw on an existing file.
               if (!File.Exists(SaveDir + @"\Capture.log") & !nologwrite)
               {
                FileStream log = new FileStream(SaveDir+@"\Capture.log", FileMode.CreateNew);
                StreamWriter s = new StreamWriter(log);
                s.WriteLine("IXSARIX FragView Screen Capture Log - Generated: " + DateTime.Now.ToString());
                s.WriteLine();
                s.Close();
                log.Close();
               }

                // One tab-separated line per capture with the source path, the saved name and the
                // file's current timestamps; SaveNum above zero means the numbered name was used.
                if (!nologwrite)
                {
                    FileStream fs = new FileStream(SaveDir + @"\Capture.log", FileMode.Append, FileAccess.Write);
                    StreamWriter writer = new StreamWriter(fs);
                    string log = "File: " + PathFileArray[current].ToString();
                    if (SaveNum > 0)
                    {
                        log = log + "\tCaptured As: " + numberedFile + ".jpg";
                    }
                    else
                    {
                        log = log + "\tCaptured As: " + FileName + ".jpg";
                    }
                    log = log + "\tCreated: " + System.IO.File.GetCreationTime(PathFileArray[current].ToString());
                    log = log + "\tModified: " + System.IO.File.GetLastWriteTime(PathFileArray[current].ToString());
                    log = log + "\tLast Access: " + System.IO.File.GetLastAccessTime(PathFileArray[current].ToString());
                    writer.WriteLine(log);
                    writer.Close();
                    fs.Close();
                }
            // With feedback on, the system asterisk sound confirms the capture.
            if (FragGlobal.Global.feedback == true)
            {
                System.Media.SystemSounds.Asterisk.Play();
            }
        }

        /// <summary>
        /// Makes name the only sort flag and refreshes all check marks, then rescans from disk.
        /// Clicking the sort already active skips the flag change but still rescans.
        /// </summary>
        private void btnName_Click(object sender, EventArgs e)
        {
            if (!FragGlobal.Global.name)
            {
                FragGlobal.Global.name = true;
                FragGlobal.Global.create = false;
                FragGlobal.Global.modify = false;
                FragGlobal.Global.access = false;
                SetButtons();
            }
            int recursion = 0; //set to infinite recursion
            if (UserDir != null)
            {
                CreateList(recursion);
            }
        }

        /// <summary>
        /// Same as btnName_Click, for creation time.
        /// </summary>
        private void btnCreate_Click(object sender, EventArgs e)
        {
            if (!FragGlobal.Global.create)
            {
                FragGlobal.Global.name = false;
                FragGlobal.Global.create = true;
                FragGlobal.Global.modify = false;
                FragGlobal.Global.access = false;
                SetButtons();
            }
            int recursion = 0; //set to infinite recursion
            if (UserDir != null)
            {
                CreateList(recursion);
            }
        }

        /// <summary>
        /// Same as btnName_Click, for last write time.
        /// </summary>
        private void btnModify_Click(object sender, EventArgs e)
        {
            if (!FragGlobal.Global.modify)
            {
                FragGlobal.Global.name = false;
                FragGlobal.Global.create = false;
                FragGlobal.Global.modify = true;
                FragGlobal.Global.access = false;
                SetButtons();
            }
            int recursion = 0; //set to infinite recursion
            if (UserDir != null)
            {
                CreateList(recursion);
            }
        }

        /// <summary>
        /// Same as btnName_Click, for last access time.
        /// </summary>
        private void btnAccess_Click(object sender, EventArgs e)
        {
            if (!FragGlobal.Global.access)
            {
                FragGlobal.Global.name = false;
                FragGlobal.Global.create = false;
                FragGlobal.Global.modify = false;
                FragGlobal.Global.access = true;
                SetButtons();
            }
            int recursion = 0; //set to infinite recursion
            if (UserDir != null)
            {
                CreateList(recursion);
            }
        }

        /// <summary>
        /// Pushes the seven global flags onto their buttons' check state; the sort handlers call it
        /// after changing flags, while the type buttons flip their own check marks.
        /// </summary>
        private void SetButtons()
        {
            btnHTML.Checked = FragGlobal.Global.html;
            btnGraphics.Checked = FragGlobal.Global.graphics;
            btnFlash.Checked = FragGlobal.Global.flash;
            btnName.Checked = FragGlobal.Global.name;
            btnCreate.Checked = FragGlobal.Global.create;
            btnModify.Checked = FragGlobal.Global.modify;
            btnAccess.Checked = FragGlobal.Global.access;
        }

        /// <summary>
        /// Test helper behind a hidden, disabled toolbar button: when d:\test\ exists it writes
        /// file-1.htm to file-19.htm and sets their timestamps so each sort gives a known order.
        /// For y = 3, creation is 21:03, last write 21:17 and last access 22:03, so creation order
        /// and write order run opposite each other.
        /// </summary>
        private void toolStripButton2_Click(object sender, EventArgs e)
        {
            //make a series of files for sorting tests in d:\test\
            string crTime = Convert.ToString(System.DateTime.Now);
            string moTime = Convert.ToString(System.DateTime.Now);
            string acTime = Convert.ToString(System.DateTime.Now);
            DateTime tempdate = System.DateTime.Now;
            if (System.IO.Directory.Exists(@"d:\test\"))
            {
                for (int y = 1; y < 20; y++)
                {
                    if (File.Exists(@"d:\test\" + "file-" + y.ToString() + ".htm"))
                    {
                        File.Delete(@"d:\test\" + "file-" + y.ToString() + ".htm");
                    }
                    // Any file of that name was deleted just above, so CreateNew does not throw on
                    // a rerun.
                    FileStream log = new FileStream(@"d:\test\" + "file-" + y.ToString() + ".htm", FileMode.CreateNew);
                    StreamWriter s = new StreamWriter(log);
                    s.WriteLine("<html><body>Fragview File " + y.ToString() + "</body></html>");
                    s.WriteLine();
                    s.Close();
                    log.Close();

                    // The date strings are parsed with the current culture; if TryParse fails,
                    // tempdate becomes DateTime.MinValue and that value is set on the file.
                    crTime = "01/05/2000 21:" + y.ToString() + ":00";
                    DateTime.TryParse(crTime, out tempdate);
                    System.IO.File.SetCreationTime(@"d:\test\" + "file-" + y.ToString() + ".htm", tempdate);

                    moTime = "01/05/2000 21:" + (20 - y).ToString() + ":00";
                    DateTime.TryParse(moTime, out tempdate);
                    System.IO.File.SetLastWriteTime(@"d:\test\" + "file-" + y.ToString() + ".htm", tempdate);

                    acTime = "01/05/2000 22:" + y.ToString() + ":00";
                    DateTime.TryParse(acTime, out tempdate);
                    System.IO.File.SetLastAccessTime(@"d:\test\" + "file-" + y.ToString() + ".htm", tempdate);
                }

            }

            if (FragGlobal.Global.feedback == true)
            {
                System.Media.SystemSounds.Asterisk.Play();
            }
        }

        /// <summary>
        /// Collects full paths of files matching a pattern under a folder, walking subfolders to a
        /// chosen depth. All work happens in the constructor through the setters and Build, and
        /// callers read the result from _Files.
        /// </summary>
        public class FileList
        {
 
            string _Path;
            string _Pattern;
            int _Recursion;
            public ArrayList _Files;

            public FileList(string Path, string Pattern, int RecursionLevel)
            {
                // Setter order matters: SearchPath validates and can throw before Build runs, and
                // Build reads all three backing fields.
                SearchPath = Path; //these parameter sets must be handled specially
                SearchPattern = Pattern;
                SearchLevel = RecursionLevel;
                Build();
            }

            public void Build()
            {
                // _Files is replaced on each Build, so a second call starts a fresh list.
                if(_Path != null)
                {
                    _Files = new ArrayList();
                    BuildList(_Path,_Recursion);
                }
                else
                    throw new Exception("Path needs to be set before you call this function");
            }

            /// <summary>
            /// Depth rule: a level of 1 stops at this folder, 2 adds one level of subfolders, and 0
            /// or any negative value never reaches 1 through the decrements, so the walk is
            /// unlimited. Subfolders are walked before this folder's own files are added, so within
            /// each folder the deeper files come first in _Files.
            /// </summary>
            void BuildList(string SearchPath, int RecursionLevel)
            {
                DirectoryInfo DirInfo = new DirectoryInfo(SearchPath);
                DirectoryInfo[] Dirs=null;
                //now check each subdir and so on until recursionlevel (if set)
                try
                {
                    //non-readable directories are skipped
                    Dirs = DirInfo.GetDirectories();
                    if(RecursionLevel != 1)
                        foreach (DirectoryInfo subdir in Dirs)
                            BuildList(subdir.FullName,RecursionLevel-1);
                }
                catch(System.UnauthorizedAccessException)
                {
                    // ignore
                }

                //finally add the files found in this dir:
                try
                {
                    // A folder whose files cannot be read is skipped the same way; other
                    // exceptions, such as a folder removed during the walk, propagate to the
                    // caller, where CreateList shows the message.
                    FileInfo[] Files = DirInfo.GetFiles(_Pattern);
                    foreach (FileInfo fi in Files)
                        _Files.Add(fi.FullName);
                }
                catch(System.UnauthorizedAccessException)
                {
                    // ignore
                }
            }

            /// <summary>
            /// Write-only; adds a trailing separator, so C:\site becomes C:\site\, then throws if
            /// the folder does not exist. An empty string fails on the index before that check.
            /// </summary>
            public string SearchPath
            {
                set
                {
                    _Path = value;
                    if (_Path[_Path.Length-1] != Path.DirectorySeparatorChar)
                        _Path += Path.DirectorySeparatorChar;
                    if (!System.IO.Directory.Exists(_Path))
                        throw new Exception("No such folder: "+_Path);
                }
            }
            public string SearchPattern
            {
                set
                {
                    _Pattern = value;
                }
            }
            public int SearchLevel
            {
                set
                {
                    _Recursion = value;
                }
            }
            public string Files
            {
                get
                {
                    return Convert.ToString(_Files);
                }
            }
        }
    }
}
