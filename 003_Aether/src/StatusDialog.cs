    using System.Drawing;
    using System.Drawing.Imaging;
    using System.Drawing.Drawing2D;
    using System.Windows.Forms;

    namespace Aether
    {
        public partial class StatusDialog : UserControl
        {
            private float currentRotation = 0;
            /// <summary>
            /// A private copy of the resource. Every frame is rotated from this unrotated source by
            /// the total angle, so blur does not build up from frame to frame.
            /// </summary>
            private Bitmap workingBitmap = new Bitmap(Properties.Resources.workingImage);

            public string statusText
            {
                set { statusLabel.Text = value; }
            }
            public StatusDialog()
            {
                InitializeComponent();
            }
            public void UpdateForm()
            {
                workingImage.Image = rotateImage(workingBitmap, currentRotation);
                // Each call turns the image by a further 0.5 degrees, so 720 calls make one full
                // turn.
                currentRotation -= 0.5f;
                // 0.5 is exact in binary and the running sum stays exact, so it reaches exactly
                // -360 and the equality test works.
                if (currentRotation == -360f)
                    currentRotation = 0;
            }
            private Bitmap rotateImage(Bitmap b, float angle)
            {
                //create a new empty bitmap to hold rotated image
                Matrix mRotate = new Matrix();
                // Rotating about the centre keeps the image on a canvas of the same size, though
                // its corners may be clipped.
                mRotate.RotateAt(angle, new PointF(b.Width / 2f, b.Height / 2f), MatrixOrder.Prepend);
                Bitmap returnBitmap = new Bitmap(b.Width, b.Height);

                //make a graphics object from the empty bitmap
                Graphics g = Graphics.FromImage(returnBitmap);

                //rotate
                g.Transform = mRotate;

                //draw the image centered on the rotation point, because the point is in the middle of the tile
                g.DrawImage(b, new Rectangle(new Point(0, 0), b.Size));

                return returnBitmap;
            }
        }
    }
