/*
 * Drives the chat-history converter form through reflection. Each test resets the form's static
 * counters and points its static folder field at a fresh temp tree of hand-built .dat files. It
 * then invokes button handlers directly and reads back the tab-separated file written into each
 * folder. A WinForms timer answers every modal box the handlers open and records its title, so
 * runs that show boxes do not block. Parallel runs are switched off because the tests share static
 * fields of the form type, and Dispose resets the static date format and deletes the temp tree.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace GigaView.Tests
{
    /// <summary>
    /// xUnit builds a new instance for each test, so each test gets its own temp root, form and
    /// closer timer, and Dispose runs after it.
    /// </summary>
    public class GigaViewTests : IDisposable
    {
        /// <summary>
        /// Static and non-public members are included so Field reaches the static settings and the
        /// private controls alike.
        /// </summary>
        const BindingFlags Any = BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic;
        /// <summary>
        /// The "N" format gives 32 hex digits without dashes, so each instance has its own folder
        /// name.
        /// </summary>
        readonly string root = Path.Combine(Path.GetTempPath(), "gigaview-" + Guid.NewGuid().ToString("N"));
        readonly global::GigaView.GigaView form;
        readonly List<string> dialogs = new List<string>();
        /// <summary>
        /// A WinForms timer ticks only while messages are pumped on this thread, which happens
        /// inside the modal loops the handlers start.
        /// </summary>
        readonly System.Windows.Forms.Timer closer = new System.Windows.Forms.Timer { Interval = 50 };

        public GigaViewTests()
        {
            // Fixes the culture so formatted dates, such as the abbreviated month in the
            // long-month test, do not depend on the machine.
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
            Directory.CreateDirectory(root);
            // The counters are static, so without this reset the totals from an earlier test would
            // be added into the status text.
            foreach (var name in new[] { "FileCount", "ChatCount" }) Field(name).SetValue(null, 0);
            form = new global::GigaView.GigaView();
            // Modal boxes and dialogs opened by a handler are answered OK and their titles kept.
            closer.Tick += (s, e) =>
            {
                // The snapshot is taken first so that closing forms cannot change the collection
                // while it is walked.
                foreach (Form f in Application.OpenForms.Cast<Form>().ToArray())
                    if (f != form && f.Modal) { dialogs.Add(f.Text); f.DialogResult = DialogResult.OK; }
            };
            closer.Start();
        }

        public void Dispose()
        {
            closer.Dispose();
            // The format field is static, and the radio-button test changes it, so it is written
            // back before the next test builds a form.
            Field("format").SetValue(null, "yyyy-MM-dd\tHH:mm:ss");
            form.Dispose();
            Directory.Delete(root, true);
        }

        /// <summary>
        /// An unknown name yields null, and the caller then fails with a NullReferenceException.
        /// </summary>
        static FieldInfo Field(string name) => typeof(global::GigaView.GigaView).GetField(name, Any);
        T Control<T>(string name) => (T)Field(name).GetValue(form);
        /// <summary>
        /// Calls the handler method directly, so the button's Enabled state is not checked.
        /// </summary>
        void Click(string handler, object sender = null) =>
            typeof(global::GigaView.GigaView).GetMethod(handler, Any).Invoke(form, new[] { sender, EventArgs.Empty });

        // Big-endian helpers for the chat history layout.
        static byte[] BE(int v, int n) => Enumerable.Range(0, n).Select(i => (byte)(v >> (8 * (n - 1 - i)))).ToArray();
        /// <summary>
        /// Layout: a two-byte big-endian byte count, a type byte 8, then each char's low byte and a
        /// zero byte; "Hi" becomes 00 04 08 48 00 69 00, so only chars below 256 come out right.
        /// </summary>
        static byte[] Text(string s) =>
            BE(s.Length * 2, 2).Concat(new byte[] { 8 }).Concat(s.SelectMany(c => new[] { (byte)c, (byte)0 })).ToArray();

        /// <summary>A .dat file: header, layout byte at 15, records from 21.</summary>
        static byte[] ChatFile(char layout, params byte[][] records)
        {
            var head = new byte[21];
            // The broken-file test zeroes the first of these bytes and expects that file to be
            // skipped.
            new byte[] { 99, 104, 0, 0, 0, 10 }.CopyTo(head, 0);
            head[15] = (byte)layout;
            // Records follow the header back to back, with no count or separator.
            return head.Concat(records.SelectMany(r => r)).ToArray();
        }

        // 2010-03-04 12:34:56, sender 7, receiver 9.
        static IEnumerable<byte> Stamp() => BE(2455260, 4).Concat(BE(45296000, 4)).Concat(new byte[1]);

        /// <summary>Layout '0': a 0 marker, the message, then a second message in the same record.</summary>
        static byte[] TwoMessageRecord(string first, string second) =>
            Stamp().Concat(BE(7, 4)).Concat(new byte[4]).Concat(BE(9, 4)).Concat(new byte[1])
                .Concat(new byte[] { 0 }).Concat(Text(first))
                .Concat(new byte[] { 0, 0, 0, 0, 0 }).Concat(Text(second)).Concat(new byte[12]).ToArray();

        /// <summary>Layout '1': sender and receiver names, then a run of 255 bytes before the message.</summary>
        static byte[] NamedRecord(string sender, string receiver, string message) =>
            Stamp().Concat(BE(7, 4)).Concat(new byte[2]).Concat(Text(sender)).Concat(new byte[3])
                .Concat(BE(9, 4)).Concat(new byte[1]).Concat(new byte[5]).Concat(Text(receiver))
                .Concat(new byte[] { 255, 255, 255, 255, 1, 0 }).Concat(Text(message)).Concat(new byte[12]).ToArray();

        /// <summary>
        /// Skips the header line; every processed folder gets a file of this fixed name.
        /// </summary>
        string[][] Rows(string folder) =>
            File.ReadAllLines(Path.Combine(folder, "Gigatribe Chat History.tsv")).Skip(1).Select(l => l.Split('\t')).ToArray();

        void Process()
        {
            // Set directly so the run needs no folder dialog.
            Field("chatFolderName").SetValue(null, root);
            Click("btnProcess_Click");
        }

        [Fact]
        public void Browse_EnablesProcess()
        {
            Assert.False(Control<Button>("btnProcess").Enabled);
            // The Process button starts disabled, and only this handler enables it.
            Click("btnBrowse_Click");
            Assert.True(Control<Button>("btnProcess").Enabled);
            Assert.Equal("Chat log folder selected.", Control<Label>("lblStatus").Text);
        }

        [Fact]
        public void Process_WritesOneTsvPerFolderAndSkipsPublicAndBadFiles()
        {
            // The tree holds a layout '0' file in a subfolder, a layout '1' file at the root, a
            // public file, a file with a broken header and a folder with no files.
            string sub = Path.Combine(root, "alice"), empty = Path.Combine(root, "empty");
            Directory.CreateDirectory(sub);
            Directory.CreateDirectory(empty);
            File.WriteAllBytes(Path.Combine(sub, "chathistory_7_9.dat"), ChatFile('0', TwoMessageRecord("Hello\nyou", "World")));
            File.WriteAllBytes(Path.Combine(root, "chathistory_7_8.dat"), ChatFile('1', NamedRecord("bob", "carol", "Hi there")));
            File.WriteAllBytes(Path.Combine(root, "chathistory_public.dat"), ChatFile('0', TwoMessageRecord("public", "x")));
            byte[] bad = ChatFile('0', TwoMessageRecord("never", "seen"));
            // Breaks the leading bytes of the header so the file is rejected.
            bad[0] = 0;
            File.WriteAllBytes(Path.Combine(root, "broken.dat"), bad);

            Process();

            var top = Rows(root);
            Assert.Single(top);
            // The columns are number, date, time, sender id, sender name, receiver id, receiver
            // name, message and file name.
            Assert.Equal(new[] { "1", "2010-03-04", "12:34:56", "7", "bob", "9", "carol", "Hi there", "chathistory_7_8.dat" }, top[0]);
            var second = Rows(sub);
            Assert.Equal(2, second.Length);
            // Layout '0' carries no names, so both come out as "unknown", and the newline in the
            // message becomes a space; numbering goes on from the root folder's 1.
            Assert.Equal(new[] { "2", "2010-03-04", "12:34:56", "7", "unknown", "9", "unknown", "Hello you", "chathistory_7_9.dat" }, second[0]);
            Assert.Equal("World", second[1][7]);
            // Both messages of the one record share the number 2.
            Assert.Equal("2", second[1][0]);
            // The run removes a folder that gave no rows.
            Assert.False(Directory.Exists(empty));
            // The public and broken files are left out of both counts.
            Assert.Equal("Processed 2 chat messages in 2 chat log files.", Control<Label>("lblStatus").Text);
            // This title is collected by the closer when the run shows its box.
            Assert.Contains("GigaView 1.2", dialogs);
            Assert.False(Control<Button>("btnProcess").Enabled);
        }

        [Fact]
        public void Process_KeepsAccentedNamesAndText()
        {
            File.WriteAllBytes(Path.Combine(root, "chathistory_7_8.dat"), ChatFile('1', NamedRecord("Zoë", "José", "Grüße")));
            Process();
            var row = Rows(root)[0];
            Assert.Equal(new[] { "Zoë", "José", "Grüße" }, new[] { row[4], row[6], row[7] });
        }

        [Fact]
        public void Process_GoesOnPastAFolderThatVanishesMidRun()
        {
            // The folder is removed while the run waits on its first box, after the walk listed it.
            string gone = Path.Combine(root, "gone"), kept = Path.Combine(root, "kept");
            Directory.CreateDirectory(gone);
            Directory.CreateDirectory(kept);
            File.WriteAllBytes(Path.Combine(kept, "chathistory_7_8.dat"), ChatFile('1', NamedRecord("bob", "carol", "Hi")));
            closer.Tick += (s, e) => { if (dialogs.Count > 0 && Directory.Exists(gone)) Directory.Delete(gone); };

            Process();

            // The run must go past the deleted folder and still write and count the kept one.
            Assert.Equal("Hi", Rows(kept)[0][7]);
            Assert.Equal("Processed 1 chat messages in 1 chat log files.", Control<Label>("lblStatus").Text);
        }

        [Fact]
        public void LongMonthRadio_ChangesDateColumn()
        {
            File.WriteAllBytes(Path.Combine(root, "chathistory_7_8.dat"), ChatFile('1', NamedRecord("bob", "carol", "Hi")));
            form.Show();
            Control<RadioButton>("radioLongMonth").Checked = true;
            Process();
            // With the invariant culture set in the constructor, the month abbreviation is
            // English.
            Assert.Equal("2010-Mar-04", Rows(root)[0][1]);

            Control<RadioButton>("radioShortMonth").Checked = true;
            // The second run writes over the root file, so the date column follows the newly
            // chosen format.
            Process();
            Assert.Equal("2010-03-04", Rows(root)[0][1]);
        }
    }
}
