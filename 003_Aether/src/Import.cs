/*
 * Opens a bitmap tag into one frame box per element of its Bitmaps block, all sharing one loaded
 * Project_Bitmap. Export and Save run directly on the form's thread. Import runs on a background
 * thread while the form's thread keeps pumping messages and refreshing the box's status. Loading
 * and every action report problems to ErrorHandler rather than throwing, and each action then
 * shows and clears that shared list so the next one starts empty.
 */
using System;
using System.Drawing;
using System.IO;
using System.Threading;
using System.Windows.Forms;

using Aether.ProjectClass;
using Aether.Settings;
using TagInterfaceV2;

namespace Aether
{
    /// <summary>
    /// The bitmap window: one BitmapGroupBox per frame of the bitmap tag. A frame's Export button
    /// writes it to an image file, its Import button replaces it with an image file (at the frame's
    /// size, or at the size chosen in the resize view when "Resize on Import" is ticked), and Save
    /// writes the tag back to the tags folder.
    /// </summary>
    public partial class Import : Form
    {
        private TagReference bitmap;
        private Project_Bitmap currentBitmap;

        public Import(TagReference bitmap)
        {
            InitializeComponent();
            this.bitmap = bitmap;
            this.Text = Path.GetFileName(bitmap.Value) + ".bitmap";
            currentBitmap = new Project_Bitmap(bitmap);
            // The Project_Bitmap constructor reports failures to ErrorHandler instead of throwing;
            // when any occurred, no frame boxes are built and Save is disabled.
            if (ErrorHandler.ErrorsHaveOccured)
            {
                saveButton.Enabled = false;
                ErrorHandler.ShowErrors();
                ErrorHandler.ClearErrors();
                return;
            }
            for (int i = 0; i < currentBitmap.thisBitm.Bitmaps.Elements.Count; i++)
            {
                BitmapGroupBox box = new BitmapGroupBox(currentBitmap);
                box.Index = i;
                box.ResizeBitmap = SettingsManager.settings.bitmapImportResize;
                // box is declared inside the loop body, so each handler captures its own frame's
                // box rather than the last one.
                box.importButton.Click += delegate { ImportFrame(box); };
                box.exportButton.Click += delegate { ExportFrame(box); };
                framePanel.Controls.Add(box);
            }
        }

        private void ExportFrame(BitmapGroupBox box)
        {
            SaveFileDialog SFD = new SaveFileDialog();
            SFD.InitialDirectory = Path.GetDirectoryName(SettingsManager.settings.hekFolder + "data\\" + bitmap.Value);
            SFD.FileName = Path.GetFileName(bitmap.Value) + "_" + box.Index.ToString();
            // The entries follow SettingsObject.BitmapFormat, so the filter index gives the format.
            SFD.Filter = "DDS (*.dds)|*.dds|TGA (*.tga)|*.tga|TIF (*.tif)|*.tif|PNG (*.png)|*.png|BMP (*.bmp)|*.bmp|JPG (*.jpg)|*.jpg";
            SFD.FilterIndex = (int)SettingsManager.settings.bitmapFormat + 1;
            SFD.AddExtension = true;
            if (SFD.ShowDialog() == DialogResult.Cancel)
            {
                return;
            }
            currentBitmap.ExportBitmap(bitmap, box.Index, (SettingsObject.BitmapFormat)(SFD.FilterIndex - 1), SFD.FileName);
            ErrorHandler.ShowErrors();
            ErrorHandler.ClearErrors();
        }

        private void ImportFrame(BitmapGroupBox box)
        {
            OpenFileDialog OF = new OpenFileDialog();
            OF.InitialDirectory = Path.GetDirectoryName(SettingsManager.settings.hekFolder + "data\\" + bitmap.Value);
            OF.Filter = "Images (*.dds, *.tga, *.tif, *.png, *.bmp, *.jpg)|*.dds;*.tga;*.tif;*.png;*.bmp;*.jpg";
            if (OF.ShowDialog() == DialogResult.Cancel)
            {
                return;
            }
            // Stores the box's checkbox as the default that new boxes read in the constructor.
            SettingsManager.settings.bitmapImportResize = box.ResizeBitmap;
            Size size = box.BitmapSize;
            if (box.ResizeBitmap)
            {
                // The resize view's Continue button moves the frame on to Importing.
                box.CurrentStatus = BitmapGroupBox.WorkStatus.ResizeDialog;
                // Waits in place while pumping messages so the resize view stays usable; closing
                // the window also ends the wait, and any status other than Importing abandons the
                // import.
                while (box.CurrentStatus == BitmapGroupBox.WorkStatus.ResizeDialog && this.Visible)
                {
                    Application.DoEvents();
                }
                if (box.CurrentStatus != BitmapGroupBox.WorkStatus.Importing)
                {
                    return;
                }
                size = box.NewBitmapSize;
            }
            box.CurrentStatus = BitmapGroupBox.WorkStatus.Importing;
            box.SD.statusText = "Importing " + Path.GetFileName(OF.FileName);
            // The thread gets plain copies of these values and never touches the box's controls.
            string file = OF.FileName;
            int index = box.Index;
            SettingsObject.DitherType ditherType = box.DitherType;
            Thread ImportThread = new Thread(new ThreadStart(delegate
                {
                    try
                    {
                        currentBitmap.importBitmap(file, index, size, ditherType);
                    }
                    catch (Exception exc)
                    {
                        // Turns any exception into an ErrorHandler entry, which is shown on the
                        // form's thread below instead of escaping the thread.
                        ErrorHandler.AddError(new ErrorHandler.ErrorClass("Unknown Exception", exc.Message + "\n" + exc.StackTrace, "Bitmap import skipped"));
                    }
                }));
            // A background thread does not keep the process running if the application exits
            // mid-import.
            ImportThread.IsBackground = true;
            ImportThread.Start();
            // Polls until the thread ends, refreshing the status display and handling window
            // messages on each pass.
            while (ImportThread.IsAlive)
            {
                box.SD.UpdateForm();
                Application.DoEvents();
            }
            // Back to the frame's controls, with the new preview and size.
            box.CurrentStatus = BitmapGroupBox.WorkStatus.None;
            ErrorHandler.ShowErrors();
            ErrorHandler.ClearErrors();
        }

        private void SaveBitmap(object sender, EventArgs e)
        {
            currentBitmap.SaveBitmap(bitmap);
            ErrorHandler.ShowErrors();
            ErrorHandler.ClearErrors();
        }
    }
}
