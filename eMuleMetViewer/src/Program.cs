/*
 * Stores the command-line arguments in HlpMain before the main form is constructed, then runs
 * formMain with visual styles turned on.
 */
using System;
using System.Windows.Forms;

namespace eMuleMetViewer
{
    static class Program
    {
        [STAThread]
        static void Main(string[] args)
        {
            HlpMain.CmdLineArgs = args;
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new formMain());
        }
    }
}
