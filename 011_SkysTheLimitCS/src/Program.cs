using System;
using System.Windows.Forms;

namespace SkysTheLimitCS
{
    static class Program
    {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            // The Main constructor reads path.ini and the settings file before the window shows.
            Application.Run(new Main());
        }
    }
}
