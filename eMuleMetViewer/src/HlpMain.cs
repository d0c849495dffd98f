/*
 * Keeps the command line, which Main stores, and one CSettings object that the rest of the program
 * reads and changes. Initialize replaces that object with defaults and then applies each
 * recognised line of the settings file. Cleanup writes every setting back as one line in the same
 * format, with enum values written by name, so the next Initialize can parse what it saved.
 * Settings holds defaults until Initialize runs.
 */
using System;
using System.IO;

namespace eMuleMetViewer
{
    /// <summary>
    /// Program-wide state: the command line and the settings, which are kept from one run to the
    /// next as "Name=Value" lines in Settings.txt under the user's application data folder.
    /// </summary>
    static class HlpMain
    {
        // Each enum's order matches its combo box in formSettings.Designer.cs.
        public enum EEncoding       { ANSI, ASCII, UTF7, UTF8, UTF32, Unicode, UnicodeBE }
        public enum ECellSeparator  { Semicolon, Comma, Colon, Tabulator, Space, Pipe }
        public enum EStringBoundary { DoubleQuote, SingleQuote }

        /// <summary>
        /// CSV export options; these field initialisers are the values used when the file has no
        /// line for them.
        /// </summary>
        public class CExportCsv
        {
            public EEncoding       Encoding           = EEncoding.UTF8;
            public ECellSeparator  CellSeparator      = ECellSeparator.Semicolon;
            public EStringBoundary StringBoundary     = EStringBoundary.DoubleQuote;
            public Int32           DateTimeFormat     = 0;
            public String          DateTimeUserFormat = "yyyy-MM-dd HH:mm:ss";
        }

        public class CSettings
        {
            public Boolean    DateTimeAsLocalTime = true;
            public CExportCsv ExportCsv           = new CExportCsv();
        }

        /// <summary>
        /// An empty array rather than null, so code can read it even before Main stores the real
        /// arguments.
        /// </summary>
        public static String[]  CmdLineArgs = new String[0];
        public static CSettings Settings    = new CSettings();

        static String SettingsFile
        {
            // The ApplicationData folder, then an eMuleMetViewer subfolder, then Settings.txt;
            // Cleanup creates the subfolder when it is missing.
            get { return Path.Combine(Path.Combine(Environment.GetFolderPath(
                      Environment.SpecialFolder.ApplicationData), "eMuleMetViewer"), "Settings.txt"); }
        }

        /// <summary>Loads the saved settings; a missing or unreadable file keeps the defaults.</summary>
        public static void Initialize()
        {
            // A fresh object comes first, so a setting absent from the file gets its default and
            // not a value left from an earlier call.
            Settings = new CSettings();
            // A missing file or folder raises an IOException subclass (FileNotFoundException,
            // DirectoryNotFoundException), so it, like a denied read, leaves the defaults in
            // place.
            try
              { foreach (String sLine in File.ReadAllLines(SettingsFile))
                  { Int32 i = sLine.IndexOf('=');
                    // Lines without '=' are skipped, and the split is at the first '=', so
                    // 'DateTimeUserFormat=a=b' gives the value 'a=b'. An unknown name matches no
                    // case and is ignored, and a name given twice keeps its last value.
                    if (i < 0) continue;
                    String sValue = sLine.Substring(i + 1);
                    switch (sLine.Substring(0, i))
                      { case "DateTimeAsLocalTime": Settings.DateTimeAsLocalTime = Boolean.Parse(sValue); break;
                        case "Encoding":            Settings.ExportCsv.Encoding = (EEncoding)Enum.Parse(typeof(EEncoding), sValue); break;
                        case "CellSeparator":       Settings.ExportCsv.CellSeparator = (ECellSeparator)Enum.Parse(typeof(ECellSeparator), sValue); break;
                        case "StringBoundary":      Settings.ExportCsv.StringBoundary = (EStringBoundary)Enum.Parse(typeof(EStringBoundary), sValue); break;
                        case "DateTimeFormat":      Settings.ExportCsv.DateTimeFormat = Int32.Parse(sValue); break;
                        case "DateTimeUserFormat":  Settings.ExportCsv.DateTimeUserFormat = sValue; break; } } }
            catch (IOException) { }
            catch (UnauthorizedAccessException) { }
        }

        /// <summary>Saves the settings for the next run.</summary>
        public static void Cleanup()
        {
            // CreateDirectory does nothing if the folder exists and makes it on the first save;
            // the file is then overwritten whole.
            Directory.CreateDirectory(Path.GetDirectoryName(SettingsFile));
            File.WriteAllLines(SettingsFile, new String[] {
                "DateTimeAsLocalTime=" + Settings.DateTimeAsLocalTime,
                "Encoding="            + Settings.ExportCsv.Encoding,
                "CellSeparator="       + Settings.ExportCsv.CellSeparator,
                "StringBoundary="      + Settings.ExportCsv.StringBoundary,
                "DateTimeFormat="      + Settings.ExportCsv.DateTimeFormat,
                "DateTimeUserFormat="  + Settings.ExportCsv.DateTimeUserFormat });
        }
    }
}
