using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

using Aether.Properties;

namespace Aether
{
    public partial class StatusDialogSmall : UserControl
    {
        /// <summary>
        /// Every frame is rotated from this unrotated source, so rounding in earlier frames does
        /// not build up.
        /// </summary>
        private Bitmap workingBitmap = new Bitmap(Aether.Properties.Resources.workingImageSmall);
        private float currentRotation = 0;

        public StatusDialogSmall()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Each call steps 0.5 degrees, so a full turn takes 720 calls. Steps of 0.5 are exact in
        /// float, which lets the equality test hit -360 exactly.
        /// </summary>
        public void UpdateForm()
        {
            workingImage.Image = rotateImage(workingBitmap, currentRotation);
            currentRotation -= 0.5F;
            if (currentRotation == -360F)
            {
                currentRotation = 0F;
            }
        }

        /// <summary>
        /// rotate a Bitmap
        /// </summary>
        /// <param name="b">the Bitmap</param>
        /// <param name="angle">the angle in degrees</param>
        /// <returns>the rotated Bitmap</returns>
        private Bitmap rotateImage(Bitmap b, float angle)
        {
            //set the rotation point as the center into the matrix
            Matrix mRotate = new Matrix();
            // The rotation is about the centre, so the image spins in place. The output keeps the
            // source size, so the corners are clipped at angles that are not multiples of 90
            // degrees.
            mRotate.RotateAt(angle, new PointF(b.Width / 2f, b.Height / 2f), MatrixOrder.Prepend);

            //create a new empty bitmap to hold rotated image
            Bitmap returnBitmap = new Bitmap(b.Width, b.Height);
            Graphics g = Graphics.FromImage(returnBitmap);

            g.Transform = mRotate;

            //render the graphic into the bitmap
            g.DrawImage(b, new Rectangle(new Point(0, 0), b.Size));

            //return rotated bitmap
            return returnBitmap;
        }

        /// <summary>
        /// This property is write-only. It only replaces the label text.
        /// </summary>
        public string statusText
        {
            set
            {
                statusLabel.Text = value;
            }
        }
    }
}
