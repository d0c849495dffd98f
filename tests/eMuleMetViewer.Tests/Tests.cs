/*
 * Tests the met-file viewer form and its parser on a Unix desktop stack. A static constructor
 * sends settings to a temp folder and puts a stubs folder first on PATH, so shell opens are logged
 * to a file. All form work runs on one background STA thread through Ui, which blocks the test
 * thread and rethrows any failure. Met writes binary met files, and Modal with Answer fill in and
 * close dialogs by reading private fields of the framework's dialog and message-box forms. The
 * last tests drive the parser directly and check its return codes, record counts and time
 * handling.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using eMuleMetViewer;
using Xunit;

namespace eMuleMetViewer.Tests
{
    /// <summary>Writes known.met files: header, count, records with id-named tags.</summary>
    class Met
    {
        /// <summary>
        /// BinaryWriter writes little-endian, and Bytes flushes it before copying the stream.
        /// </summary>
        readonly MemoryStream ms = new MemoryStream();
        readonly BinaryWriter w;

        /// <summary>
        /// The count is written as given, not taken from the records, so a test can claim more
        /// records than it adds.
        /// </summary>
        public Met(byte header, uint count) { w = new BinaryWriter(ms); w.Write(header); w.Write(count); }

        /// <summary>
        /// Record layout: uint32 date, 16 hash bytes, a ushort 1 and 16 zero bytes, a uint32 tag
        /// count, then the tags.
        /// </summary>
        public Met Record(uint date, byte hash, params Action<BinaryWriter>[] tags)
        {
            w.Write(date);
            // Hash bytes count up from the given value, so 0x10 gives 10 through 1F, as the last
            // column of the open test expects; the byte cast wraps past 0xFF.
            for (int i = 0; i < 16; i++) w.Write((byte)(hash + i));
            w.Write((ushort)1); w.Write(new byte[16]);
            w.Write((uint)tags.Length);
            foreach (var t in tags) t(w);
            return this;
        }

        /// <summary>
        /// Each tag is a type byte, a ushort name length of 1 and a one-byte id, then its value.
        /// </summary>
        static Action<BinaryWriter> Tag(byte type, byte id, Action<BinaryWriter> value)
        { return w => { w.Write(type); w.Write((ushort)1); w.Write(id); value(w); }; }
        public static Action<BinaryWriter> S(byte id, string v)
        { var b = Encoding.UTF8.GetBytes(v); return Tag(2, id, w => { w.Write((ushort)b.Length); w.Write(b); }); }
        public static Action<BinaryWriter> U32(byte id, uint v) { return Tag(3, id, w => w.Write(v)); }
        public static Action<BinaryWriter> U64(byte id, ulong v) { return Tag(0x0B, id, w => w.Write(v)); }

        /// <summary>
        /// Can be read more than once; each read returns everything written so far.
        /// </summary>
        public byte[] Bytes { get { w.Flush(); return ms.ToArray(); } }
        public string Save(string path) { File.WriteAllBytes(path, Bytes); return path; }
    }

    /// <summary>
    /// xUnit makes a new instance per test; forms opened through Start are collected and disposed
    /// together.
    /// </summary>
    public class Tests : IDisposable
    {
        /// <summary>
        /// Unix seconds, used both as record dates and as tag values; the tests turn them into
        /// times by adding them to 1970-01-01 UTC.
        /// </summary>
        const uint T1 = 1300000000, T2 = 1310000000, T3 = 1320000000;
        /// <summary>
        /// Static, so every test in the run shares this folder and the log file in it.
        /// </summary>
        static readonly string Dir = Path.Combine(Path.GetTempPath(), "emv-" + Guid.NewGuid().ToString("N"));
        static readonly string Log = Path.Combine(Dir, "xdg-open.log");
        readonly List<Form> forms = new List<Form>();

        static Tests()
        {
            Directory.CreateDirectory(Dir);
            // Settings go to the temp folder; shell-opens to the stand-in, which logs them.
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Dir);
            Environment.SetEnvironmentVariable("XDG_OPEN_LOG", Log);
            // Climbs from the output folder until a stubs/xdg-open file is found; TrimEnd makes
            // GetDirectoryName go up a level rather than only drop a trailing slash.
            string d = AppDomain.CurrentDomain.BaseDirectory;
            while (!File.Exists(Path.Combine(d, "stubs", "xdg-open"))) d = Path.GetDirectoryName(d.TrimEnd('/'));
            // Prepended with the Unix ':' separator so this copy is found before any on the system
            // PATH.
            Environment.SetEnvironmentVariable("PATH", Path.Combine(d, "stubs") + ":" + Environment.GetEnvironmentVariable("PATH"));
        }

        /// <summary>
        /// Forms are disposed on the thread that created them.
        /// </summary>
        public void Dispose() { Ui(() => { foreach (var f in forms) f.Dispose(); }); }

        // Every form lives on one thread, which keeps the display connection and message queue.
        static readonly System.Collections.Concurrent.BlockingCollection<Action> queue =
            new System.Collections.Concurrent.BlockingCollection<Action>();
        /// <summary>
        /// Created lazily by the first Ui call; the lock keeps it to one thread.
        /// </summary>
        static Thread ui;

        /// <summary>
        /// Queues act for the UI thread and blocks until it has run. It must not be called from the
        /// UI thread itself, since the queued action could then never start.
        /// </summary>
        static void Ui(Action act)
        {
            lock (queue)
                if (ui == null)
                {
                    // GetConsumingEnumerable waits for new work and the queue is never completed,
                    // so this loop lasts until the process ends; IsBackground keeps it from
                    // holding the process open.
                    ui = new Thread(() => { foreach (var a in queue.GetConsumingEnumerable()) a(); }) { IsBackground = true };
                    ui.SetApartmentState(ApartmentState.STA);
                    ui.Start();
                }
            Exception error = null;
            var done = new ManualResetEventSlim();
            queue.Add(() => { try { act(); } catch (Exception e) { error = e; } finally { done.Set(); } });
            done.Wait();
            // ExceptionDispatchInfo keeps the original stack trace, so a failed assertion on the
            // UI thread is reported as the test's failure.
            if (error != null) System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(error).Throw();
        }

        static string Full(string name)
        {
            // The first record carries the tags behind every list column, the second has a name
            // with ';' and quotes for the CSV escaping checks, and the third is the one a cut file
            // loses.
            return new Met(0x0E, 3)
                .Record(T1, 0x10, Met.S(0x01, "song.mp3"), Met.U32(0x02, 123456), Met.S(0x12, "001.part"),
                        Met.U32(0x20, T2), Met.U32(0x34, T3), Met.U32(0x51, 7), Met.U32(0x52, 5),
                        Met.U32(0x50, 4096), Met.U32(0x19, 3), Met.S(0xD0, "Artist"), Met.S(0xD1, "Album"),
                        Met.S(0xD2, "Title"), Met.U32(0xD3, 245), Met.U32(0xD4, 192), Met.S(0xD5, "mp3"),
                        Met.S(0x03, "Audio"))
                .Record(T2, 0x20, Met.S(0x01, "b;\"c\".txt"))
                .Record(T3, 0x30, Met.S(0x01, "c.txt"))
                .Save(Path.Combine(Dir, name));
        }

        formMain Start()
        {
            var f = new formMain();
            forms.Add(f);
            f.Show();
            // Pumps the messages queued by Show before the test reads the form's controls.
            Application.DoEvents();
            return f;
        }

        static object Field(object o, string name)
        {
            // Walks the base types because GetField does not return private fields declared on a
            // base class. A name found nowhere ends in a NullReferenceException once BaseType
            // returns null.
            for (var t = o.GetType(); ; t = t.BaseType)
            {
                var fi = t.GetField(name, BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Public);
                if (fi != null) return fi.GetValue(o);
            }
        }

        static object Call(object o, string name, params object[] args)
        {
            // Only non-public instance methods are searched, which matches the form's event
            // handlers.
            return o.GetType().GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(o, args);
        }

        /// <summary>Runs act; each modal form it opens is handed to onModal (on the UI thread).</summary>
        static void Modal(Action act, Action<Form> onModal)
        {
            // seen hands each modal form over only once, since the timer keeps ticking while the
            // form closes.
            var seen = new HashSet<Form>();
            // The timer ticks only while act pumps messages, so it fires inside the modal loop
            // that act starts on the UI thread.
            var t = new System.Windows.Forms.Timer { Interval = 200 };
            t.Tick += (s, e) =>
            {
                foreach (Form f in Application.OpenForms)
                    if (f.Modal && f.Visible && seen.Add(f)) { onModal(f); return; }
            };
            t.Start();
            // Stopping in finally keeps a failing act from leaving the timer running into the next
            // test.
            try { act(); } finally { t.Stop(); t.Dispose(); }
        }

        /// <summary>Answers a file dialog with path, or closes a message box and keeps its text.</summary>
        static Action<Form> Answer(FileDialog dlg, string path, List<string> boxes)
        {
            // Any modal form that is not the given file dialog is read as a message box. Settings
            // and About forms lack those fields, so their tests pass their own handlers.
            return f =>
            {
                // The file dialog's own form is held in a private field, so the two are compared
                // to pick out the dialog.
                if (dlg != null && f == Field(dlg, "form"))
                {
                    dlg.InitialDirectory = Dir;
                    ((ComboBox)Field(dlg, "fileNameComboBox")).Text = path;
                    ((Button)Field(dlg, "openSaveButton")).PerformClick();
                }
                else { boxes.Add((string)Field(f, "msgbox_text")); ((Button[])Field(f, "buttons"))[0].PerformClick(); }
            };
        }

        static string[] Row(formMain f, int i)
        {
            // The list is virtual, so Items[i] asks the form to build the item for that index.
            var item = ((ListView)Field(f, "lvList")).Items[i];
            var r = new string[item.SubItems.Count];
            for (int k = 0; k < r.Length; k++) r[k] = item.SubItems[k].Text;
            return r;
        }

        static string Status(formMain f) { return ((ToolStripStatusLabel)Field(f, "tsslStatus")).Text; }
        static ListView List(formMain f) { return (ListView)Field(f, "lvList"); }

        static string[] WaitLog(int lines)
        {
            // Polls for up to about ten seconds; if the log never appears, ReadAllLines then
            // throws, and a short log makes the caller's asserts fail.
            for (int i = 0; i < 100 && (!File.Exists(Log) || File.ReadAllLines(Log).Length < lines); i++) Thread.Sleep(100);
            return File.ReadAllLines(Log);
        }

        /// <summary>
        /// Each Fact only passes its body, the method with the trailing underscore, to Ui so that
        /// it runs on the UI thread.
        /// </summary>
        [Fact]
        public void Start_disables_export_and_captions_follow_time_setting() { Ui(Start_disables_export_and_captions_follow_time_setting_); }
        void Start_disables_export_and_captions_follow_time_setting_()
        {
            Directory.CreateDirectory(Path.Combine(Dir, "eMuleMetViewer"));
            // Written where the XDG_CONFIG_HOME setting points the app, before the form starts and
            // reads it.
            File.WriteAllLines(Path.Combine(Dir, "eMuleMetViewer", "Settings.txt"), new[] { "DateTimeAsLocalTime=False" });
            var f = Start();
            Assert.False(((ToolStripMenuItem)Field(f, "mnuFileExportAll")).Enabled);
            Assert.False(((ToolStripMenuItem)Field(f, "mnuFileExportSel")).Enabled);
            Assert.False(((ToolStripButton)Field(f, "tbFileExportAll")).Enabled);
            Assert.Equal("Last Shared (UTC)", ((ColumnHeader)Field(f, "colLastShared")).Text);
            // Removed so later tests start from default settings.
            File.Delete(Path.Combine(Dir, "eMuleMetViewer", "Settings.txt"));
        }

        [Fact]
        public void Open_fills_every_column_and_reports_short_and_wrong_files() { Ui(Open_fills_every_column_and_reports_short_and_wrong_files_); }
        void Open_fills_every_column_and_reports_short_and_wrong_files_()
        {
            var f = Start();
            var dlg = (FileDialog)Field(f, "dlgOpen");
            dlg.InitialDirectory = Dir;
            var boxes = new List<string>();
            Modal(() => Call(f, "mnuFileOpen_Click", f, EventArgs.Empty), Answer(dlg, Full("known.met"), boxes));
            Assert.Equal("3 records loaded successfully", Status(f));
            Assert.Empty(boxes);
            var r = Row(f, 0);
            var utc = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);
            // Sizes carry group separators in the current culture, times are local with short date
            // and long time, and the hash is upper-case hex.
            Assert.Equal(new[] { "song.mp3", 123456.ToString("#,##0"), "001.part",
                utc.AddSeconds(T1).ToLocalTime().ToShortDateString() + " " + utc.AddSeconds(T1).ToLocalTime().ToLongTimeString(),
                utc.AddSeconds(T2).ToLocalTime().ToShortDateString() + " " + utc.AddSeconds(T2).ToLocalTime().ToLongTimeString(),
                utc.AddSeconds(T3).ToLocalTime().ToShortDateString() + " " + utc.AddSeconds(T3).ToLocalTime().ToLongTimeString(),
                "7", "5", 4096.ToString("#,##0"), "Release", "Artist", "Album", "Title", "245", "192", "mp3", "Audio",
                "101112131415161718191A1B1C1D1E1F" }, r);
            Assert.True(((ToolStripMenuItem)Field(f, "mnuFileExportSel")).Enabled);

            var cut = Full("cut.met");
            var b = File.ReadAllBytes(cut);
            // Cuts three bytes from the end, leaving the third record short; two are kept and the
            // header's count of 3 is shown.
            File.WriteAllBytes(cut, new ArraySegment<byte>(b, 0, b.Length - 3).ToArray());
            Modal(() => Call(f, "mnuFileOpen_Click", f, EventArgs.Empty), Answer(dlg, cut, boxes));
            Assert.Equal("2 records loaded (out of a total of 3)", Status(f));
            Assert.Equal(2, List(f).VirtualListSize);

            var txt = Path.Combine(Dir, "notes.txt");
            File.WriteAllText(txt, "hello");
            Modal(() => Call(f, "mnuFileOpen_Click", f, EventArgs.Empty), Answer(dlg, txt, boxes));
            Assert.Equal(2, boxes.Count);
            Assert.Contains("Unexpected end of file", boxes[0]);
            // A text file fails the header check, which the parser test shows as code 2.
            Assert.Contains("not a known.met file", boxes[1]);
            Assert.Contains("Error code: 2", boxes[1]);
            // A failed load leaves the list empty.
            Assert.Equal(0, List(f).VirtualListSize);
        }

        [Fact]
        public void File_named_on_command_line_is_loaded_at_start() { Ui(File_named_on_command_line_is_loaded_at_start_); }
        void File_named_on_command_line_is_loaded_at_start_()
        {
            Full("cmd.met");
            var cwd = Environment.CurrentDirectory;
            // The names passed on the command line are relative, so they resolve against this
            // folder.
            Environment.CurrentDirectory = Dir;
            try
            {
                HlpMain.CmdLineArgs = new[] { "/x", "missing.met", "cmd.met" };
                var f = Start();
                // Called directly so the command-line loading runs before the count is read.
                Call(f, "formMain_Shown", f, EventArgs.Empty);
                Assert.Equal(3, List(f).VirtualListSize);
            }
            finally { Environment.CurrentDirectory = cwd; HlpMain.CmdLineArgs = new string[0]; }
        }

        /// <summary>A DROPFILES block as the shell hands it over (DragFinish frees it).</summary>
        static IntPtr Drop(params string[] files)
        {
            // The names are ANSI, each null-terminated, with an extra null closing the list.
            var names = Encoding.Default.GetBytes(string.Join("\0", files) + "\0\0");
            IntPtr p = Marshal.AllocHGlobal(20 + names.Length);
            // DROPFILES header: the first field is the offset of the names (20). The point, the
            // client-area flag and the wide-char flag are zeroed, so the names are read as ANSI.
            Marshal.WriteInt32(p, 20);
            for (int i = 4; i < 20; i += 4) Marshal.WriteInt32(p, i, 0);
            Marshal.Copy(names, 0, p + 20, names.Length);
            return p;
        }

        [Fact]
        public void Dropping_one_file_loads_it_and_two_files_warn() { Ui(Dropping_one_file_loads_it_and_two_files_warn_); }
        void Dropping_one_file_loads_it_and_two_files_warn_()
        {
            var f = Start();
            var file = Full("drop.met");
            // WndProc is protected, so it is reached by reflection with a message built on the
            // form's handle.
            var wndProc = typeof(formMain).GetMethod("WndProc", BindingFlags.NonPublic | BindingFlags.Instance);
            var m = Message.Create(f.Handle, WinAPI.WM_DROPFILES, Drop(file), IntPtr.Zero);
            wndProc.Invoke(f, new object[] { m });
            Assert.Equal(3, List(f).VirtualListSize);

            var boxes = new List<string>();
            m = Message.Create(f.Handle, WinAPI.WM_DROPFILES, Drop(file, file), IntPtr.Zero);
            // Two names bring up a warning box, so the call runs inside Modal and the box is
            // closed and its text kept.
            Modal(() => wndProc.Invoke(f, new object[] { m }), Answer(null, null, boxes));
            Assert.Equal(new[] { "Only one file can be processed at a time." }, boxes);
        }

        [Fact]
        public void Export_all_and_selected_write_csv_with_chosen_options() { Ui(Export_all_and_selected_write_csv_with_chosen_options_); }
        void Export_all_and_selected_write_csv_with_chosen_options_()
        {
            var f = Start();
            // Loads straight from a path, with no open dialog.
            Call(f, "ProcessFile", Full("exp.met"));
            // These settings are static, so the values set here stay in place for later tests.
            var csv = HlpMain.Settings.ExportCsv;
            csv.Encoding = HlpMain.EEncoding.Unicode;
            csv.CellSeparator = HlpMain.ECellSeparator.Tabulator;
            csv.StringBoundary = HlpMain.EStringBoundary.SingleQuote;
            csv.DateTimeFormat = 1;
            csv.DateTimeUserFormat = "yyyy-MM-dd";
            var dlg = (FileDialog)Field(f, "dlgSave");
            dlg.InitialDirectory = Dir;
            var all = Path.Combine(Dir, "all.csv");
            Modal(() => Call(f, "mnuFileExportAll_Click", f, EventArgs.Empty), Answer(dlg, all, new List<string>()));
            var lines = File.ReadAllLines(all, Encoding.Unicode);
            // A header line plus the three records.
            Assert.Equal(4, lines.Length);
            Assert.StartsWith("Filename\tFile Size\tTemporary Filename\t", lines[0]);
            var date = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(T1).ToLocalTime().ToString("yyyy-MM-dd");
            // Unlike the list, the export writes the size without group separators, and the user
            // date format applies.
            Assert.StartsWith("song.mp3\t123456\t001.part\t" + date + "\t", lines[1]);
            Assert.StartsWith("b;\"c\".txt\t", lines[2]);

            csv.Encoding = HlpMain.EEncoding.UTF8;
            csv.CellSeparator = HlpMain.ECellSeparator.Semicolon;
            csv.StringBoundary = HlpMain.EStringBoundary.DoubleQuote;
            csv.DateTimeFormat = 0;
            List(f).SelectedIndices.Clear();
            // Selects only the second record, so the file holds the header and one line.
            List(f).SelectedIndices.Add(1);
            var sel = Path.Combine(Dir, "sel.csv");
            Modal(() => Call(f, "mnuFileExportSel_Click", f, EventArgs.Empty), Answer(dlg, sel, new List<string>()));
            lines = File.ReadAllLines(sel, Encoding.UTF8);
            Assert.Equal(2, lines.Length);
            // Double quotes wrap the name and double its inner quotes, and the record's missing
            // size and temporary name leave empty cells. With format 0 the date is written as an
            // OLE Automation number.
            Assert.StartsWith("\"b;\"\"c\"\".txt\";;;" + new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
                              .AddSeconds(T2).ToLocalTime().ToOADate() + ";", lines[1]);
        }

        [Fact]
        public void Settings_are_applied_and_kept_after_Exit_and_restart() { Ui(Settings_are_applied_and_kept_after_Exit_and_restart_); }
        void Settings_are_applied_and_kept_after_Exit_and_restart_()
        {
            var f = Start();
            Call(f, "ProcessFile", Full("set.met"));
            // The settings form is filled in by its own handler; the asserts below show index 5 as
            // Pipe and index 1 as ASCII.
            Modal(() => Call(f, "mnuExtrasSettings_Click", f, EventArgs.Empty), s =>
            {
                ((CheckBox)Field(s, "chkDateTimeAsLocalTime")).Checked = !HlpMain.Settings.DateTimeAsLocalTime;
                ((ComboBox)Field(s, "cmbCellSeparator")).SelectedIndex = 5;
                ((ComboBox)Field(s, "cmbEncoding")).SelectedIndex = 1;
                ((Button)Field(s, "btnOk")).PerformClick();
            });
            bool local = HlpMain.Settings.DateTimeAsLocalTime;
            // Applying the settings empties the list.
            Assert.Equal(0, List(f).VirtualListSize);
            Assert.Equal(local ? "Last Posted" : "Last Posted (UTC)", ((ColumnHeader)Field(f, "colLastPosted")).Text);
            Assert.Equal(HlpMain.ECellSeparator.Pipe, HlpMain.Settings.ExportCsv.CellSeparator);

            Call(f, "mnuFileExit_Click", f, EventArgs.Empty);
            Assert.False(f.Visible);
            // A fresh settings object followed by a new start proves that the values come back
            // from the saved file.
            HlpMain.Settings = new HlpMain.CSettings();
            Start();
            Assert.Equal(local, HlpMain.Settings.DateTimeAsLocalTime);
            Assert.Equal(HlpMain.ECellSeparator.Pipe, HlpMain.Settings.ExportCsv.CellSeparator);
            Assert.Equal(HlpMain.EEncoding.ASCII, HlpMain.Settings.ExportCsv.Encoding);
            File.Delete(Path.Combine(Dir, "eMuleMetViewer", "Settings.txt"));
        }

        // Mono 6.8 (Debian) here finds stubs/xdg-open but never starts it: Process.Start with
        // UseShellExecute throws, the handlers show their error box, and the test host dies.
        [Fact(Skip = "Mono's shell-open does not start stubs/xdg-open on this machine")]
        public void Help_links_and_About_reach_the_shell_open() { Ui(Help_links_and_About_reach_the_shell_open_); }
        void Help_links_and_About_reach_the_shell_open_()
        {
            // Deleted so WaitLog counts only the lines from this run.
            File.Delete(Log);
            var f = Start();
            var boxes = new List<string>();
            foreach (var h in new[] { "mnuHelpHelp_Click", "mnuHelpWebsite_Click", "mnuHelpEMail_Click", "mnuHelpSupport_Click" })
                Modal(() => Call(f, h, f, EventArgs.Empty), Answer(null, null, boxes));
            string[] about = null;
            Modal(() => Call(f, "mnuHelpAbout_Click", f, EventArgs.Empty), a =>
            {
                about = new[] { ((Label)Field(a, "lblProdName")).Text, ((Label)Field(a, "lblVersion")).Text, ((Label)Field(a, "lblCopy")).Text };
                Call(a, "lnkWebsite_LinkClicked", a, null);
                Call(a, "lnkEMail_LinkClicked", a, null);
                a.Close();
            });
            Assert.Empty(boxes);
            Assert.Equal(new[] { "eMule MET Viewer", "Version 1.0.0", "Copyright © eMuleMetViewer authors" }, about);
            var log = WaitLog(6);
            // Sorted so the check does not depend on the order in which the opens reach the log.
            Array.Sort(log);
            Assert.Equal(new[] { "http://www.metviewer.example/", "http://www.metviewer.example/en/tecdonate.php",
                                 "http://www.viewer.example/", "mailto:info@metviewer.example?subject=eMule%20MET%20Viewer%201.0.0",
                                 "mailto:info@viewer.example?subject=eMule%20MET%20Viewer%201.0.0" },
                         new ArraySegment<string>(log, 0, 5).ToArray());
            Assert.EndsWith("Readme.rtf", log[5]);
        }

        // The parser's rules

        static eMuleKnownMetParser Parse(byte[] data, bool local, out int code)
        {
            // Each call writes a new file, and the status controls are throwaway, so the parser
            // runs without a form. The tests show return codes 0 for success, 1 for a missing
            // file, 2 for a wrong header, 3 for a cut file and 4 for an unknown tag type.
            var path = Path.Combine(Dir, Guid.NewGuid().ToString("N") + ".met");
            File.WriteAllBytes(path, data);
            var p = new eMuleKnownMetParser { pub_DateTimeAsLocalTime = local };
            code = p.ProcessFile(path, new StatusStrip(), new ToolStripProgressBar(), new ToolStripStatusLabel());
            return p;
        }

        [Fact]
        public void Parser_reads_every_tag_type_and_stops_at_an_unknown_one() { Ui(Parser_reads_every_tag_type_and_stops_at_an_unknown_one_); }
        void Parser_reads_every_tag_type_and_stops_at_an_unknown_one_()
        {
            // Hash (type 1, 16 bytes), float (type 4) and a tag named by a four-byte string in
            // place of a one-byte id must all be read through.
            Action<BinaryWriter> hash = w => { w.Write((byte)1); w.Write((ushort)1); w.Write((byte)0x28); w.Write(new byte[16]); };
            Action<BinaryWriter> flt = w => { w.Write((byte)4); w.Write((ushort)1); w.Write((byte)0x15); w.Write(1.5f); };
            Action<BinaryWriter> named = w => { w.Write((byte)3); w.Write((ushort)4); w.Write(Encoding.ASCII.GetBytes("Name")); w.Write(9u); };
            int code;
            var p = Parse(new Met(0x0E, 1).Record(T1, 0, hash, flt, named, Met.S(0x01, "\u00e4.txt"), Met.U32(0x02, 77)).Bytes, true, out code);
            Assert.Equal(0, code);
            var t = p.GetRecordTags(0);
            Assert.Equal("\u00e4.txt", t.Values.FileName);
            Assert.Equal(77ul, t.Values.FileSize);
            // A value that no tag supplied is marked as unavailable.
            Assert.False(t.Avail.Priority);

            // Type 0x33 is not read, so parsing stops with code 4, the message names the type in
            // hex, and the first record stays loaded.
            Action<BinaryWriter> bad = w => { w.Write((byte)0x33); w.Write((ushort)1); w.Write((byte)1); };
            p = Parse(new Met(0x0E, 2).Record(T1, 0, Met.S(1, "a")).Record(T1, 0, bad).Bytes, true, out code);
            Assert.Equal(4, code);
            Assert.Contains("0x33", p.pub_LastErrorMessage);
            Assert.Equal(1, p.ListCount());
        }

        [Fact]
        public void Parser_keeps_records_of_a_cut_file_and_rejects_a_wrong_header() { Ui(Parser_keeps_records_of_a_cut_file_and_rejects_a_wrong_header_); }
        void Parser_keeps_records_of_a_cut_file_and_rejects_a_wrong_header_()
        {
            int code;
            var full = new Met(0x0E, 3).Record(T1, 0, Met.S(1, "a")).Record(T1, 0, Met.S(1, "b")).Record(T1, 0, Met.S(1, "c")).Bytes;
            var p = Parse(new ArraySegment<byte>(full, 0, full.Length - 2).ToArray(), true, out code);
            Assert.Equal(3, code);
            Assert.Equal(2, p.ListCount());
            // The header's count of 3 is still reported when only two records were read.
            Assert.Equal(3u, p.GetRecordCount());

            // The first byte becomes 0xE0 instead of 0x0E; loading into the same parser returns 2
            // and clears both counts left by the earlier load.
            full[0] = 0xE0;
            var path = Path.Combine(Dir, "hdr.met");
            File.WriteAllBytes(path, full);
            code = p.ProcessFile(path, new StatusStrip(), new ToolStripProgressBar(), new ToolStripStatusLabel());
            Assert.Equal(2, code);
            Assert.Equal(0, p.ListCount());
            Assert.Equal(0u, p.GetRecordCount());
            Assert.Equal(1, p.ProcessFile(Path.Combine(Dir, "none.met"), new StatusStrip(), new ToolStripProgressBar(), new ToolStripStatusLabel()));
        }

        [Fact]
        public void Parser_gives_local_time_or_utc_as_set_at_load_time() { Ui(Parser_gives_local_time_or_utc_as_set_at_load_time_); }
        void Parser_gives_local_time_or_utc_as_set_at_load_time_()
        {
            var data = new Met(0x0E, 1).Record(T1, 0, Met.U32(0x34, T2), Met.U32(0x20, T3)).Bytes;
            var utc = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);
            int code;
            // The local-time flag is read when the file is loaded, so each mode needs its own
            // parse.
            var p = Parse(data, false, out code);
            Assert.Equal(utc.AddSeconds(T1), p.GetRecordLastWritten(0));
            Assert.Equal(DateTimeKind.Utc, p.GetRecordLastWritten(0).Kind);
            Assert.Equal(utc.AddSeconds(T2), p.GetRecordTags(0).Values.LastShared);
            p = Parse(data, true, out code);
            Assert.Equal(utc.AddSeconds(T1).ToLocalTime(), p.GetRecordLastWritten(0));
            Assert.Equal(DateTimeKind.Local, p.GetRecordTags(0).Values.LastPosted.Kind);
            Assert.Equal(utc.AddSeconds(T3).ToLocalTime(), p.GetRecordTags(0).Values.LastPosted);
        }

        [Fact]
        public void Parser_reads_large_file_size_and_64bit_transferred() { Ui(Parser_reads_large_file_size_and_64bit_transferred_); }
        void Parser_reads_large_file_size_and_64bit_transferred_()
        {
            int code;
            // Header 0x0F with a 64-bit size beyond uint range; the two transfer tags give the low
            // and high 32 bits, so 16 and 2 make (2 << 32) + 16 = 8,589,934,608.
            var p = Parse(new Met(0x0F, 1).Record(T1, 0, Met.U64(0x02, 5000000000ul), Met.U32(0x50, 16), Met.U32(0x54, 2)).Bytes, true, out code);
            Assert.Equal(0, code);
            Assert.Equal(5000000000ul, p.GetRecordTags(0).Values.FileSize);
            Assert.Equal((2ul << 32) + 16, p.GetRecordTags(0).Values.BytesTransferred);
        }
    }
}
