using System;
using System.ComponentModel;
using System.Data;
using System.Text;
using System.Windows.Forms;
using System.IO;
using System.Reflection;

namespace GigaView
{
    public partial class GigaView : Form
    {
        /// <summary>
        /// Set only by the folder dialog. It stays null until a folder is picked, which is why
        /// Process starts disabled.
        /// </summary>
        private static String chatFolderName = null;
        private static String outfile = null;
        /// <summary>
        /// FileCount and ChatCount are never reset in this class, so a second Process run keeps
        /// adding to the status totals and to the Record column numbering.
        /// </summary>
        private static int FileCount = 0;
        private static int ChatCount = 0;
        private static int loop = 0;

        /// <summary>
        /// The tab inside each pattern splits date and time into two TSV columns, matching the Date
        /// and Time headers. This pattern prints "2010-Mar-04", then a tab, then "12:34:56". MMM
        /// follows the current culture's month abbreviations.
        /// </summary>
        private static string formatL = "yyyy-MMM-dd\tHH:mm:ss";
        /// <summary>
        /// Prints "2010-03-04", then a tab, then "12:34:56". This sorts in date order even as plain
        /// text.
        /// </summary>
        private static string formatS = "yyyy-MM-dd\tHH:mm:ss";
        /// <summary>
        /// Starts on the short pattern to agree with radioShortMonth being checked in the designer.
        /// </summary>
        private static string format = formatS;

        //Process
        private static int Result = 0;
        /// <summary>
        /// Per-record decode state. The record loop clears these at the start of each record, so
        /// nothing carries over into the next row.
        /// </summary>
        private static String Message = null;
        private static String Message2 = null;
        private static String SwitchData = null;
        private static int DataType = 0;
        private static Boolean eof = false;
        private static Boolean eor = false;

        private static Boolean debug = false;
        /// <summary>
        /// Names and messages keep the first byte of each two-byte character, which for characters
        /// up to U+00FF is their ISO-8859-1 code.
        /// </summary>
        private static readonly Encoding latin1 = Encoding.GetEncoding("iso-8859-1");

        public GigaView()
        {
            this.InitializeComponent();
            // Process stays off until a folder is chosen, because chatFolderName is still null.
            btnProcess.Enabled = false;
            lblStatus.Text = "Please select a chat log folder...";

        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            Application.Exit();
        }

        private void btnProcess_Click(object sender, EventArgs e)
        {
            System.IO.DirectoryInfo myDir = new DirectoryInfo(chatFolderName);

            string directory = chatFolderName.Substring(0, chatFolderName.LastIndexOf(Path.DirectorySeparatorChar));
            WalkDirectoryTree(myDir);
            lblStatus.Text = "Processed " + ChatCount + " chat messages in " + FileCount + " chat log files.";
            // Disabled again afterwards, so another run needs a fresh Browse.
            btnProcess.Enabled = false;
            progressBar.Value = 0;
            progressBar.Enabled = false;
        }

        private void btnBrowse_Click(object sender, EventArgs e)
        {
            //Select the chat log folder
            FolderBrowserDialog fbd = new FolderBrowserDialog();
            fbd.Description = "Select the GigaTribe chat log folder";
            // Opens the dialog in the folder holding the executable.
            fbd.SelectedPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location); ;

