/*
 * Shows one bitmap of a Project_Bitmap as a panel with a 72x72 thumbnail, size labels, a resize
 * checkbox, a dither picker and public import and export buttons for the caller to wire up.
 * Setting Index loads the thumbnail and size from the bitmap's Bitmaps block. CurrentStatus swaps
 * the panel's contents: ResizeDialog hides the normal controls and shows RC, its continue button
 * stores RC.NewSize and moves to Importing, which shows SD, and None restores the controls and
 * reloads the bitmap. Dither choices are written straight into the global settings, so every panel
 * shares and persists the last one chosen.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

using Aether.ProjectClass;
using Aether.Settings;
using Aether.TagDefinitions;

using Tao.DevIl;
using TagInterfaceV2;

namespace Aether
{
    public partial class BitmapGroupBox : UserControl
    {
        /// <summary>
        /// Status panel shown in place of the normal controls while Importing; the constructor
        /// places it at (6,18) inside the group box.
        /// </summary>
        public StatusDialogSmall SD = new StatusDialogSmall();
        /// <summary>
        /// Resize panel shown during ResizeDialog; its continue button is hooked to ResizeContinue
        /// only while that state is active.
        /// </summary>
        ResizeControl RC = new ResizeControl();
        /// <summary>
        /// Mirrors the combo's selected index and starts at 2, which the getter maps to JaJuNi,
        /// until the constructor loads the saved setting.
        /// </summary>
        int ditherIndex = 2;
        
        private WorkStatus currentStatus;
        private int index;
        private Project_Bitmap currentBitmap;
        private Size bitmapSize = new Size(0, 0);
        /// <summary>
        /// Set only by ResizeContinue, so it stays 0x0 until a resize dialog has been continued.
        /// </summary>
        private Size newbitmapSize = new Size(0, 0);

        public enum WorkStatus
        {
            None,
            ResizeDialog,
            Importing
        }

        /// <summary>
        /// Leaves currentBitmap unset, so Index and a return of CurrentStatus to None, which both
        /// call SetIndex, need the other constructor.
        /// </summary>
        public BitmapGroupBox()
        {
            this.InitializeComponent();
        }
        
        public BitmapGroupBox(Project_Bitmap CurrentBitmap)
        {
            this.InitializeComponent();
            this.currentBitmap = CurrentBitmap;

            this.SD.Location = new Point(6, 18);
            this.RC.Location = new Point(6, 18);

            // Runs before the SelectedIndexChanged handler below is attached, so loading the saved
            // value does not go through that handler.
            this.DitherType = SettingsManager.settings.bitmapDitherType;

            // The cast treats the combo index as the enum's numeric value; the setter then saves
            // it and sets the same index back on the combo.
            this.ditherSelectCombo.SelectedIndexChanged += delegate
                {
                    this.DitherType = (SettingsObject.DitherType)this.ditherSelectCombo.SelectedIndex;
                };

        }

        /// <summary>
        /// Titles the box, fetches a 72x72 thumbnail and reads Width and Height from the
        /// bitmap_data_block at index; for index 3 holding 256x128 the box reads "Bitmap 3",
        /// "Width: 256", "Height: 128".
        /// </summary>
        private void SetIndex()
        {
            BitmapBox.Text = "Bitmap " + index.ToString();
            viewBox.Image = currentBitmap.GetBitmapImage(index, new Size(72, 72));
            BitmapSize = new Size((int)((bitmap_group.bitmap_data_block)
                ((Definition)currentBitmap.thisBitm.Bitmaps.Elements[index])).Width.Value,
                (int)((bitmap_group.bitmap_data_block)
                ((Definition)currentBitmap.thisBitm.Bitmaps.Elements[index])).Height.Value);
        }

        /// <summary>
        /// Each case acts only when the state changes, and currentStatus is assigned after the
        /// switch so the comparisons see the old state.
        /// </summary>
        public WorkStatus CurrentStatus
        {
            get { return currentStatus; }
            set 
            {
                switch (value)
                {
                    case WorkStatus.None:
                        if (currentStatus != value)
                        {
                            BitmapBox.Controls.Remove(SD);
                            BitmapBox.Controls.Remove(RC);
                            // Detaching here keeps repeated trips through ResizeDialog from
                            // stacking handlers; removing a handler that is not attached does
                            // nothing.
                            RC.continueButton.Click -= ResizeContinue;
                            foreach (Control c in BitmapBox.Controls)
                            {
                                c.Enabled = true;
                                c.Visible = true;
                            }
                            // Restores the plain title that ResizeDialog and Importing replaced.
                            SetIndex();
                        }
                        break;
                    case WorkStatus.ResizeDialog:
                        if (currentStatus != value)
                        {
                            BitmapBox.Controls.Remove(SD);
                            // Hides the controls before RC is added, so RC itself stays visible
                            // and enabled.
                            foreach (Control c in BitmapBox.Controls)
                            {
                                c.Enabled = false;
                                c.Visible = false;
                            }
                            RC.continueButton.Click += ResizeContinue;
                            // Starts the resize dialog from the bitmap's current size.
                            RC.CurrentSize = BitmapSize;
                            BitmapBox.Controls.Add(RC);

                            BitmapBox.Text = "Bitmap " + index.ToString() + " - Resize";
                        }
                        break;
                    case WorkStatus.Importing:
                        if (currentStatus != value)
                        {
                            // Importing is normally entered from ResizeContinue, so RC is taken
                            // down here before SD goes up.
                            BitmapBox.Controls.Remove(RC);
                            RC.continueButton.Click -= ResizeContinue;
                            foreach (Control c in BitmapBox.Controls)
                            {
                                c.Enabled = false;
                                c.Visible = false;
                            }
                            BitmapBox.Controls.Add(SD);
                            BitmapBox.Text = "Bitmap " + index.ToString() + " - Importing";
                        }
                        break;
                }
                currentStatus = value; 
            }
        }

        public int Index
        {
            get { return index; }
            set 
            {
                // Must be a valid position in the bitmap's Bitmaps block, since SetIndex reads
                // that element at once.
                index = value;
                SetIndex();
            }
        }

        /// <summary>
        /// The getter maps ditherIndex 0 to 7 onto the enum and any other index to FloydSteinberg;
        /// the setter saves the value first, so a value with no case is still saved while the index
        /// and combo stay as they were.
        /// </summary>
        public SettingsObject.DitherType DitherType
        {
            get
            {
                switch (ditherIndex)
                {
                    case 0:
                        return SettingsObject.DitherType.None;
                    case 1:
                        return SettingsObject.DitherType.FloydSteinberg;
                    case 2:
                        return SettingsObject.DitherType.JaJuNi;
                    case 3:
                        return SettingsObject.DitherType.Stucki;
                    case 4:
                        return SettingsObject.DitherType.Burkes;
                    case 5:
                        return SettingsObject.DitherType.Sierra;
                    case 6:
                        return SettingsObject.DitherType.TwoRowSierra;
                    case 7:
                        return SettingsObject.DitherType.FilterLite;
                    default:
                        return SettingsObject.DitherType.FloydSteinberg;
                }
            }
            set
            {
                SettingsManager.settings.bitmapDitherType = value;
                switch (value)
                {
                    case SettingsObject.DitherType.None:
                        ditherIndex = 0;
                        ditherSelectCombo.SelectedIndex = 0;
                        break;
                    case SettingsObject.DitherType.FloydSteinberg:
                        ditherIndex = 1;
                        ditherSelectCombo.SelectedIndex = 1;
                        break;
                    case SettingsObject.DitherType.JaJuNi:
                        ditherIndex = 2;
                        ditherSelectCombo.SelectedIndex = 2;
                        break;
                    case SettingsObject.DitherType.Stucki:
                        ditherIndex = 3;
                        ditherSelectCombo.SelectedIndex = 3;
                        break;
                    case SettingsObject.DitherType.Burkes:
                        ditherIndex = 4;
                        ditherSelectCombo.SelectedIndex = 4;
                        break;
                    case SettingsObject.DitherType.Sierra:
                        ditherIndex = 5;
                        ditherSelectCombo.SelectedIndex = 5;
                        break;
                    case SettingsObject.DitherType.TwoRowSierra:
                        ditherIndex = 6;
                        ditherSelectCombo.SelectedIndex = 6;
                        break;
                    case SettingsObject.DitherType.FilterLite:
                        ditherIndex = 7;
                        ditherSelectCombo.SelectedIndex = 7;
                        break;
                    default:
                        break;
                }
            }
        }

        /// <summary>
        /// The setter keeps both labels in step with the stored size.
        /// </summary>
        public Size BitmapSize
        {
            get { return bitmapSize; }
            set 
            { 
                bitmapSize = value;
                this.widthLabel.Text = "Width: " + bitmapSize.Width.ToString();
                this.heightLabel.Text = "Height: " + bitmapSize.Height.ToString();
            }
        }

        /// <summary>
        /// Holds the size chosen in the resize dialog, read by whoever performs the import.
        /// </summary>
        public Size NewBitmapSize
        {
            get { return newbitmapSize; }
        }

        /// <summary>
        /// Backed directly by the checkbox, with no field of its own.
        /// </summary>
        public bool ResizeBitmap
        {
            get { return resizeCheck.Checked; }
            set { resizeCheck.Checked = value; }
        }

        /// <summary>
        /// Copies the size from the resize panel before switching state, because the Importing
        /// transition removes RC.
        /// </summary>
        private void ResizeContinue(object sender, EventArgs e)
        {
            this.newbitmapSize = RC.NewSize;
            this.CurrentStatus = BitmapGroupBox.WorkStatus.Importing;
        }

        /// <summary>
        /// Only file drops get an effect; any other data leaves Effect as it is, so the drop is
        /// refused.
        /// </summary>
        private void BitmapGroupBox_DragEnter(object sender, DragEventArgs e)
        {
            if (e.Data.GetDataPresent(DataFormats.FileDrop, false) == true)
            {
                e.Effect = DragDropEffects.All; // Okay
            }
        }
    }
}
