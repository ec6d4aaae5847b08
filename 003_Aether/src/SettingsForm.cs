using System;
using System.IO;
using System.Windows.Forms;

using Aether.Settings;

namespace Aether
{
    /// <summary>
    /// The settings window: the HEK installation folder. A folder is taken only when it holds
    /// "data" and "tags" folders, or when the user lets SettingsManager.CheckKeyFolder make them.
    /// </summary>
    public partial class SettingsForm : Form
    {
        public SettingsForm()
        {
            InitializeComponent();
            hekFolderText.Text = SettingsManager.settings.hekFolder;
            folderBrowserDialog.SelectedPath = SettingsManager.settings.hekFolder;
        }

        private void BrowseHekFolder(object sender, EventArgs e)
        {
            if (folderBrowserDialog.ShowDialog() != DialogResult.OK)
            {
                return;
            }
            // The folder is joined to "data" and "tags" without a separator, so it ends with one.
            string folder = folderBrowserDialog.SelectedPath;
            if (!folder.EndsWith(Path.DirectorySeparatorChar.ToString()))
            {
                folder += Path.DirectorySeparatorChar;
            }
            if (SettingsManager.CheckKeyFolder(folder))
            {
                SettingsManager.settings.hekFolder = folder;
                hekFolderText.Text = folder;
            }
        }
    }
}
