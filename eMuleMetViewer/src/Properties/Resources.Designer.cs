namespace eMuleMetViewer.Properties
{
    using System.Drawing;
    using System.Resources;

    /// <summary>The images of Properties/Resources.resx, the menu and toolbar icons.</summary>
    internal static class Resources
    {
        private static ResourceManager resourceMan;

        internal static ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                    resourceMan = new ResourceManager("eMuleMetViewer.Properties.Resources", typeof(Resources).Assembly);
                return resourceMan;
            }
        }

        private static Bitmap Get(string name) { return (Bitmap)ResourceManager.GetObject(name); }

        internal static Bitmap Open      { get { return Get("Open"); } }
        internal static Bitmap Export    { get { return Get("Export"); } }
        internal static Bitmap ExportSel { get { return Get("ExportSel"); } }
        internal static Bitmap Exit      { get { return Get("Exit"); } }
        internal static Bitmap Settings  { get { return Get("Settings"); } }
        internal static Bitmap Help      { get { return Get("Help"); } }
        internal static Bitmap Home      { get { return Get("Home"); } }
        internal static Bitmap EMail     { get { return Get("EMail"); } }
        internal static Bitmap Support   { get { return Get("Support"); } }
        internal static Bitmap About     { get { return Get("About"); } }
        internal static Bitmap Ok        { get { return Get("Ok"); } }
    }
}
