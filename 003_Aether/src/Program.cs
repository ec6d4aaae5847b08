/*
 * Entry point that starts the Windows Forms message loop with a MainForm opened on the path given
 * on the command line, if any.
 */
using System;
using System.Windows.Forms;

namespace Aether
{
    static class Program
    {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            string file = string.Empty;
            if (args.Length > 0)
            {
                // Arguments are rejoined with single spaces, so an unquoted path split by the
                // shell is rebuilt, e.g. "C:\My" and "Map.cfg" give "C:\My Map.cfg"; with no
                // arguments MainForm gets an empty string.
                file = args[0];
                for (int i = 1; i < args.Length; i++)
                    file += " " + args[i];
            }
            Application.Run(new MainForm(file));
        }
    }
}
