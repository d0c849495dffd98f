namespace FragView.Properties
{
    /// <summary>
    /// The toolbar bitmaps the designer takes from Properties\Resources.resx.
    /// </summary>
    internal class Resources
    {
        private static System.Resources.ResourceManager resourceMan;

        internal static System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                {
                    resourceMan = new System.Resources.ResourceManager("FragView.Properties.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }

        internal static System.Drawing.Bitmap openfolderHS { get { return (System.Drawing.Bitmap)ResourceManager.GetObject("openfolderHS"); } }
        internal static System.Drawing.Bitmap Refresh { get { return (System.Drawing.Bitmap)ResourceManager.GetObject("Refresh"); } }
        internal static System.Drawing.Bitmap help2 { get { return (System.Drawing.Bitmap)ResourceManager.GetObject("help2"); } }
        internal static System.Drawing.Bitmap photo_scenery { get { return (System.Drawing.Bitmap)ResourceManager.GetObject("photo_scenery"); } }
        internal static System.Drawing.Bitmap edit { get { return (System.Drawing.Bitmap)ResourceManager.GetObject("edit"); } }
    }
}
