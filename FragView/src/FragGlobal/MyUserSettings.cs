/*
 * Persists per-user window placement, a splitter size, two folder paths and two flags through the
 * .NET ApplicationSettingsBase store. Each property reads or writes the base indexer under a
 * string key that must match the property name exactly, and casts the stored object back to its
 * type. The attributes mark every value as user-scoped and supply the default used when nothing
 * has been saved. Changes stay in memory until Save is called on the instance.
 */
using System.Drawing;
using System.Configuration;

namespace FragGlobal
{
    public class MyUserSettings : ApplicationSettingsBase
    {
        /// <summary>
        /// The default string is converted to a Point, so "250, 100" gives X 250 and Y 100.
        /// </summary>
        [UserScopedSetting()]
        [DefaultSettingValueAttribute("250, 100")]
        public Point AppLocation
        {
            get { return ((Point)(this["AppLocation"])); }
            set { this["AppLocation"] = value; }
        }

        /// <summary>
        /// Converted the same way into a Size, so the default is width 1010 and height 750.
        /// </summary>
        [DefaultSettingValueAttribute("1010, 750")]
        [UserScopedSetting()]
        public System.Drawing.Size AppSize
        {
           get { return ((Size)(this["AppSize"])); }
           set { this["AppSize"] = value; }
        }

        [DefaultSettingValueAttribute("196")]
        [UserScopedSetting()]
        public int SplitSize
        {
            get { return ((int)(this["SplitSize"])); }
            set { this["SplitSize"] = value; }
        }

        [UserScopedSetting()]
        [DefaultSettingValueAttribute("c:\\")]
        public string openFolder
        {
            get { return ((string)(this["openFolder"])); }
            set { this["openFolder"] = value; }
        }

        [DefaultSettingValueAttribute("c:\\")]
        [UserScopedSetting()]
        public string SaveFolder
        {
            get { return ((string)(this["SaveFolder"])); }
            set { this["SaveFolder"] = value; }
        }

        [DefaultSettingValueAttribute("true")]
        [UserScopedSetting()]
        public bool feedback
        {
            get { return ((bool)(this["feedback"])); }
            set { this["feedback"] = value; }
        }

        [DefaultSettingValueAttribute("true")]
        [UserScopedSetting()]
        public bool fullapp
        {
            get { return ((bool)(this["fullapp"])); }
            set { this["fullapp"] = value; }
        }

    }
}
