/*
 * Loads a bitmap tag file from the configured tags folder into a bitmap_group and exports its
 * frames as DDS or other image formats. It also renders scaled previews, replaces a frame's pixels
 * from an image file, and writes the tag back. Every frame's pixels sit back to back in one shared
 * ProcessedPixelData buffer, and each bitmap block stores an offset into it. GetPixelDataLength
 * derives each frame's byte count from neighbouring offsets, so the constructor's length pass must
 * run before any export, preview or import. Exports build an in-memory DDS image, a 128-byte
 * header followed by the frame's bytes, then either write it raw or hand it to DevILInterface to
 * convert. Problems are reported through ErrorHandler rather than thrown.
 */
using System;
using System.Collections.Generic;
using System.IO;

using Aether.Properties;
using Aether.Settings;
using TagInterfaceV2;
using Aether.TagDefinitions;
using Aether.FileFormats;

namespace Aether.ProjectClass
{
    /// <summary>
    /// Wraps one loaded bitmap tag. Every export, preview and import method indexes
    /// thisBitm.Bitmaps and its pixel buffer, so they depend on the constructor having loaded the
    /// tag.
    /// </summary>
    public class Project_Bitmap
    {
        /// <summary>
        /// The loaded tag. importBitmap rewrites its pixel buffer and block fields in place, and
        /// SaveBitmap writes it out. After a failed load it is either cleared or left as a fresh,
        /// unloaded group.
        /// </summary>
        public bitmap_group thisBitm = new bitmap_group();