            if (fbd.ShowDialog() == DialogResult.OK)
            {
                if (fbd.SelectedPath != "")
                {
                    chatFolderName = fbd.SelectedPath.ToString();
                }
                btnProcess.Enabled = true;
                lblStatus.Text = "Chat log folder selected.";
            }

        }


/// <summary>
/// Writes one TSV into every folder that holds .dat logs, then recurses into subfolders.
/// </summary>
void WalkDirectoryTree(System.IO.DirectoryInfo root)
{
    System.IO.FileInfo[] files = null;
    System.IO.DirectoryInfo[] subDirs = null;


    // First, process all the files directly under this folder
    try
    {
        // If listing is refused or the folder has vanished, files stays null. Only this folder's
        // logs are skipped; its subfolders are still walked below where they can be listed.
        files = root.GetFiles("*.dat");
    }
    // This is thrown if even one of the files requires permissions greater
    // than the application provides.
    catch (UnauthorizedAccessException e)
    {
    }
    catch (System.IO.DirectoryNotFoundException e)
    {
    }

 
    // GetFiles returns an empty array, not null, when nothing matches. An empty folder still
    // enters here but gets no header and no rows.
    if (files != null)
    {
        outfile = "Gigatribe Chat History.tsv";
        // The bar is rescaled for each folder, so it shows progress within the current folder
        // only.
        progressBar.Maximum = files.Length;
        progressBar.Value = 0;
        progressBar.Enabled = true;

        //Add Column Names on to the outfile
        foreach (System.IO.FileInfo Header in files)
        {
            // The loop runs at most once. It only serves to write the header when the folder has
            // at least one log. CreateText truncates any TSV left from an earlier run.
            System.IO.FileInfo SwOF = new System.IO.FileInfo(Header.DirectoryName + "\\" + outfile);
            System.IO.StreamWriter w = SwOF.CreateText();
            w.Write("Record   \tDate \tTime \tSender ID \tSender \tReciver ID \tReceiver \tMessage \tLog File Name\r\n");
            w.Close();
            break;
        }

        foreach (System.IO.FileInfo CONFile in files)
        {
            try
            {

                if (debug) break;
                if (CONFile.Name == "chathistory_public.dat") continue; //skip public channel

                System.IO.FileInfo robfile = new System.IO.FileInfo(CONFile.FullName);
                // FileShare.None keeps other processes from opening the log while it is read.
                System.IO.FileStream buffer = robfile.Open(System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.None);
                System.IO.FileInfo FileOut = new System.IO.FileInfo(CONFile.DirectoryName + "\\" + outfile);
                // Each log reopens the TSV for appending, so its rows land after the header and
                // after the rows of earlier logs.
                System.IO.StreamWriter SwOF = FileOut.AppendText();

                // Part of the file name is Sender id, then receiver id
                int LastBackSlash = CONFile.FullName.LastIndexOf(Path.DirectorySeparatorChar);
                int SenderIDFirstUnderScore = CONFile.FullName.IndexOf("_", 0);
                int ReceiverIDUnderScore = CONFile.FullName.IndexOf("_", SenderIDFirstUnderScore + 1);
                int ReceiverIDDot = CONFile.FullName.IndexOf(".", ReceiverIDUnderScore + 1);
                // The bare file name is written as the last column of every row.
                String FileName = CONFile.FullName.Substring(LastBackSlash + 1, CONFile.FullName.Length - LastBackSlash - 1);
                
                //Process
                int intSenderID = 0;
                int intReceiverID = 0;
                String strSenderName = null;
                String strReceiverName = null;

                Byte[] cFileHeader = new Byte[6];
                buffer.Read(cFileHeader, 0, 6);
                // All six leading bytes must match exactly. Otherwise the file is closed and
                // skipped, with no rows written and FileCount left unchanged.
                if (!(cFileHeader[0] == 99) | !(cFileHeader[1] == 104) | !(cFileHeader[2] == 00) | !(cFileHeader[3] == 00) | !(cFileHeader[4] == 00) | !(cFileHeader[5] == 10))

                {
                    buffer.Close();
                    SwOF.Close();
                    if (debug) break;
                    continue;
                }

                int b = 0;

                // Data type (0 = message (No receiever name), 1 = message (With receiver name))
                // For the purposes of this task, the file type is either 0 or 1, other file types not decoded.
                buffer.Seek(15, SeekOrigin.Begin);
                // The byte at offset 15 selects the layout. Only DataType 1 reads the name blocks
                // below; 0 and 2 are parsed alike, without names.
                b = buffer.ReadByte();

                switch (b)
                {
                    case 48: //Original Type of file
                        DataType = 0;
                        break;

                    case 49:
                        DataType = 1;
                        break;

                    default:
                        DataType = 2;
                        break;
                        //Read the whole file even if we don't know how to msg
                }
                FileCount++;
                progressBar.Value = Math.Min(progressBar.Value + 1, progressBar.Maximum);
                // eof is static and is still true from the previous log, so it must be cleared
                // before this file's loop.
                eof = false;
                // The first record starts at offset 21.
                buffer.Seek(21, SeekOrigin.Begin);


                do          // Process Chat Message record to end of file
                {
                    // The count is taken before decoding, so records that end in an unknown state
                    // still get a number and a row.
                    ChatCount++;
                    eor = false;    // reset end of record
                    b = 0;
                    Message = null; // Reset message to null
                    Message2 = null;



                    Byte[] nbytejuldate = new Byte[4];
                    Byte[] nbytejulmillisecs = new Byte[4];

                    // Both values are stored big-endian.
                    buffer.Read(nbytejuldate, 0, 4);        // Get Julian Date
                    buffer.Read(nbytejulmillisecs, 0, 4);   // Get Milliseconds since midnight and convert to Date/Time object

                    //Big Endian <-> Little Endian
                    if (BitConverter.IsLittleEndian)
                    {
                        Array.Reverse(nbytejuldate);
                        Array.Reverse(nbytejulmillisecs);
                    }

                    int JulianDate = BitConverter.ToInt32(nbytejuldate, 0);
                    int MidnightMilliSecs = BitConverter.ToInt32(nbytejulmillisecs, 0);

                    // For example, day number 2455260 with 45296000 ms gives 2010-03-04 12:34:56.
                    DateTime dt = JulianToDateTime(JulianDate, MidnightMilliSecs);
                    if (debug) break;

                    // One byte separates the time from the sender id.
                    buffer.Seek(1, SeekOrigin.Current);
                    if (debug) break;

                    Byte[] nbyteF = new Byte[4];
                    buffer.Read(nbyteF, 0, 4);          // Currently 0=System 1,2 or 3=Friend, decoded from Sender ID
                    // Stored big-endian like the timestamp.
                    Array.Reverse(nbyteF);              // Get Currnet Sender ID
                    intSenderID = BitConverter.ToInt32(nbyteF, 0);

                    strSenderName = "unknown"; //default value if broken

                   
                    buffer.Seek(2, SeekOrigin.Current);

                    if (DataType == 1)   // If we are using Chathistory_Playersname files, then need to read Sender name
                    {
                        Byte[] nbytefirst = new Byte[2];            //Get Message lenght
                        short sfirstmsglen = 0;
                        buffer.Read(nbytefirst, 0, 2);              //Read 2 Bytes

                        b = buffer.ReadByte();         //Skip

                        Array.Reverse(nbytefirst);          //Convert Big Endian -> Little Endian
                        sfirstmsglen = BitConverter.ToInt16(nbytefirst, 0); //Lenght of Message

                        // The length counts bytes of two-byte characters, and only the first byte
                        // of each pair is kept. A length of 10 yields 5 bytes.
                        Byte[] cfirstname = new Byte[sfirstmsglen / 2];
                        for (int r = 0; r < sfirstmsglen / 2; r++) //Extract Message
                        {
                            buffer.Read(cfirstname, r, 1);
                            b = buffer.ReadByte();           //Unicode is 1 byte per char on alternate bytes
                        }
                        strSenderName = latin1.GetString(cfirstname);

                        // Three bytes lie between the name and the receiver id.
                        buffer.Seek(3, SeekOrigin.Current);    // Skip to the receiver ID
                        if (debug) break;
                    }
                    else
                    {
                        // Without a name block, both layouts now stand at the receiver id.
                        buffer.Seek(2, SeekOrigin.Current);
                    }

                    Byte[] nbyteT = new Byte[4];
                    buffer.Read(nbyteT, 0, 4);          // Currently 0=System 1,2 or 3=Friend
                    Array.Reverse(nbyteT);              // Get Receiver ID
                    intReceiverID = BitConverter.ToInt32(nbyteT, 0);

                    strReceiverName = "unknown"; //default value if broken

                    buffer.Seek(1, SeekOrigin.Current);

                    if (DataType == 1)   // If we are using Chathistory_Playersname files, then need to read Receiver name
                    {
                        // The receiver name block is preceded by five more bytes.
                        buffer.Seek(5, SeekOrigin.Current);


                        Byte[] nbyte2 = new Byte[2];            //Get Message lenght
                        short msglen2 = 0;
                        buffer.Read(nbyte2, 0, 2);              //Read 2 Bytes
                        b = buffer.ReadByte();         //Skip

                        Array.Reverse(nbyte2);          //Convert Big Endian -> Little Endian
                        msglen2 = BitConverter.ToInt16(nbyte2, 0); //Lenght of Message

                        Byte[] nhed2 = new Byte[msglen2 / 2];

                        for (int r = 0; r < msglen2 / 2; r++) //Extract Message
                        {
                            buffer.Read(nhed2, r, 1);
                            b = buffer.ReadByte();           //Unicode is 1 byte per char on alternate bytes
                        }
                        if (debug) break;

                        strReceiverName = latin1.GetString(nhed2);
                    }  

                    SwitchData = null;       // Debug info

                    // This marker decides the record layout: a run of 255 bytes, a 0, or anything
                    // else, which leaves the record undecoded.
                    b = buffer.ReadByte();          // Next is unknown byte!
                    switch (b)
                    {
                        case 255: // Padding bytes, their count tells the record type
                            // loop ends one higher than the number of 255 bytes, because the byte
                            // that stops the run is counted too. Three 255s give 4 and take the
                            // HTML path; four or more give 5 or more and take the message path.
                            loop = 1;
                            do
                            {
                                b = buffer.ReadByte();
                                loop++;
                            } while (b == 255);

                            if (loop <= 4) //HTML Message record design, no message in this record type
                            {
                                b = buffer.ReadByte();
                                SwitchData = "4xHTML";
                                Result = ProcessHTML(buffer);
                            }
                            if (loop >= 5) //Message record, no need to parse html
                            {
                                b = buffer.ReadByte();
                                Message = ProcessMessage(buffer);
                                SwitchData = "8xMessage";
                            }
                            break;

                        case 0:
                            if (debug) break;
                            Message = ProcessMessage(buffer);
                            SwitchData = "0xMessage";
                            break;

                        default:
                            //
                            // If we get here then we haven't found a way to decode the data yet, skip this record
                            // and try and resume processing chat records.
                            //
                            if (debug) break;
                            SwitchData = "Oopps1";
                            break;
                    }

                    // This and the next switch form a small state machine. Each reads the
                    // SwitchData label left by the previous step and sets the label for the next.
                    switch (SwitchData)
                    {
                        case "4xHTML":
                            if (debug) break;
                            b = buffer.ReadByte();  // Seems HTML records are padded with a 255, so need to skip this
                            Message = ProcessMessage(buffer);
                            SwitchData = "4xMessage";
                            break;

                        case "8xMessage":
                            // Skip the 12-byte trailer, then apply the same end-of-file test as at
                            // the bottom of the loop.
                            buffer.Seek(12, SeekOrigin.Current);
                            if ((buffer.Position >= buffer.Length) | ((buffer.Length - buffer.Position) < 20))
                            {
                                eof = true; // end of file
                            }
                            SwitchData = "NoMessage";
                            eor = true;
                            break;

                        case "0xMessage":
                            // This is to handle when the HTML Data statement missing 0x04+HTMLdata- 0x08
                            // Check if the next byte is to denote the next message record type by checking
                            // if pos-1 is zero length HTML data
                            b = buffer.ReadByte();  // Message records seems to have a 8x padding for 5+ records
                            // After one skipped byte, a zero here marks a second message inside
                            // the same record.
                            b = buffer.ReadByte();  // Get next anchor

                            if (b == 0)             // We have alot of 0's, this might be a second message in a 0x8 record
                            {
                                buffer.Seek(3, SeekOrigin.Current);    // Skip 
                                SwitchData = "7xMess2";
                                if (debug) break;
                                Message2 = ProcessMessage(buffer);
                                
                            }
                            else if (eof == false)   // if not eof, assume HTML Data with zero records
                            {
                                // Step back so ProcessHTML reads its length starting with the byte
                                // just read.
                                buffer.Seek(-1, SeekOrigin.Current);
                                SwitchData = "00xHTML";
                                if (debug) break;
                                Result = ProcessHTML(buffer);
                            }
                            break;

                        default:
                            //
                            // If we get here then we haven't found a way to decode the data yet, skip this record
                            // and try and resume processing chat records.
                            //
                            if (debug) break;
                            SwitchData = "Oopps2";
                            break;

                    }

                    switch (SwitchData)
                    {
                        case "4xMessage":   // Decoded 4xHTML so must have message
                            if (debug) break;
                            buffer.Seek(12, SeekOrigin.Current);
                            SwitchData = "4xeor";
                            eor = true;
                            break;

                        case "NoMessage":   // *** Handles no message cases ![] etc
                            // This next bit is to handle a problem with special characters not written to file
                            // the record is 12 bytes shorter, so we just need to remove the 4xHTML padding byte
                            SwitchData = "8xeor";
                            eor = true;
                            if (debug) break;
                            break;

                        case "7xMess2":
                            buffer.Seek(12, SeekOrigin.Current); //Skip to next 0x08 bit
                            SwitchData = "7xeor";
                            eor = true;
                            if (debug) break;
                            break;

                        case "00xHTML":       // 00 00 xx These records have a 0 lenght 0x04 record so have to remove the padding 0xFF

                            b = buffer.ReadByte();
                            // A 255 here means the HTML block was empty, and 15 bytes then lead to
                            // the next record.
                            if (b == 255)               // Message record seems to have a (FF) for 5+ records
                            {
                                buffer.Seek(15, SeekOrigin.Current);  // Skip to next 0x08 bit
                                SwitchData = "00x4xeor";
                                eor = true;
                                if (debug) break;
                                break;
                                //if no (FF) then v. rare; no HTML data and no chat message i.e. no message or anonymous
                            }
                            // Without the 255, the text that follows is taken as the second
                            // message.
                            Message2 = ProcessMessage(buffer);
                            buffer.Seek(12, SeekOrigin.Current);
                            eor = true;

                            break;

                        default:
                            //
                            // If we get here then we haven't found a way to decode the data yet, skip this record
                            // and try and resume processing chat records.
                            //
                            if (debug) break;
                            SwitchData = "Oopps3";
                            break;

                    }

                    // Column order matches the header. A null Message concatenates as an empty
                    // string, so undecoded records still produce a row with an empty message
                    // column.
                    SwOF.Write(ChatCount + "\t" + dt.ToString(format) + "\t" + intSenderID + "\t" + strSenderName + "\t" + intReceiverID + "\t" + strReceiverName + "\t" + Message + "\t" + FileName + "\r\n");

                    if (Message2 != null)
                    {
                        // The second message reuses the same record number, date and parties.
                        SwOF.Write(ChatCount + "\t" + dt.ToString(format) + "\t" + intSenderID + "\t" + strSenderName + "\t" + intReceiverID + "\t" + strReceiverName + "\t" + Message2 + "\t" + FileName + "\r\n");
                    }

                   
                    if (debug) break;
                    if (debug & (Message2 != null) ) break;

                
                    // A tail shorter than 20 bytes is not parsed as a record, so the loop ends.
                    if ((buffer.Position >= buffer.Length) | ((buffer.Length - buffer.Position) < 20))
                    {
                        eof = true; // end of file
                    }

                } while (eof == false);

          
                buffer.Close();
                SwOF.Close();

            }
            catch (System.IO.FileNotFoundException)
            {
            }
            catch (System.IO.DirectoryNotFoundException)
            {

            }
        }

        // Now find all the subdirectories under this directory.
        try
        {
            subDirs = root.GetDirectories();
        }
        catch (UnauthorizedAccessException)
        {
            subDirs = new System.IO.DirectoryInfo[0];
        }
        catch (System.IO.DirectoryNotFoundException)
        {
            subDirs = new System.IO.DirectoryInfo[0];
        }
        // Subfolders are walked after this folder's logs are written, depth first.
        foreach (System.IO.DirectoryInfo dirInfo in subDirs)
        {
            // Resursive call for each subdirectory.
            WalkDirectoryTree(dirInfo);
            //delete the dir if its empty
            try
            {
                FileInfo[] diFiles = dirInfo.GetFiles();
                // Delete() without the recursive flag throws on a folder that still has
                // subfolders. That is swallowed, so only folders with neither files nor subfolders
                // are removed.
                if (diFiles.Length == 0)
                {
                    dirInfo.Delete();

                }
            }
            catch { }
            
        }
        System.Windows.Forms.MessageBox.Show("All chatlogs processed.", "GigaView 1.2", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
    }
}

/// <summary>
/// Skips an HTML block: a two-byte big-endian length, one skipped byte, then a byte that must equal
/// 60. Returns 0 when the block was skipped, or -1 when that byte differs, in which case only those
/// four bytes are consumed.
/// </summary>
private int ProcessHTML(FileStream Source)
{
    int b = 0;
    Byte[] nbytefirst = new Byte[2];        //Get Message lenght
    short sfirstmsglen = 0;
    Source.Read(nbytefirst, 0, 2);          //Read 2 Bytes
    Array.Reverse(nbytefirst);              //Convert Big Endian -> Little Endian
    sfirstmsglen = BitConverter.ToInt16(nbytefirst, 0); //Lenght of Message

    int d = Source.ReadByte();         //Skip Null
    d = Source.ReadByte();             //Skip 60

    if (d == 60)
    {
        Source.Seek(sfirstmsglen - 1, SeekOrigin.Current); //Skip HTML message databyte
    }

    else // Found at least 00 00 xx 04 00 3C 00 3C
    {
        b = -1; // No html found
    }

    return b;
}

/// <summary>
/// Reads a two-byte big-endian length, skips one byte, then takes length / 2 characters, keeping
/// the first byte of each pair. The stream is left just after the text. A length of 0 gives an
/// empty string after three bytes.
/// </summary>
private String ProcessMessage(FileStream Source)
{
    String scmessage = null;            //Message string
    int junk = 0;
    Byte[] nbmsglen = new Byte[2];      //Get Message lenght
    short cmsglen = 0;
    Source.Read(nbmsglen, 0, 2);            //Read 2 Bytes
    Array.Reverse(nbmsglen);                //Convert Big Endian -> Little Endian
    cmsglen = BitConverter.ToInt16(nbmsglen, 0); //Lenght of Message

    junk = Source.ReadByte();               //Skip 08

    // A length of 12 gives 6 characters and consumes 12 bytes.
    Byte[] cmessage = new Byte[cmsglen / 2];
    for (int i = 0; i < cmsglen / 2; i++)   //Extract Message
    {                                       //line feeds are converted to a space to keep the TSV layout


        Source.Read(cmessage, i, 1);
        if (cmessage[i] == 10) cmessage[i] = 32;
        junk = Source.ReadByte();            //Unicode is 1 byte per char on alternate bytes
    }

    scmessage = latin1.GetString(cmessage);
    if (debug) return scmessage;

    return scmessage;
}

/// <summary>
/// Converts a Julian day number to a calendar date, and milliseconds since midnight to a time of
/// day. Any invalid result returns DateTime(0).
/// </summary>
private DateTime JulianToDateTime(int JulianDate, int MidnightMilliSecs)

    {
        double A, B, C, D, E, F, G, H, I, J, K, L;
        int hour, minute, seconds;

        //Convert Julian to Gregorian calendar date
        try
        {
            // JulianDate is whole, so A equals it. For 2455260: B 16, C 4, E 2456797, F 6726, H 4,
            // J 4, K 3, L 2010, giving 2010-03-04.
            A = Math.Floor(JulianDate + 0.5);
            B = Math.Floor((A - 1867216.25) / 36524.25);
            C = Math.Floor(B / 4);
            D = Math.Floor(A + 1 + B - C);
            E = Math.Floor(D + 1524);
            F = Math.Floor((E - 122.1) / 365.25);
            G = Math.Floor(365.25 * F);
            H = Math.Floor((E - G) / 30.6001);
            I = Math.Floor(30.6001 * H);
            J = (E - G - I);

            // K is the month. An H of 14 or 15 maps to January or February; otherwise the month is
            // H - 1.
            if (((H - 13) <= 12) && ((H - 13) > 0)) K = (H - 13); else K = (H - 1);
            // January and February fall in the following year of the March-based count, hence 4715
            // instead of 4716.
            if ((K == 1) || (K == 2)) L = F - 4715; else L = F - 4716;

            //Convert MidnightMilliSecs into H:M:S (days aren't interesting)
            hour = TimeSpan.FromMilliseconds(MidnightMilliSecs).Hours; //H
            // Whole days and the millisecond part are dropped. For example, 45296000 ms gives
            // 12:34:56.
            minute = TimeSpan.FromMilliseconds(MidnightMilliSecs).Minutes; //M
            seconds = TimeSpan.FromMilliseconds(MidnightMilliSecs).Seconds;

            DateTime dtr = new DateTime((int)L, (int)K, (int)J, hour, minute, seconds);
            return dtr;
        }

        //Catching various exceptions as the bytes may be wrong!
        catch (ArgumentOutOfRangeException e)
        {
            // DateTime(0) is 0001-01-01 00:00:00, so a bad timestamp still shows up as a row with
            // that date.
            DateTime dtr = new DateTime(0);
            return dtr;
        }
        catch (Exception e)
        {
            DateTime dtr = new DateTime(0);
            return dtr;
        }
    }

    private void radioShortMonth_CheckedChanged(object sender, EventArgs e)
    {
        format = formatS;
    }

    private void radioLongMonth_CheckedChanged(object sender, EventArgs e)
    {
        format = formatL;
    }

    private void btnAbout_Click(object sender, EventArgs e)
    {
        About about = new About();
        about.ShowDialog();
    }

}
}
