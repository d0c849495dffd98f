/*
 * Parses the file into a list of records held by the instance, each with its last-written time,
 * file hash and the tag values it recognises. ProcessFile drives the read, reports progress
 * through the status strip it is given, and calls ReadTag once per tag. ReadTag fills the record's
 * CRecordTags and passes the high half of the transferred byte count back through a ref, so
 * ProcessFile can combine it once all tags are read. Times are converted as they are read, using
 * pub_DateTimeAsLocalTime at that moment. After a load the accessors index that list, and the
 * return code with pub_LastErrorMessage tells how far the read got.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Windows.Forms;

namespace eMuleMetViewer
{
    /// <summary>
    /// Reads a known.met file (all little-endian): a header byte (0x0E, or 0x0F for the variant
    /// with 64-bit file sizes), a uint32 record count, then per record a uint32 time_t ("Last
    /// Written"), the 16-byte file hash, a uint16 count of 16-byte part hashes and the hashes, a
    /// uint32 tag count and the tags. A tag is a type byte, a uint16 name length and the name (a
    /// length of 1 makes the name byte the tag id), then the value by type: 1 a 16-byte hash, 2 a
    /// uint16 length and the string, 3 a uint32, 4 a float, 0x0B a uint64.
    /// </summary>
    public class eMuleKnownMetParser
    {
        /// <summary>
        /// Avail says which Values a tag actually set; an unset value keeps its default (null, 0 or
        /// DateTime.MinValue). RequestsTotal, RequestsAccepted and BytesTransferred have no flag
        /// and read 0 when no tag gave them.
        /// </summary>
        public class CRecordTags
        {
            public class CAvail
            {
                public Boolean FileName, FileSize, TemporaryFilename, LastPosted, LastShared, Priority,
                               Artist, Album, Title, LengthSeconds, Bitrate, Codec, FileType;
            }
            public class CValues
            {
                public String   FileName, TemporaryFilename, Artist, Album, Title, Codec, FileType;
                public UInt64   FileSize, BytesTransferred;
                public DateTime LastPosted, LastShared;
                public UInt32   Priority, LengthSeconds, Bitrate, RequestsTotal, RequestsAccepted;
            }
            public CAvail  Avail  = new CAvail();
            public CValues Values = new CValues();
        }

        /// <summary>
        /// One fully read record; Hash is the 16-byte file hash.
        /// </summary>
        class CRecord
        {
            public DateTime    LastWritten;
            public Byte[]      Hash;
            public CRecordTags Tags = new CRecordTags();
        }

        // Tag ids
        const Byte FT_FILENAME = 0x01, FT_FILESIZE = 0x02, FT_FILETYPE = 0x03, FT_PARTFILENAME = 0x12,
                   FT_ULPRIORITY = 0x19, FT_KADLASTPUBLISHKEY = 0x20, FT_LASTSHARED = 0x34,
                   FT_ATTRANSFERRED = 0x50, FT_ATREQUESTED = 0x51, FT_ATACCEPTED = 0x52,
                   FT_ATTRANSFERREDHI = 0x54, FT_MEDIA_ARTIST = 0xD0, FT_MEDIA_ALBUM = 0xD1,
                   FT_MEDIA_TITLE = 0xD2, FT_MEDIA_LENGTH = 0xD3, FT_MEDIA_BITRATE = 0xD4,
                   FT_MEDIA_CODEC = 0xD5;

        /// <summary>
        /// priv_RecordCount is the count the header claims, while priv_Records holds only records
        /// read completely, so after an error ListCount() can be smaller.
        /// </summary>
        List<CRecord> priv_Records     = new List<CRecord>();
        UInt32        priv_RecordCount = 0;

        /// <summary>
        /// Read at every conversion, so it has to be set before ProcessFile; changing it later does
        /// not alter times already loaded.
        /// </summary>
        public Boolean pub_DateTimeAsLocalTime = true;
        public String  pub_LastErrorMessage    = "";

        /// <summary>
        /// The indexed getters take 0 to ListCount() - 1; any other index makes the list throw
        /// ArgumentOutOfRangeException.
        /// </summary>
        public Int32       ListCount()                   { return priv_Records.Count; }
        public UInt32      GetRecordCount()              { return priv_RecordCount; }
        public CRecordTags GetRecordTags(Int32 i)        { return priv_Records[i].Tags; }
        public DateTime    GetRecordLastWritten(Int32 i) { return priv_Records[i].LastWritten; }

        public String GetFileHash(Int32 i)
        {
            // Gives the hash as uppercase hex without separators: bytes 0A FF become '0A-FF' and
            // then '0AFF', so 16 bytes give 32 characters.
            return BitConverter.ToString(priv_Records[i].Hash).Replace("-", "");
        }

        /// <summary>Upload priority names; an unknown code comes back as its number.</summary>
        public String PriorityToString(UInt32 iPriority)
        {
            // The codes are not in rank order: 4 is Very Low, below 0 (Low); any other value, such
            // as 7, comes back as '7'.
            switch (iPriority)
              { case 4: return "Very Low";
                case 0: return "Low";
                case 1: return "Normal";
                case 2: return "High";
                case 3: return "Release";
                case 5: return "Auto";
                default: return iPriority.ToString(); }
        }

        /// <summary>
        /// Loads sFileName in place of the last contents. Returns 0 on success, else 1 (file not
        /// readable), 2 (not a known.met), 3 (file cut short) or 4 (unknown tag type), with
        /// pub_LastErrorMessage set; records read before the error stay loaded.
        /// </summary>
        public Int32 ProcessFile(String sFileName, StatusStrip ss, ToolStripProgressBar pb, ToolStripStatusLabel lbl)
        {
            // Cleared before the file is opened, so even a failed open leaves nothing from the
            // previous load.
            priv_Records.Clear();
            priv_RecordCount     = 0;
            pub_LastErrorMessage = "";
            BinaryReader br;
            // Any exception while opening (missing file, denied access, bad path) becomes code 1
            // with its message.
            try   { br = new BinaryReader(File.OpenRead(sFileName)); }
            catch (Exception ex) { pub_LastErrorMessage = ex.Message; return 1; }
            // Disposing the reader closes the file on every return, including the early ones
            // inside the loop.
            using (br)
              try
                { Byte bHeader = br.ReadByte();
                  if (bHeader != 0x0E && bHeader != 0x0F)
                    { pub_LastErrorMessage = String.Format("Unknown header byte 0x{0:X2}: not a known.met file.", bHeader);
                      return 2; }
                  priv_RecordCount = br.ReadUInt32();
                  // The loop trusts the header count: if the file holds fewer records, a read runs
                  // past the end and the method returns 3. A count of 0 skips the loop, so the
                  // division below never sees zero.
                  for (UInt32 i = 0; i < priv_RecordCount; i++)
                    { if (i % 100 == 0)
                        { pb.Value = (Int32)(i * 100L / priv_RecordCount);
                          lbl.Text = "Reading record " + i.ToString("#,##0") + " out of a total of " +
                                     priv_RecordCount.ToString("#,##0");
                          // Repaints the strip at once, since the loop holds the UI thread and no
                          // paint messages are handled until it ends.
                          ss.Update(); }
                      CRecord rec = new CRecord();
                      rec.LastWritten = ToDateTime(br.ReadUInt32());
                      rec.Hash        = ReadBytes(br, 16);
                      // The part hashes are skipped; 16 * iParts is at most 16 * 65,535 bytes.
                      UInt16 iParts = br.ReadUInt16();
                      ReadBytes(br, 16 * iParts);
                      UInt32 iTags = br.ReadUInt32();
                      // Reset for each record, so a high half from one record is never added to
                      // the next.
                      UInt32 iTransferredHi = 0;
                      // An unknown tag type ends the load with 4; this record is dropped and the
                      // records before it stay.
                      for (UInt32 t = 0; t < iTags; t++)
                        if (!ReadTag(br, rec.Tags, ref iTransferredHi))
                            return 4;
                      // Added after all tags, so the low and high tags may come in either order: a
                      // low value of 16 with a high half of 2 gives 2 * 2^32 + 16.
                      rec.Tags.Values.BytesTransferred += (UInt64)iTransferredHi << 32;
                      priv_Records.Add(rec); }
                  return 0; }
              catch (EndOfStreamException)
                { pub_LastErrorMessage = "Unexpected end of file after " + priv_Records.Count.ToString("#,##0") +
                                         " records.";
                  // Only EndOfStreamException is turned into a code here, whether it comes from
                  // BinaryReader or from ReadBytes; the count in the message is the number of
                  // records fully read.
                  return 3; }
        }

        /// <summary>
        /// Reads one tag at the reader's position and always consumes its whole value, even for ids
        /// it does not keep, so the next tag starts in the right place; it returns false only for
        /// an unknown type.
        /// </summary>
        Boolean ReadTag(BinaryReader br, CRecordTags tags, ref UInt32 iTransferredHi)
        {
            Byte   bType = br.ReadByte();
            Byte[] name  = ReadBytes(br, br.ReadUInt16());
            // Only a one-byte name carries an id; longer or empty names get 0, which matches no
            // case below, so those tags are read and dropped.
            Byte   bId   = name.Length == 1 ? name[0] : (Byte)0;
            String sValue = null;
            UInt64 iValue = 0;
            switch (bType)
              { case 0x01: ReadBytes(br, 16); break;
                case 0x02: sValue = DecodeString(ReadBytes(br, br.ReadUInt16())); break;
                case 0x03: iValue = br.ReadUInt32(); break;
                case 0x04: br.ReadSingle(); break;
                case 0x0B: iValue = br.ReadUInt64(); break;
                default:
                    // The record number is 1-based: the record being read is not yet in the list,
                    // hence Count + 1.
                    pub_LastErrorMessage = String.Format("Unknown tag type 0x{0:X2} in record {1}.", bType,
                                                         priv_Records.Count + 1);
                    return false; }
            CRecordTags.CAvail  a = tags.Avail;
            CRecordTags.CValues v = tags.Values;
            // Ids are matched by the kind of value: string ids only with type 2, numeric ids only
            // with type 3 or 0x0B. A known id with the other kind of value changes nothing, and
            // neither does any tag of type 1 or 4.
            if (sValue != null)
                switch (bId)
                  { case FT_FILENAME:     v.FileName          = sValue; a.FileName          = true; break;
                    case FT_PARTFILENAME: v.TemporaryFilename = sValue; a.TemporaryFilename = true; break;
                    case FT_FILETYPE:     v.FileType          = sValue; a.FileType          = true; break;
                    case FT_MEDIA_ARTIST: v.Artist            = sValue; a.Artist            = true; break;
                    case FT_MEDIA_ALBUM:  v.Album             = sValue; a.Album             = true; break;
                    case FT_MEDIA_TITLE:  v.Title             = sValue; a.Title             = true; break;
                    case FT_MEDIA_CODEC:  v.Codec             = sValue; a.Codec             = true; break; }
            else if (bType == 0x03 || bType == 0x0B)
                switch (bId)
                  { case FT_FILESIZE:          v.FileSize         = iValue;             a.FileSize      = true; break;
                    case FT_KADLASTPUBLISHKEY: v.LastPosted       = ToDateTime(iValue); a.LastPosted    = true; break;
                    case FT_LASTSHARED:        v.LastShared       = ToDateTime(iValue); a.LastShared    = true; break;
                    // The UInt32 casts keep only the low 32 bits when the value came from a 0x0B
                    // tag.
                    case FT_ULPRIORITY:        v.Priority         = (UInt32)iValue;     a.Priority      = true; break;
                    case FT_MEDIA_LENGTH:      v.LengthSeconds    = (UInt32)iValue;     a.LengthSeconds = true; break;
                    case FT_MEDIA_BITRATE:     v.Bitrate          = (UInt32)iValue;     a.Bitrate       = true; break;
                    // These three set no Avail flag.
                    case FT_ATREQUESTED:       v.RequestsTotal    = (UInt32)iValue; break;
                    case FT_ATACCEPTED:        v.RequestsAccepted = (UInt32)iValue; break;
                    case FT_ATTRANSFERRED:     v.BytesTransferred = iValue; break;
                    // Held for ProcessFile, which shifts it into the upper 32 bits after the last
                    // tag.
                    case FT_ATTRANSFERREDHI:   iTransferredHi     = (UInt32)iValue; break; }
            return true;
        }

        /// <summary>
        /// BinaryReader.ReadBytes returns a shorter array at the end of the stream instead of
        /// throwing; this turns that into EndOfStreamException, so a cut-off file ends with code 3.
        /// </summary>
        static Byte[] ReadBytes(BinaryReader br, Int32 iCount)
        {
            Byte[] b = br.ReadBytes(iCount);
            if (b.Length < iCount) throw new EndOfStreamException();
            return b;
        }

        /// <summary>Strings are UTF-8, with or without a leading byte order mark.</summary>
        static String DecodeString(Byte[] b)
        {
            // Drops the three-byte UTF-8 byte order mark so it does not become a leading U+FEFF
            // character; bytes that are not valid UTF-8 decode to U+FFFD.
            if (b.Length >= 3 && b[0] == 0xEF && b[1] == 0xBB && b[2] == 0xBF)
                return Encoding.UTF8.GetString(b, 3, b.Length - 3);
            return Encoding.UTF8.GetString(b);
        }

        DateTime ToDateTime(UInt64 iTime)
        {
            // The value is Unix time, seconds since the epoch in UTC: 3,600 gives one hour after
            // it.
            DateTime dt = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(iTime);
            // ToLocalTime uses the current machine's time zone; otherwise the time stays in UTC.
            return pub_DateTimeAsLocalTime ? dt.ToLocalTime() : dt;
        }
    }
}