        #region Bitmap Loading
        /// <summary>
        /// Opens and loads a bitmap file
        /// </summary>
        /// <param name="bitm">TagReference of the bitmap to load</param>
        public Project_Bitmap(TagReference bitm)
        {
            string thisBitmPath = SettingsManager.settings.hekFolder + "tags\\" + bitm.Value + ".bitmap";

            using (EndianReader reader = new EndianReader(thisBitmPath, EndianState.Little))
            {
                // A null FileName is treated as a missing file. The constructor returns early and
                // leaves thisBitm unloaded.
                if (reader.FileName == null)
                {
                    ErrorHandler.AddError(new ErrorHandler.ErrorClass("File not found", Path.GetFileName(thisBitmPath) + " could not be found", "Open Bitmap Aborted"));
                    return;
                }
                // Files of 172 bytes or fewer are rejected before any field is read.
                if (reader.Length <= 172 || reader.Length < 64)
                {
                    ErrorHandler.AddError(new ErrorHandler.ErrorClass("Invalid File", Path.GetFileName(thisBitmPath) + " is not a valid bitmap file", "Open Bitmap Aborted"));
                    return;
                }
                // The four-character group tag is read from offset 36 of the header and must spell
                // bitm. Anything else is reported as an invalid file.
                reader.Position = 36;
                char[] chrTag = reader.ReadTag();
                string strTag = chrTag[0].ToString() + chrTag[1].ToString() + chrTag[2].ToString() + chrTag[3].ToString();
                if (strTag != "bitm")
                {
                    ErrorHandler.AddError(new ErrorHandler.ErrorClass("Invalid File", Path.GetFileName(thisBitmPath) + " is not a valid bitmap file", "Open Bitmap Aborted"));
                    return;
                }

                // Loading starts past the header so the group reads only its body. SaveBitmap
                // restores that header separately from Resources.bitmheader.
                reader.Position = 64;  //- The end of the TAG header block
                // Each failure during Load clears the partly filled group and returns, so the
                // length pass below only runs after a complete load.
                try
                {
                    thisBitm.Load(reader); //Load the tag from the file
                }
                catch (System.OutOfMemoryException)
                {
                    ErrorHandler.AddError(new ErrorHandler.ErrorClass("Out of memory", "An out of memory exception has occured, this is likely due to either an invalid tag or a tag definition error", "Open Bitmap Aborted"));
                    thisBitm.Clear();
                    return;
                }
                catch (System.IndexOutOfRangeException)
                {
                    ErrorHandler.AddError(new ErrorHandler.ErrorClass("Index out of range", "Attempted to read beyond the end of the file, this is likely due to either an invalid tag or a tag definition error", "Open Bitmap Aborted"));
                    thisBitm.Clear();
                    return;
                }
                catch (Exception ex)
                {
                    ErrorHandler.AddError(new ErrorHandler.ErrorClass("Unknown Exception", ex.Message + "\n" + ex.StackTrace, "Open Bitmap Aborted"));
                    thisBitm.Clear();
                    return;
                }
                finally
                {
                    // Closes the reader on every path, including the returns inside the catch
                    // blocks.
                    reader.Close();
                }
                // PixelDataLength is recomputed here rather than taken from the file. Each frame's
                // length comes from its own offset and the next frame's, so this pass must follow
                // Load and cover every block before GetPixelData is used.
                for (int i = 0; i < thisBitm.Bitmaps.Elements.Count; i++)
                {
                    ((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[i]).PixelDataLength.Value
                            = GetPixelDataLength(i);
                }
            }
        }
        #endregion

        #region Bitmap Export
        /// <summary>
        /// Saves the bitmap tag into the tags folder.
        /// </summary>
        /// <param name="bitm">TagReference</param>
        public void SaveBitmap(TagReference bitm)
        {
            // Uses the same path the constructor reads from, so saving replaces the tag that was
            // loaded.
            string thisBitmPath = SettingsManager.settings.hekFolder + "tags\\" + bitm.Value + ".bitmap";

            // Directory creation sits outside the try, so a failure here reaches the caller
            // instead of ErrorHandler.
            if (!Directory.Exists(Path.GetDirectoryName(thisBitmPath)))
            {
                Directory.CreateDirectory(Path.GetDirectoryName(thisBitmPath));
            }
            try
            {
                // An existing tag is removed before writing. A read-only file makes File.Delete
                // throw UnauthorizedAccessException, which is reported below.
                if (File.Exists(thisBitmPath))
                {
                    File.Delete(thisBitmPath);
                }

                using (EndianWriter writer = new EndianWriter(
                        thisBitmPath, EndianState.Little, true))
                {
                    // The fixed header goes first, then the group body, matching the layout the
                    // constructor reads by skipping to offset 64.
                    writer.Write(Resources.bitmheader);
                    thisBitm.Save(writer);
                }
            }
            catch (UnauthorizedAccessException)
            {
                ErrorHandler.AddError(new ErrorHandler.ErrorClass("File I/O",
                        "You do not have the right permissions to access " + Path.GetDirectoryName(thisBitmPath) + ". The directory may be read only.",
                        "Bitmap Save Skipped"));
            }
            catch (Exception ex)
            {
                ErrorHandler.AddError(new ErrorHandler.ErrorClass(ex.ToString(), "An unhandled exception has occured", "Bitmap Export skipped"));
            }
        }

        /// <summary>
        /// Exports the bitmap in the configured format.
        /// Exports the first frame only
        /// </summary>
        /// <param name="bitm">TagReference</param>
        public void ExportBitmap(TagReference bitm)
        {
            // A format outside the switch leaves ext empty, so the output path then has no
            // extension.
            string ext = "";
            switch (SettingsManager.settings.bitmapFormat)
            {
                case SettingsObject.BitmapFormat.DDS: ext = ".dds"; break;
                case SettingsObject.BitmapFormat.TGA: ext = ".tga"; break;
                case SettingsObject.BitmapFormat.TIF: ext = ".tif"; break;
                case SettingsObject.BitmapFormat.PNG: ext = ".png"; break;
                case SettingsObject.BitmapFormat.BMP: ext = ".bmp"; break;
                case SettingsObject.BitmapFormat.JPG: ext = ".jpg"; break;
                default: break;
            }


            #region Build Temporary Bitmap for export
            // The buffer holds a complete DDS file in memory: 128 header bytes, then frame 0's
            // pixel bytes. For example, a 2048-byte frame gives a 2176-byte buffer. Only the first
            // frame is exported.
            byte[] TempBitm = new byte[((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[0]).PixelDataLength + 128];
            // Every export passes true as the header builder's second argument, while
            // GetBitmapImage passes false.
            byte[] ddsHeader = new DDS().DDSHeaderBuilder(((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[0]), true);
            //Copy the DDS Header
            Array.Copy(ddsHeader, 0, TempBitm, 0, 128);
            //Copy Pixel Data
            this.GetPixelData(0).CopyTo(TempBitm, 128);
            #endregion

            #region Write Temp Bitmap to file
            // Exports go under the hek data folder, mirroring the tag's relative path, with no
            // frame suffix.
            string FilePath = SettingsManager.settings.hekFolder + "data\\" + bitm.Value + ext;
            if (!Directory.Exists(Path.GetDirectoryName(FilePath)))
            {
                Directory.CreateDirectory(Path.GetDirectoryName(FilePath));
            }

            // Formats other than DDS are converted by DevIL from the in-memory DDS, with
            // Initialise and Close around each use. The overwriteFiles setting is passed along to
            // decide what happens to an existing file.
            if (SettingsManager.settings.bitmapFormat != SettingsObject.BitmapFormat.DDS)
            {
                DevILInterface.Initialise();
                DevILInterface.OpenImage(TempBitm, DevILInterface.DevILImageFormat.DDS);
                DevILInterface.SaveBitmap(FilePath, SettingsManager.settings.overwriteFiles);
                DevILInterface.Close();
            }
            else if (Path.GetExtension(FilePath).ToLower() == ".dds") //Just save the entire image in a DDS file
            {
                // FileMode.CreateNew throws IOException when the file already exists, so an
                // existing DDS is never replaced here. The general catch reports that case.
                try
                {
                    using (BinaryWriter writer = new BinaryWriter(
                                File.Open(FilePath, FileMode.CreateNew, FileAccess.Write)))
                    {
                        writer.Write(TempBitm);
                    }
                }
                catch (UnauthorizedAccessException)
                {
                    ErrorHandler.AddError(new ErrorHandler.ErrorClass("File I/O",
                            "You do not have the right permissions to access " + Path.GetDirectoryName(FilePath) + ". The directory may be read only.",
                            "Bitmap Export Skipped"));
                }
                catch (Exception ex)
                {
                    ErrorHandler.AddError(new ErrorHandler.ErrorClass(ex.ToString(), "An unhandled exception has occured", "Bitmap Export skipped"));
                }
            }
            #endregion
        }

        /// <summary>
        /// Exports a particular frame of the bitmap in the configured format.
        /// </summary>
        /// <param name="bitm">TagReference</param>
        public void ExportBitmap(TagReference bitm, int bitmIndex)
        {
            string ext = "";
            switch (SettingsManager.settings.bitmapFormat)
            {
                case SettingsObject.BitmapFormat.DDS: ext = ".dds"; break;
                case SettingsObject.BitmapFormat.TGA: ext = ".tga"; break;
                case SettingsObject.BitmapFormat.TIF: ext = ".tif"; break;
                case SettingsObject.BitmapFormat.PNG: ext = ".png"; break;
                case SettingsObject.BitmapFormat.BMP: ext = ".bmp"; break;
                case SettingsObject.BitmapFormat.JPG: ext = ".jpg"; break;
                default: break;
            }

            #region Build Temporary Bitmap for export
            // Builds the same in-memory DDS as the first-frame export, but for the frame at
            // bitmIndex.
            byte[] TempBitm = new byte[((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[bitmIndex]).PixelDataLength + 128];
            DDS dds = new DDS();
            //Copy the DDS Header
            dds.DDSHeaderBuilder(((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[bitmIndex]), true).CopyTo(TempBitm, 0);
            //Copy the Pixel Data
            this.GetPixelData(bitmIndex).CopyTo(TempBitm, 128);
            #endregion

            #region Write data to temporary DDS file (if required)
            string FilePath = SettingsManager.settings.hekFolder + "data\\" + bitm.Value + "_" + bitmIndex.ToString() + ext;
            if (!Directory.Exists(Path.GetDirectoryName(FilePath)))
            {
                Directory.CreateDirectory(Path.GetDirectoryName(FilePath));
            }

            // Non-DDS output is converted through DevIL. Raw DDS output below is written only when
            // no file exists at the path yet.
            if (SettingsManager.settings.bitmapFormat != SettingsObject.BitmapFormat.DDS)
            {
                DevILInterface.Initialise();
                DevILInterface.OpenImage(TempBitm, DevILInterface.DevILImageFormat.DDS);
                DevILInterface.SaveBitmap(FilePath, SettingsManager.settings.overwriteFiles);
                DevILInterface.Close();
            }
            else if (Path.GetExtension(FilePath).ToLower() == ".dds" && !File.Exists(FilePath)) //Just save the entire image in a DDS file
            {
                // Unlike the first-frame export, an existing DDS is skipped silently by the
                // File.Exists test rather than reported as a CreateNew failure.
                try
                {
                    using (BinaryWriter writer = new BinaryWriter(
                                File.Open(FilePath, FileMode.CreateNew, FileAccess.Write)))
                    {
                        writer.Write(TempBitm);
                    }
                }
                catch (UnauthorizedAccessException)
                {
                    ErrorHandler.AddError(new ErrorHandler.ErrorClass("File I/O",
                            "You do not have the right permissions to access " + Path.GetDirectoryName(FilePath) + ". The directory may be read only.",
                            "Bitmap Export Skipped"));
                }
                catch (Exception ex)
                {
                    ErrorHandler.AddError(new ErrorHandler.ErrorClass(ex.ToString(), "An unhandled exception has occured", "Bitmap Export skipped"));
                }
            }
            #endregion

        }

        /// <summary>
        /// Exports a particular frame of the bitmap
        /// </summary>
        /// <param name="bitm">TagReference</param>
        public void ExportBitmap(TagReference bitm, int bitmIndex, SettingsObject.BitmapFormat Format)
        {
            // The caller's Format picks the extension and the branch, but overwrite behaviour
            // still comes from the overwriteFiles setting.
            string ext = "";
            switch (Format)
            {
                case SettingsObject.BitmapFormat.DDS: ext = ".dds"; break;
                case SettingsObject.BitmapFormat.TGA: ext = ".tga"; break;
                case SettingsObject.BitmapFormat.TIF: ext = ".tif"; break;
                case SettingsObject.BitmapFormat.PNG: ext = ".png"; break;
                case SettingsObject.BitmapFormat.BMP: ext = ".bmp"; break;
                case SettingsObject.BitmapFormat.JPG: ext = ".jpg"; break;
                default: break;
            }

            #region Build Temporary Bitmap for export
            byte[] TempBitm = new byte[((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[bitmIndex]).PixelDataLength + 128];
            DDS dds = new DDS();
            //Copy the DDS Header
            dds.DDSHeaderBuilder(((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[bitmIndex]), true).CopyTo(TempBitm, 0);
            //Copy the Pixel Data
            this.GetPixelData(bitmIndex).CopyTo(TempBitm, 128);
            #endregion

            #region Write data to temporary DDS file (if required)
            string FilePath = SettingsManager.settings.hekFolder + "data\\" + bitm.Value + "_" + bitmIndex.ToString() + ext;
            if (!Directory.Exists(Path.GetDirectoryName(FilePath)))
            {
                Directory.CreateDirectory(Path.GetDirectoryName(FilePath));
            }

            // The branch follows the Format argument, not the configured bitmapFormat.
            if (Format != SettingsObject.BitmapFormat.DDS)
            {
                DevILInterface.Initialise();
                DevILInterface.OpenImage(TempBitm, DevILInterface.DevILImageFormat.DDS);
                DevILInterface.SaveBitmap(FilePath, SettingsManager.settings.overwriteFiles);
                DevILInterface.Close();
            }
            else if (Path.GetExtension(FilePath).ToLower() == ".dds" && !File.Exists(FilePath)) //Just save the entire image in a DDS file
            {
                try
                {
                    using (BinaryWriter writer = new BinaryWriter(
                                File.Open(FilePath, FileMode.CreateNew, FileAccess.Write)))
                    {
                        writer.Write(TempBitm);
                    }
                }
                catch (UnauthorizedAccessException)
                {
                    ErrorHandler.AddError(new ErrorHandler.ErrorClass("File I/O",
                            "You do not have the right permissions to access " + Path.GetDirectoryName(FilePath) + ". The directory may be read only.",
                            "Bitmap Export Skipped"));
                }
                catch (Exception ex)
                {
                    ErrorHandler.AddError(new ErrorHandler.ErrorClass(ex.ToString(), "An unhandled exception has occured", "Bitmap Export skipped"));
                }
            }
            #endregion

        }

        /// <summary>
        /// Exports a particular frame of the bitmap
        /// </summary>
        /// <param name="bitm">TagReference</param>
        public void ExportBitmap(TagReference bitm, int bitmIndex, SettingsObject.BitmapFormat Format, string SaveFile)
        {
            #region Build Temporary Bitmap for export
            // The destination comes verbatim from SaveFile, and no extension or index suffix is
            // added.
            byte[] TempBitm = new byte[((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[bitmIndex]).PixelDataLength + 128];
            DDS dds = new DDS();
            //Copy the DDS Header
            dds.DDSHeaderBuilder(((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[bitmIndex]), true).CopyTo(TempBitm, 0);
            //Copy the Pixel Data
            this.GetPixelData(bitmIndex).CopyTo(TempBitm, 128);
            #endregion

            #region Write data to temporary DDS file (if required)
            // Format decides only between DevIL conversion and a raw DDS write. It never changes
            // this path.
            string FilePath = SaveFile;
            if (!Directory.Exists(Path.GetDirectoryName(FilePath)))
            {
                Directory.CreateDirectory(Path.GetDirectoryName(FilePath));
            }

            // An existing target has its read-only attribute cleared before either branch writes.
            // In the raw DDS branch the file's presence still makes CreateNew throw, and that
            // error is reported.
            if (File.Exists(FilePath))
            {
                FileInfo file = new FileInfo(FilePath);
                file.IsReadOnly = false;
            }

            // When Format is DDS but SaveFile does not end in .dds, neither branch runs and
            // nothing is written.
            if (Format != SettingsObject.BitmapFormat.DDS)
            {
                DevILInterface.Initialise();
                DevILInterface.OpenImage(TempBitm, DevILInterface.DevILImageFormat.DDS);
                DevILInterface.SaveBitmap(FilePath, SettingsManager.settings.overwriteFiles);
                DevILInterface.Close();
            }
            else if (Path.GetExtension(FilePath).ToLower() == ".dds") //Just save the entire image in a DDS file
            {
                try
                {
                    using (BinaryWriter writer = new BinaryWriter(
                                File.Open(FilePath, FileMode.CreateNew, FileAccess.Write)))
                    {
                        writer.Write(TempBitm);
                    }
                }
                catch (UnauthorizedAccessException)
                {
                    ErrorHandler.AddError(new ErrorHandler.ErrorClass("File I/O",
                            "You do not have the right permissions to access " + Path.GetDirectoryName(FilePath) + ". The directory may be read only.",
                            "Bitmap Export Skipped"));
                }
                catch (Exception ex)
                {
                    ErrorHandler.AddError(new ErrorHandler.ErrorClass(ex.ToString(), "An unhandled exception has occured", "Bitmap Export skipped"));
                }
            }
            #endregion

        }

        /// <summary>
        /// Exports all the bitmaps in the configured format.
        /// </summary>
        /// <param name="bitm">TagReference</param>
        public void ExportBitmap(TagReference bitm, bool allBitmaps)
        {
            // Passing false falls back to the first-frame export, which writes to the file name
            // without an index suffix.
            if (!allBitmaps)
            {
                ExportBitmap(bitm);
                return;
            }
            string ext = "";
            switch (SettingsManager.settings.bitmapFormat)
            {
                case SettingsObject.BitmapFormat.DDS: ext = ".dds"; break;
                case SettingsObject.BitmapFormat.TGA: ext = ".tga"; break;
                case SettingsObject.BitmapFormat.TIF: ext = ".tif"; break;
                case SettingsObject.BitmapFormat.PNG: ext = ".png"; break;
                case SettingsObject.BitmapFormat.BMP: ext = ".bmp"; break;
                case SettingsObject.BitmapFormat.JPG: ext = ".jpg"; break;
                default: break;
            }

            // Each frame is written to its own _index file. Raw DDS errors are caught inside the
            // loop, so one failed frame is reported and the rest still export. There is no
            // existence check, so each frame whose DDS file already exists produces its own error.
            for (int bitmIndex = 0; bitmIndex < thisBitm.Bitmaps.Elements.Count; bitmIndex++)
            {
                #region Build Temporary Bitmap for export
                byte[] TempBitm = new byte[((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[bitmIndex]).PixelDataLength + 128];
                DDS dds = new DDS();
                //Copy the DDS Header
                dds.DDSHeaderBuilder(((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[bitmIndex]), true).CopyTo(TempBitm, 0);
                //Copy the Pixel Data
                this.GetPixelData(bitmIndex).CopyTo(TempBitm, 128);
                #endregion

                #region Write data to temporary DDS file (if required)
                string FilePath = SettingsManager.settings.hekFolder + "data\\" + bitm.Value + "_" + bitmIndex.ToString() + ext;
                if (!Directory.Exists(Path.GetDirectoryName(FilePath)))
                {
                    Directory.CreateDirectory(Path.GetDirectoryName(FilePath));
                }

                if (SettingsManager.settings.bitmapFormat != SettingsObject.BitmapFormat.DDS)
                {
                    DevILInterface.Initialise();
                    DevILInterface.OpenImage(TempBitm, DevILInterface.DevILImageFormat.DDS);
                    DevILInterface.SaveBitmap(FilePath, SettingsManager.settings.overwriteFiles);
                    DevILInterface.Close();
                }
                else if (Path.GetExtension(FilePath).ToLower() == ".dds") //Just save the entire image in a DDS file
                {
                    try
                    {
                        using (BinaryWriter writer = new BinaryWriter(
                                    File.Open(FilePath, FileMode.CreateNew, FileAccess.Write)))
                        {
                            writer.Write(TempBitm);
                        }
                    }
                    catch (UnauthorizedAccessException)
                    {
                        ErrorHandler.AddError(new ErrorHandler.ErrorClass("File I/O",
                                "You do not have the right permissions to access " + Path.GetDirectoryName(FilePath) + ". The directory may be read only.",
                                "Bitmap Export Skipped"));
                    }
                    catch (Exception ex)
                    {
                        ErrorHandler.AddError(new ErrorHandler.ErrorClass(ex.ToString(), "An unhandled exception has occured", "Bitmap Export skipped"));
                    }
                }
                #endregion
            }
        }
        #endregion

        #region Get Bitmap Data 
        /// <summary>
        /// Computes a frame's byte count from the shared buffer. With one bitmap it is the whole
        /// buffer, and that bitmap's offset is not subtracted. The last of several runs from its
        /// offset to the buffer end, and any other frame runs to the next frame's offset. For
        /// example, offsets 0, 4096 and 5120 in a 5376-byte buffer give lengths 4096, 1024 and 256.
        /// </summary>
        internal int GetPixelDataLength(int index)
        {
            if ((index + 1) == thisBitm.Bitmaps.Elements.Count && index == 0)
            {
                return thisBitm.ProcessedPixelData.Value.Length;
            }
            else if ((index + 1) == thisBitm.Bitmaps.Elements.Count && index > 0)
            {
                // Last of several frames: buffer length minus own offset, for example 5376 - 5120
                // = 256.
                return (LongInteger)thisBitm.ProcessedPixelData.Value.Length - (LongInteger)((bitmap_group
                    .bitmap_data_block)thisBitm.Bitmaps.Elements[index]).PixelsOffset;
            }
            else
            {
                // Offsets must increase with index for this difference to be a positive length;
                // for example, 5120 - 4096 gives 1024.
                return (LongInteger)((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[index + 1]).PixelsOffset - (LongInteger)((bitmap_group
                                                     .bitmap_data_block)thisBitm.Bitmaps.Elements[index]).PixelsOffset;
            }
        }
        /// <summary>
        /// Produces a preview by wrapping the frame as an in-memory DDS, decoding it with DevIL,
        /// scaling it toward size and returning it as a System.Drawing.Bitmap.
        /// </summary>
        internal System.Drawing.Bitmap GetBitmapImage(int i, System.Drawing.Size size)
        {
            // Reads PixelDataLength, which is only valid once the constructor's length pass or
            // importBitmap has set it.
            byte[] BitmapData = new byte[128 + (LongInteger)((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[i]).PixelDataLength];
            DDS dds = new DDS();
            dds.DDSHeaderBuilder(((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[i]), false).CopyTo(BitmapData, 0);
            dds = null;
            GetPixelData(i).CopyTo(BitmapData, 128);

            DevILInterface.Initialise();
            DevILInterface.OpenImage(BitmapData, DevILInterface.DevILImageFormat.DDS);
            // Wide images keep their ratio using the width, tall ones using the height, and square
            // images are scaled to both given dimensions. For example, a 256x128 frame takes the
            // width branch.
            if (DevILInterface.Width > DevILInterface.Height)
            {
                DevILInterface.ScaleImage(DevILInterface.DevILScaleType.KEEPRATIO_USING_WIDTH, size.Width, size.Height);
            }
            else if (DevILInterface.Width < DevILInterface.Height)
            {
                DevILInterface.ScaleImage(DevILInterface.DevILScaleType.KEEPRATIO_USING_HEIGHT, size.Width, size.Height);
            }
            else
            {
                DevILInterface.ScaleImage(DevILInterface.DevILScaleType.WIDTH_AND_HEIGHT, size.Width, size.Height);
            }
            // The image is read from DevIL after scaling and before Close is called.
            System.Drawing.Bitmap thisImage = DevILInterface.GetBitmap();
            DevILInterface.Close();
            return thisImage;
        }
        /// <summary>
        /// Returns a copy of one frame's bytes: PixelDataLength bytes starting at PixelsOffset in
        /// the shared buffer. If offset plus length runs past the buffer, Array.Copy throws
        /// ArgumentException.
        /// </summary>
        internal byte[] GetPixelData(int index)
        {
            int Length = (int)((bitmap_group.bitmap_data_block)
                this.thisBitm.Bitmaps.Elements[index]).PixelDataLength;
            int Offset = (int)((bitmap_group.bitmap_data_block)
                this.thisBitm.Bitmaps.Elements[index]).PixelsOffset;
            byte[] Data = new byte[Length];
            Array.Copy(this.thisBitm.ProcessedPixelData.Value, Offset, Data, 0, Length);
            return Data;

        }
        #endregion

        #region Import Bitmaps into Project
        /// <summary>
        /// Replaces frame index with the image at bitmapLocation. The image is scaled to resize,
        /// read as 16-bit pixels and spliced into the shared buffer. Later frames' offsets shift by
        /// the change in size, and the frame's size, registration point, format and length are
        /// updated. Returns true whenever it runs to the end.
        /// </summary>
        internal bool importBitmap(string bitmapLocation, int index, System.Drawing.Size resize, SettingsObject.DitherType ditherType)
        {
            DevILInterface.Initialise();

            // The dither type is set before the image is opened.
            DevILInterface.DitherType = ditherType;
            DevILInterface.OpenImage(bitmapLocation);
            // Scaling ignores aspect ratio: a mismatch in either dimension forces the image to
            // exactly resize.Width by resize.Height.
            if (DevILInterface.Width != resize.Width || DevILInterface.Height != resize.Height)
            {
                DevILInterface.ScaleImage(DevILInterface.DevILScaleType.WIDTH_AND_HEIGHT, resize.Width, resize.Height);
            }

            // The new buffer size is the old total, minus this frame's old length, plus two bytes
            // per new pixel. For example, take a 6000-byte buffer whose frame 1 has offset 4096
            // and length 1024, and replace that frame with a 32x32 image. The buffer grows to 6000
            // - 1024 + 2048 = 7024 bytes.
            byte[] thisBitmapData = new byte[(LongInteger)this.thisBitm.ProcessedPixelData.Value.Length -
                (LongInteger)((bitmap_group.bitmap_data_block)
                    this.thisBitm.Bitmaps.Elements[index]).PixelDataLength + (DevILInterface.Width * DevILInterface.Height * 2)];
            byte[] newPixelData = DevILInterface.Get16BitPixels();

            int srcIndex = 0;
            int dstIndex = 0;
            int length = (int)((bitmap_group.bitmap_data_block)
                this.thisBitm.Bitmaps.Elements[index]).PixelsOffset;
            // Prefix: bytes before this frame are copied unchanged, 4096 bytes in the example.
            Array.Copy(this.thisBitm.ProcessedPixelData.Value, srcIndex, thisBitmapData, dstIndex, length);

            //Copy the new data
            srcIndex = 0;
            dstIndex = (int)((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[index]).PixelsOffset;
            length = (int)(newPixelData.Length);
            // The new pixels go at the frame's unchanged offset, bytes 4096 to 6143 in the
            // example. The copy fits only if Get16BitPixels returns width*height*2 bytes, the size
            // the buffer was built for.
            Array.Copy(newPixelData, srcIndex, thisBitmapData, dstIndex, length);

            //Copy the end data
            srcIndex = (int)((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[index]).PixelsOffset + (int)((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[index]).PixelDataLength;
            // Tail: everything after the old frame moves to just after the new pixels. In the
            // example, 6000 - 5120 = 880 bytes move from 5120 to 6144.
            dstIndex = (int)((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[index]).PixelsOffset + (LongInteger)newPixelData.Length;
            length = (int)this.thisBitm.ProcessedPixelData.Value.Length -
                (((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[index]).PixelsOffset +
                    (int)((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[index]).PixelDataLength);
            Array.Copy(this.thisBitm.ProcessedPixelData.Value, srcIndex, thisBitmapData, dstIndex, length);

            //Assign the Data to the tag
            thisBitm.ProcessedPixelData.FieldValue = thisBitmapData;
            // Diff relies on the old PixelDataLength, which is only recomputed at the end, so this
            // must stay before that update. In the example Diff is 2048 - 1024 = 1024.
            int Diff = (LongInteger)newPixelData.Length - (LongInteger)((bitmap_group.bitmap_data_block)
                    this.thisBitm.Bitmaps.Elements[index]).PixelDataLength;
            //Set Pixel Data offsets of items after this block
            for (int i = index + 1; i < this.thisBitm.Bitmaps.Elements.Count; i++)
            {
                // Only later frames move, for example 5120 to 6144. Neighbouring lengths stay
                // correct because both offsets bounding each later frame shift by the same Diff.
                this.thisBitm.SetPixelOffset(i, ((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[i]).PixelsOffset + (LongInteger)Diff);
            }
            // Block fields are updated after the splice. The length is recomputed last, once later
            // offsets have shifted, so its next-offset difference matches the new layout.
            this.thisBitm.SetSize(index, DevILInterface.Width, DevILInterface.Height);
            // The registration point is the image centre, for example 64 and 32 for a 128x64
            // image.
            this.thisBitm.SetRegPoint(index, new short[] { (short)(DevILInterface.Width / 2), (short)(DevILInterface.Height / 2) });
            ((bitmap_group.bitmap_data_block)thisBitm.Bitmaps.Elements[index]).Format.Value = 6;
            ((bitmap_group
                .bitmap_data_block)thisBitm.Bitmaps.Elements[index]).PixelDataLength.Value
                = GetPixelDataLength(index);

            // Close comes after the last reads of DevILInterface.Width and Height above.
            DevILInterface.Close();
            return true;
        }
        #endregion
    }
}
