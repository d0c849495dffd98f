/*
 * Drives the FragView main form through reflection. Each test gets a fresh temporary tree of ten
 * files and a capture folder, sets the FragGlobal.Global switches and shows the form. It then
 * calls the form's private click handlers by name and checks the list box, the status text, the
 * files written and the saved settings. A modal dialog opened by a handler blocks the call, so a
 * WinForms timer, whose ticks reach it through the dialog's own message loop, answers it from the
 * queue and records its title. Tests run one at a time because the switches, UserDir and SaveDir
 * are static and shared by every test.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace FragView.Tests
{
    public class FragViewTests : IDisposable
    {
        /// <summary>
        /// Covers private and static members, so the form's non-public fields and handlers can be
        /// found.
        /// </summary>
        const BindingFlags Any = BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic;
        /// <summary>
        /// Looked up by name in the FragView assembly and reached only through reflection.
        /// </summary>
        static readonly Type Global = typeof(global::FragView.FragView).Assembly.GetType("FragGlobal.Global");
        /// <summary>
        /// xUnit makes a new instance per test, so each test gets its own folder under the temp
        /// path, which Dispose removes.
        /// </summary>
        readonly string root = Path.Combine(Path.GetTempPath(), "fragview-" + Guid.NewGuid().ToString("N"));
        readonly string tree, caps;
        readonly global::FragView.FragView form;
        // Each modal form a handler opens is handed to the next answer in turn; its title is kept.
        readonly Queue<Func<Form, DialogResult>> answers = new Queue<Func<Form, DialogResult>>();
        readonly List<string> dialogs = new List<string>();
        /// <summary>
        /// Ticks every 100 ms on the UI thread, and only while some message loop runs; while a
        /// handler is blocked, that loop is the modal dialog's.
        /// </summary>
        readonly System.Windows.Forms.Timer closer = new System.Windows.Forms.Timer { Interval = 100 };

        static FragViewTests()
        {
            // The user settings of the test run stay in its own folder.
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Path.GetTempPath(), "fragview-settings-" + Guid.NewGuid().ToString("N")));
        }

        public FragViewTests()
        {
            // The invariant culture makes the date text built here and the date text built by the
            // form the same on any machine.
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
            tree = Path.Combine(root, "tree");
            caps = Path.Combine(root, "caps");
            // Names, and the order the files are made in, give four different orders (see Sort).
            foreach (var f in new[] { "c.php", "sub/a.html", "sub/deep/b.htm", "d.asp", "e.gif", "sub/f.jpg", "sub/deep/g.png", "h.swf", "notes.txt", "X.HTM" })
            {
                string p = Path.Combine(tree, f);
                Directory.CreateDirectory(Path.GetDirectoryName(p));
                File.WriteAllText(p, "<html></html>");
            }
            Directory.CreateDirectory(caps);
            // The start state lists pages sorted by name, with no images, no Flash and no sound,
            // so the default list is the five pages.
            foreach (var f in new[] { "html", "name", "ignore", "noext", "fullapp" }) Flag(f, true);
            foreach (var f in new[] { "graphics", "flash", "create", "modify", "access", "feedback" }) Flag(f, false);
            form = new global::FragView.FragView();
            form.Show();
            // Set after construction, so they replace the folders the constructor took from the
            // saved settings.
            global::FragView.FragView.UserDir = tree;
            global::FragView.FragView.SaveDir = caps;
            closer.Tick += (s, e) =>
            {
                // Copied first because answering a dialog closes it and changes OpenForms during
                // the loop.
                foreach (Form f in Application.OpenForms.Cast<Form>().ToArray())
                    if (f != form && f.Modal && f.Visible)
                    {
                        dialogs.Add(f.Text);
                        // With the queue empty a dialog is answered OK; None means the answer
                        // already closed the dialog itself, so its result is left alone.
                        var r = answers.Count > 0 ? answers.Dequeue()(f) : DialogResult.OK;
                        if (r != DialogResult.None) f.DialogResult = r;
                    }
            };
            closer.Start();
        }

        public void Dispose()
        {
            closer.Dispose();
            form.Dispose();
            Directory.Delete(root, true);
        }

        static void Flag(string name, bool value) => Global.GetField(name).SetValue(null, value);
        static bool Flag(string name) => (bool)Global.GetField(name).GetValue(null);
        /// <summary>
        /// Reads a private field of the form, such as one of its controls.
        /// </summary>
        T Control<T>(string name) => (T)typeof(global::FragView.FragView).GetField(name, Any).GetValue(form);
        /// <summary>
        /// Calls the handler as a click would, with a null sender and empty arguments.
        /// </summary>
        void Click(string handler) =>
            typeof(global::FragView.FragView).GetMethod(handler, Any).Invoke(form, new object[] { null, EventArgs.Empty });
        /// <summary>
        /// Every descendant control, depth first, so controls nested inside a dialog can be found.
        /// </summary>
        static IEnumerable<Control> Controls(Control c) => c.Controls.Cast<Control>().SelectMany(x => new[] { x }.Concat(Controls(x)));
        string[] List() => Control<ListBox>("FileListBox").Items.Cast<string>().ToArray();
        /// <summary>
        /// The first status strip item holds the messages checked here.
        /// </summary>
        string Status() => Control<StatusStrip>("statusStrip1").Items[0].Text;

        [Fact]
        public void Start_TakesBackTheSavedWindowAndFolders()
        {
            // The settings are saved first and both folders cleared, so whatever the new form
            // shows can only have come from the saved settings.
            var s = new FragGlobal.MyUserSettings();
            s.AppLocation = new Point(40, 30);
            s.AppSize = new Size(900, 700);
            s.SplitSize = 300;
            s.openFolder = tree;
            s.SaveFolder = caps;
            s.feedback = false;
            s.fullapp = false;
            s.Save();
            global::FragView.FragView.UserDir = global::FragView.FragView.SaveDir = null;
            using (var started = new global::FragView.FragView())
            {
                Assert.Equal(new Point(40, 30), started.Location);
                Assert.Equal(new Size(900, 700), started.Size);
                Assert.Equal(300, ((SplitContainer)typeof(global::FragView.FragView).GetField("splitContainer1", Any).GetValue(started)).SplitterDistance);
                Assert.Equal(tree, global::FragView.FragView.UserDir);
                Assert.Equal(caps, global::FragView.FragView.SaveDir);
                Assert.False(Flag("feedback"));
                Assert.False(Flag("fullapp"));
            }
        }

        [Fact]
        public void Browse_ListsTheNestedPagesByName()
        {
            Click("FolderBrowseButton_Click");
            Assert.Single(dialogs);
            // Only file names are listed, from every subfolder. X.HTM comes after d.asp, so the
            // sort ignores case, and notes.txt and the images are left out.
            Assert.Equal(new[] { "a.html", "b.htm", "c.php", "d.asp", "X.HTM" }, List());
            Assert.Equal("File list complete: 5 files.", Status());
        }

        [Fact]
        public void AMissingFolder_IsNamedInTheStatusAndTheListStays()
        {
            // A list is built first, so there is one to keep when the folder goes missing.
            Click("btnName_Click");
            global::FragView.FragView.UserDir = Path.Combine(root, "gone");
            Click("btnHTML_Click");
            Assert.Equal(5, List().Length);
            Assert.StartsWith("No such folder", Status());
        }

        [Fact]
        public void TypeButtons_AddAndRemoveTheirFiles()
        {
            // Each type button toggles its group: graphics adds e, f and g, Flash adds h.swf, and
            // HTML then removes the five pages; pressing graphics again leaves only h.swf.
            Click("btnGraphics_Click");
            Assert.Equal(new[] { "a.html", "b.htm", "c.php", "d.asp", "e.gif", "f.jpg", "g.png", "X.HTM" }, List());
            Click("btnFlash_Click");
            Click("btnHTML_Click");
            Assert.Equal(new[] { "e.gif", "f.jpg", "g.png", "h.swf" }, List());
            Click("btnGraphics_Click");
            Assert.Equal(new[] { "h.swf" }, List());
        }

        [Fact]
        public void TypeFilter_GoesByTheEndOfTheNameInAnyCase()
        {
            // page.HTML and shot.JPG match in any case; the match is on the end of the name, so
            // notahtm counts even without a dot, and movie.swf.txt ends in .txt and is left out.
            foreach (var f in new[] { "page.HTML", "shot.JPG", "notahtm", "movie.swf.txt" })
                File.WriteAllText(Path.Combine(tree, f), "");
            Flag("graphics", true);
            Click("btnName_Click");
            Assert.Equal(new[] { "a.html", "b.htm", "c.php", "d.asp", "e.gif", "f.jpg", "g.png", "notahtm", "page.HTML", "shot.JPG", "X.HTM" }, List());
        }

        [Fact]
        public void SortButtons_OrderByNameCreationModificationAndAccess()
        {
            Flag("graphics", true);
            // Creation (the change time here) follows the order of the last time setting; the
            // modification and access times are set apart.
            string[] names = { "e.gif", "sub/f.jpg", "sub/deep/g.png" };
            var when = new DateTime(2030, 1, 1);
            int[] modified = { 1, 3, 2 }, accessed = { 2, 3, 1 };
            // Times are set for f, g and then e, so creation order is f, g, e. Modification days
            // 1, 3, 2 for e, f, g give e, g, f, and access days 2, 3, 1 give g, e, f, each
            // ascending.
            foreach (int i in new[] { 1, 2, 0 })
            {
                string p = Path.Combine(tree, names[i]);
                File.SetLastWriteTime(p, when.AddDays(modified[i]));
                File.SetLastAccessTime(p, when.AddDays(accessed[i]));
                // The pause keeps the change times of successive files apart.
                Thread.Sleep(20);
            }
            // With pages and Flash off, only the three images are listed.
            Flag("html", false);
            Flag("flash", false);
            Click("btnCreate_Click");
            Assert.Equal(new[] { "f.jpg", "g.png", "e.gif" }, List());
            // The sort buttons act as a group: choosing one unchecks the name button.
            Assert.True(Control<ToolStripButton>("btnCreate").Checked && !Control<ToolStripButton>("btnName").Checked);
            Click("btnModify_Click");
            Assert.Equal(new[] { "e.gif", "g.png", "f.jpg" }, List());
            Click("btnAccess_Click");
            Assert.Equal(new[] { "g.png", "e.gif", "f.jpg" }, List());
            Click("btnName_Click");
            Assert.Equal(new[] { "e.gif", "f.jpg", "g.png" }, List());
        }

        [Fact]
        public void Select_PointsTheBrowserAtTheFileAndShowsItsTimes()
        {
            Click("btnName_Click");
            // Index 1 in name order is b.htm.
            Control<ListBox>("FileListBox").SelectedIndex = 1;
            string b = Path.Combine(tree, "sub", "deep", "b.htm");
            // Six spaces separate the fields, and the times are formatted with the invariant
            // culture set in the constructor.
            Assert.Equal("File: " + b + "      Created: " + File.GetCreationTime(b) + "      Modified: " + File.GetLastWriteTime(b)
                + "      Last Access: " + File.GetLastAccessTime(b), Status());
        }

        [Fact]
        public void Capture_NumbersTheImagesAndLogsEachUnderOneHeader()
        {
            Click("btnName_Click");
            Control<ListBox>("FileListBox").SelectedIndex = 1;
            // The first capture takes the plain name and later ones are numbered from 0; switching
            // fullapp off still gives the next numbered file.
            for (int i = 0; i < 3; i++) Click("btnPrintScreen_Click");
            Flag("fullapp", false);
            Click("btnPrintScreen_Click");
            // Ordinal order puts Capture.log first, since 'C' comes before 'b', and puts '.'
            // before '['.
            Assert.Equal(new[] { "Capture.log", "b.htm.jpg", "b.htm[0].jpg", "b.htm[1].jpg", "b.htm[2].jpg" },
                Directory.GetFiles(caps).Select(Path.GetFileName).OrderBy(n => n, StringComparer.Ordinal));
            string[] log = File.ReadAllLines(Path.Combine(caps, "Capture.log"));
            // The header is written once and followed by one blank line, then one tab-separated
            // line per capture.
            Assert.StartsWith("IXSARIX FragView Screen Capture Log - Generated: ", log[0]);
            Assert.Equal("", log[1]);
            Assert.Equal(new[] { "b.htm.jpg", "b.htm[0].jpg", "b.htm[1].jpg", "b.htm[2].jpg" },
                log.Skip(2).Select(l => l.Split('\t')[1].Substring("Captured As: ".Length)));
            Assert.All(log.Skip(2), l => Assert.StartsWith("File: " + Path.Combine(tree, "sub", "deep", "b.htm") + "\t", l));
            Assert.Empty(dialogs);
        }

        [Fact]
        public void Capture_ToAMissingFolderAsksForAnother()
        {
            Click("btnName_Click");
            Control<ListBox>("FileListBox").SelectedIndex = 0;
            global::FragView.FragView.SaveDir = Path.Combine(root, "gone");
            // The first dialog is accepted and the second cancelled; the third gets the default
            // OK.
            answers.Enqueue(f => DialogResult.OK);
            answers.Enqueue(f => DialogResult.Cancel);
            Click("btnPrintScreen_Click");
            Assert.Equal("Folder not found", dialogs[0]);
            Assert.Equal("Folder does not exist", dialogs[2]);
            // The missing folder is not created.
            Assert.False(Directory.Exists(Path.Combine(root, "gone")));
            Assert.Equal(3, dialogs.Count);
            // A file named in the dialog gives the capture folder, which takes the log.
            answers.Enqueue(f => DialogResult.OK);
            // Fills the dialog's combo box that ends in .jpg with a path in caps and presses Save,
            // which closes the dialog itself, hence None.
            answers.Enqueue(f =>
            {
                var all = Controls(f).ToArray();
                all.OfType<ComboBox>().First(c => c.Text.EndsWith(".jpg")).Text = Path.Combine(caps, "x.jpg");
                all.OfType<Button>().First(c => c.Text.Contains("Save")).PerformClick();
                return DialogResult.None;
            });
            Click("btnPrintScreen_Click");
            Assert.Equal(caps, global::FragView.FragView.SaveDir);
            Assert.Contains("Captured As: a.html.jpg", File.ReadAllText(Path.Combine(caps, "Capture.log")));
        }

        [Fact]
        public void Preferences_OkAppliesTheSwitchesAndRebuildsTheList()
        {
            string other = Path.Combine(root, "other");
            // Clears every check box, types a folder that does not exist and presses OK; the press
            // closes the dialog, so the answer returns None.
            answers.Enqueue(f =>
            {
                var all = Controls(f).ToArray();
                foreach (var c in all.OfType<CheckBox>()) c.Checked = false;
                all.OfType<TextBox>().Single().Text = other;
                all.OfType<Button>().First(b => b.Text == "OK").PerformClick();
                return DialogResult.None;
            });
            Click("btnSettings_Click");
            Assert.Equal("Preferences", dialogs.Single());
            Assert.False(Flag("ignore") || Flag("noext") || Flag("feedback") || Flag("fullapp"));
            Assert.Equal(other, global::FragView.FragView.SaveDir);
            // The browser's script error switch follows the ignore flag just turned off.
            Assert.False(Control<WebBrowser>("webBrowser").ScriptErrorsSuppressed);
            // The list is rebuilt from the five pages as before.
            Assert.Equal(5, List().Length);
        }

        [Fact]
        public void RefreshAboutAndExit_ExitSavesTheSettings()
        {
            // Refresh opens no dialog, so the only title recorded is About's.
            Click("btnRefresh_Click");
            Click("btnAbout_Click");
            Assert.Equal("About FragView", dialogs.Single());
            form.Location = new Point(70, 60);
            Flag("fullapp", false);
            Click("btnClose_Click");
            // Closing disposes the form; a new settings object then reads back what it saved.
            Assert.True(form.IsDisposed);
            var s = new FragGlobal.MyUserSettings();
            Assert.Equal(new Point(70, 60), s.AppLocation);
            Assert.Equal(tree, s.openFolder);
            Assert.Equal(caps, s.SaveFolder);
            Assert.False(s.fullapp);
        }
    }
}
