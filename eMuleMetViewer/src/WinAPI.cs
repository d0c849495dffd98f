/*
 * Declares the shell32 and user32 entry points used for dropped files: DragAcceptFiles registers a
 * window for WM_DROPFILES, DragQueryFile reads that message's handle, and DragFinish releases it.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;

namespace eMuleMetViewer
{
    /// <summary>The Windows calls formMain makes for drag and drop.</summary>
    static class WinAPI
    {
        public const int WM_DROPFILES = 0x0233;
        public const int MAX_PATH     = 260;

        [DllImport("shell32.dll")]
        public static extern void DragAcceptFiles(IntPtr hWnd, int fAccept);

        /// <summary>
        /// Bound to the ANSI export DragQueryFileA, so the StringBuilder is filled with names in
        /// the system code page.
        /// </summary>
        [DllImport("shell32.dll", EntryPoint = "DragQueryFileA", CharSet = CharSet.Ansi)]
        public static extern UInt32 DragQueryFile(IntPtr hDrop, UInt32 iFile, StringBuilder lpszFile, int cch);

        [DllImport("shell32.dll")]
        public static extern void DragFinish(IntPtr hDrop);

        [DllImport("user32.dll")]
        public static extern bool BringWindowToTop(IntPtr hWnd);
    }
}
