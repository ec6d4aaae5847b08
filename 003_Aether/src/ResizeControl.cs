using System.Drawing;
using System.Windows.Forms;

namespace Aether
{
    /// <summary>
    /// The resize view that BitmapGroupBox shows in place of its controls before an import: the
    /// frame's current size and the new size to import at. BitmapGroupBox reads NewSize when
    /// continueButton is clicked.
    /// </summary>
    public partial class ResizeControl : UserControl
    {
        public ResizeControl()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Shows the size and starts the new size at it.
        /// </summary>
        public Size CurrentSize
        {
            set
            {
                currentSizeLabel.Text = "Current Size: " + value.Width.ToString() + " x " + value.Height.ToString();
                widthUpDown.Value = value.Width;
                heightUpDown.Value = value.Height;
            }
        }

        public Size NewSize
        {
            get { return new Size((int)widthUpDown.Value, (int)heightUpDown.Value); }
        }
    }
}
