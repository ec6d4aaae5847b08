// Stand-in for the DevIL .NET wrapper (Devil.NET.dll): loads an image file into a
// System.Drawing.Bitmap and saves a Bitmap in the format its file name's extension names, through
// Debian's DevIL (see the Tao.DevIl stand-in, which also turns '\' into '/' in file names).
using System.Drawing;
using System.Drawing.Imaging;
using Tao.DevIl;

namespace DevIL
{
    public static class DevIL
    {
        static bool initialised;

        /// <summary>Returns null when DevIL cannot read the file.</summary>
        public static Bitmap LoadBitmap(string fileName)
        {
            int image = NewImage();
            try
            {
                if (!Il.ilLoadImage(fileName) || !Il.ilConvertImage(Il.IL_BGRA, Il.IL_UNSIGNED_BYTE))
                {
                    return null;
                }
                Bitmap bitmap = new Bitmap(Il.ilGetInteger(Il.IL_IMAGE_WIDTH), Il.ilGetInteger(Il.IL_IMAGE_HEIGHT), PixelFormat.Format32bppArgb);
                BitmapData data = bitmap.LockBits(new Rectangle(Point.Empty, bitmap.Size), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb);
                Il.ilCopyPixels(0, 0, 0, data.Width, data.Height, 1, Il.IL_BGRA, Il.IL_UNSIGNED_BYTE, data.Scan0);
                bitmap.UnlockBits(data);
                return bitmap;
            }
            finally
            {
                Il.ilDeleteImage(image);
            }
        }

        /// <summary>Returns false when there is no bitmap or DevIL cannot write the file.</summary>
        public static bool SaveBitmap(string fileName, Bitmap bitmap)
        {
            if (bitmap == null)
            {
                return false;
            }
            int image = NewImage();
            BitmapData data = bitmap.LockBits(new Rectangle(Point.Empty, bitmap.Size), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb);
            try
            {
                if (!Il.ilTexImage(data.Width, data.Height, 1, 4, Il.IL_BGRA, Il.IL_UNSIGNED_BYTE, data.Scan0))
                {
                    return false;
                }
                // DevIL's Targa writer turns the rows over where its other writers keep them, so
                // a Targa file keeps the rows labelled bottom-up.
                if (!fileName.EndsWith(".tga", System.StringComparison.OrdinalIgnoreCase))
                {
                    Il.ilRegisterOrigin(Il.IL_ORIGIN_UPPER_LEFT);
                }
                return Il.ilSaveImage(fileName);
            }
            finally
            {
                bitmap.UnlockBits(data);
                Il.ilDeleteImage(image);
            }
        }

        // Pixel rows run top-down, as in a Bitmap; an existing file is replaced.
        static int NewImage()
        {
            if (!initialised)
            {
                Il.ilInit();
                Il.ilEnable(Il.IL_ORIGIN_SET);
                Il.ilOriginFunc(Il.IL_ORIGIN_UPPER_LEFT);
                Il.ilEnable(Il.IL_FILE_OVERWRITE);
                initialised = true;
            }
            int image;
            Il.ilGenImages(1, out image);
            Il.ilBindImage(image);
            return image;
        }
    }
}
