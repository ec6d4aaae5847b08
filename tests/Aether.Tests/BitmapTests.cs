/*
 * Checks the dither filters' error kernels and two Project_Bitmap operations on tag files that Hek
 * writes: splicing an imported frame into the pixel data, and saving over a tag that cannot be
 * removed. The dither theory rebuilds the expected image from a kernel string and compares it cell
 * by cell in both scan directions. The other tests work inside a Hek folder that lives for the
 * using block and call a private method by reflection.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Imaging;
using System.Linq;
using System.Reflection;
using Aether.DitheringFilters;
using Aether.ProjectClass;
using Aether.Settings;
using Aether.TagDefinitions;
using TagInterfaceV2;
using Xunit;

namespace Aether.Tests
{
    public class BitmapTests
    {
        /// <summary>
        /// Each filter spreads the error of the pixel at row 0, column 2 of a black 5x3 image over
        /// its kernel (weights in 1/divider, rows from the pixel's own down), each channel's
        /// share rounded down; scanning left the kernel is mirrored.
        /// </summary>
        [Theory]
        [InlineData(typeof(FloydSteinberg), 16, "0 0 0 7 0|0 3 5 1 0|0 0 0 0 0")]
        [InlineData(typeof(JaJuNi), 48, "0 0 0 7 5|3 5 7 5 3|1 3 5 3 1")]
        [InlineData(typeof(Stucki), 42, "0 0 0 8 4|2 4 8 4 2|1 2 4 2 1")]
        [InlineData(typeof(Burkes), 32, "0 0 0 8 4|2 4 8 4 2|0 0 0 0 0")]
        [InlineData(typeof(Sierra), 32, "0 0 0 5 3|2 4 5 4 2|0 2 3 2 0")]
        [InlineData(typeof(TwoRowSierra), 16, "0 0 0 4 3|1 2 3 2 1|0 0 0 0 0")]
        [InlineData(typeof(FilterLite), 4, "0 0 0 2 0|0 1 1 0 0|0 0 0 0 0")]
        public void DitherFiltersSpreadTheErrorOverTheirKernel(Type filter, int divider, string kernel)
        {
            // The channels are packed as 0x3060F0. With Floyd-Steinberg's 7/16, the pixel to the
            // right gets 48*7/16=21, 96*7/16=42 and 240*7/16=105, which is 0x152A69.
            uint[] error = { 48, 96, 240 };
            int[][] weights = kernel.Split('|').Select(row => row.Split(' ').Select(int.Parse).ToArray()).ToArray();
            foreach (DitherFilter.Direction direction in new[] { DitherFilter.Direction.Right, DitherFilter.Direction.Left })
            {
                // A fresh all-zero image is used for each direction, so each cell holds only the
                // share this call added.
                uint[,] image = new uint[3, 5];
                ((DitherFilter)Activator.CreateInstance(filter)).DitherPixel(direction, new int[] { 0, 2 }, error[0] << 16 | error[1] << 8 | error[2], ref image);
                for (int y = 0; y < 3; y++)
                    for (int x = 0; x < 5; x++)
                    {
                        // Scanning left reads the kernel row back to front. Going right, the 7
                        // lands at column 3; going left, column 1 reads weights[0][4-1=3], so the
                        // 7 lands there.
                        uint w = (uint)weights[y][direction == DitherFilter.Direction.Right ? x : 4 - x];
                        // Since << binds looser than * and /, each share is rounded down before
                        // shifting. Every weight is below its divider, so no share spills into the
                        // next byte.
                        uint expected = error[0] * w / (uint)divider << 16 | error[1] * w / (uint)divider << 8 | error[2] * w / (uint)divider;
                        Assert.True(expected == image[y, x], direction + " (" + y + ", " + x + "): " + image[y, x].ToString("X6"));
                    }
            }
        }

        /// <summary>
        /// An imported frame replaces its slice of the pixel data; the frames after it keep their
        /// pixels and move by the change in size (here 2x2 becomes 1x1: 8 bytes to 2).
        /// </summary>
        [Fact]
        public void ImportSplicesTheFrameAndMovesTheLaterOnes()
        {
            using (Hek hek = new Hek())
            {
                hek.WriteBitmap("b", 4, 4, 6, 2, 2, 2, 1);
                string image = hek.Folder + "one.png";
                using (Bitmap one = new Bitmap(1, 1, PixelFormat.Format32bppArgb))
                {
                    one.SetPixel(0, 0, System.Drawing.Color.FromArgb(0xF8, 0, 0));
                    one.Save(image, ImageFormat.Png);
                }
                Project_Bitmap bitmap = new Project_Bitmap(new TagReference("bitm".ToCharArray(), "b"));
                // importBitmap is private and is called by reflection. Its arguments are the image
                // file, frame 1 (the second frame), the target size and no dithering.
                typeof(Project_Bitmap).GetMethod("importBitmap", BindingFlags.NonPublic | BindingFlags.Instance)
                    .Invoke(bitmap, new object[] { image, 1, new Size(1, 1), SettingsObject.DitherType.None });

                byte[] pixels = bitmap.thisBitm.ProcessedPixelData.Value;
                // That makes 38 bytes: the first frame's 32 untouched bytes, the imported pixel as
                // 0 and 0xF8, then the last frame's 4.
                Assert.Equal(Enumerable.Repeat((byte)0xAB, 32).Concat(new byte[] { 0, 0xF8 }).Concat(Enumerable.Repeat((byte)0xAB, 4)), pixels);
                bitmap_group.bitmap_data_block[] frames = bitmap.thisBitm.Bitmaps.Elements.Cast<bitmap_group.bitmap_data_block>().ToArray();
                // The third frame moves by the size change 2 - 8 = -6, from 40 to 34.
                Assert.Equal(new int[] { 0, 32, 34 }, frames.Select(f => (int)f.PixelsOffset.Value));
                Assert.Equal(new int[] { 32, 2, 4 }, frames.Select(f => (int)f.PixelDataLength.Value));
                // The replaced frame takes the imported size and keeps format value 6.
                Assert.Equal(new int[] { 1, 1, 6 }, new int[] { frames[1].Width.Value, frames[1].Height.Value, frames[1].Format.Value });
            }
        }

        /// <summary>
        /// A tag that cannot be removed (made immutable here) is reported, not thrown, and stays.
        /// </summary>
        [Fact]
        public void SavingOverATagThatCannotBeRemovedIsReported()
        {
            using (Hek hek = new Hek())
            {
                hek.WriteBitmap("b", 4, 4, 6);
                Project_Bitmap bitmap = new Project_Bitmap(new TagReference("bitm".ToCharArray(), "b"));
                string tag = hek.Path_("tags\\b.bitmap");
                // This sets the Linux immutable attribute, which needs root. WaitForExit ensures
                // the attribute is in place before SaveBitmap runs.
                Process.Start("chattr", "+i \"" + tag + "\"").WaitForExit();
                try
                {
                    bitmap.SaveBitmap(new TagReference("bitm".ToCharArray(), "b"));
                }
                finally
                {
                    // Clearing it in finally leaves the file removable even if SaveBitmap throws.
                    Process.Start("chattr", "-i \"" + tag + "\"").WaitForExit();
                }
                // Had SaveBitmap thrown, the test would already have failed, so the failure can
                // only show through this static flag.
                Assert.True(ErrorHandler.ErrorsHaveOccured);
                Assert.True(System.IO.File.Exists(tag));
            }
        }
    }
}
