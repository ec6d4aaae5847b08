/*
 * Starts the Windows Forms application only after confirming that four DLLs sit in the
 * application's startup folder. The checks run in a fixed order and stop at the first missing
 * file, which is named in an information box. The form does not open in that case, so a user
 * missing several files learns of them one run at a time.
 */
using System;
using System.Windows.Forms;
using System.IO;

namespace BSP_Tag_Converter_V2_5
{
    static class Program
    {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [STAThread]
        static void Main()
        {
            // Visual styles and text rendering must be set before any form or control is created,
            // which is why these calls come first.
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            if (!File.Exists(Application.StartupPath + "\\TagInterfaceV2.dll"))
            {
                MessageBox.Show("TagInterfaceV2.dll is missing. Place TagInterfaceV2.dll with the exe and re-run.", "Missing dll", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            else if (!File.Exists(Application.StartupPath + "\\BEDLLV2.dll"))
            {
                MessageBox.Show("BEDLLV2.dll is missing. Place BEDLLV2.dll with the exe and re-run.", "Missing dll", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            else if (!File.Exists(Application.StartupPath + "\\devil.dll"))
            {
                MessageBox.Show("devil.dll is missing. Place devil.dll with the exe and re-run.", "Missing dll", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            else if (!File.Exists(Application.StartupPath + "\\Devil.NET.dll"))
            {
                MessageBox.Show("Devil.NET.dll is missing. Place Devil.NET.dll with the exe and re-run.", "Missing dll", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            else
            {
                Application.Run(new MainForm());
            }
        }
    }
}
