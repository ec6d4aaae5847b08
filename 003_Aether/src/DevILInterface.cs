/*
 * Wraps the DevIL native image library as one shared, static working image that is loaded, resized
 * and then exported. Call Initialise first; after that, OpenImage loads data into DevIL's current
 * image and records its size in static fields. ScaleImage resizes that image using those fields,
 * and GetBitmap, Get16BitPixels or SaveBitmap read from it. Close releases DevIL and clears the
 * recorded state. Each DevIL call is followed by a loop that shows every pending DevIL error in a
 * message box until none is left.
 */
using System;
using Tao.DevIl;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;

namespace Aether
{
	/// <summary>
	/// Provides an interface for image loading and saving through the Developer's Image Library (DevIL).
	/// </summary>
	public static class DevILInterface
	{
		/// <summary>
		/// These two flags make Initialise safe to call more than once: each library part is set up
		/// only once until Close clears the flags.
		/// </summary>
		private static bool ilInitDone = false;
		private static bool iluInitDone = false;
		private static int ilImageID = 0;
		/// <summary>
		/// These mirror the size of DevIL's current image, and every later method sizes its buffers
		/// from them, so they must match the loaded or scaled image.
		/// </summary>
		private static int iWidth = 0;
		private static int iHeight = 0;
		private static int iImageOrigin = 0;

		static public int Width
		{
			get { return iWidth; }
		}

		static public int Height
		{
			get { return iHeight; }
		}

		/// <summary>
		/// Chooses the error-diffusion filter that Get16BitPixels applies when it reduces colour
		/// depth; None turns dithering off.
		/// </summary>
		public static Settings.SettingsObject.DitherType DitherType = Settings.SettingsObject.DitherType.FloydSteinberg;

		public enum DevILScaleType
		{
			WIDTH_AND_HEIGHT,
			WIDTH_ONLY,
			HEIGHT_ONLY,
			KEEPRATIO_USING_WIDTH,
			KEEPRATIO_USING_HEIGHT
		}

		/// <summary>
		/// Each value is DevIL's own type constant, so it can be cast and passed straight to
		/// ilLoadL to tell DevIL how to decode the bytes.
		/// </summary>
		public enum DevILImageFormat
		{
			JPEG = (int)Il.IL_JPG,
			DDS = (int)Il.IL_DDS,
			TIFF = (int)Il.IL_TIF,
			PNG = (int)Il.IL_PNG,
			BMP = (int)Il.IL_BMP,
			TGA = (int)Il.IL_TGA
		}

		public enum DevILDXTComp
		{
			DXT1 = (int)Il.IL_DXT1,
			DXT3 = (int)Il.IL_DXT3,
			DXT5 = (int)Il.IL_DXT5,
			DXT_NONE = (int)Il.IL_DXT_NO_COMP
		}

		public enum DevILScaleFilter
		{
			NEAREST = 9729,
			LINEAR = 9730,
			BILINEAR = 9731,
			BOX = 9732,
			TRIANGLE = 9733,
			BELL = 9734,
			BSPLINE = 9735,
			LANCZOS3 = 9736,
			MITCHELL = 9737
		}

		public static void Initialise()
		{
			if (!ilInitDone)
			{
				Il.ilInit();
				// Forces an upper-left origin so that DevIL's rows come out top-down, the same row
				// order System.Drawing bitmaps use.
				Il.ilEnable(Il.IL_ORIGIN_SET);
				Il.ilOriginFunc((int)Il.IL_ORIGIN_UPPER_LEFT);
				Il.ilGenImages(1, out ilImageID);
				ilInitDone = true;
			}

			if (!iluInitDone)
			{
				Ilu.iluInit();
				// Makes TRIANGLE the resampling filter for every later iluScale call.
				Ilu.iluImageParameter((int)Ilu.ILU_FILTER, (int)DevILScaleFilter.TRIANGLE);
				iluInitDone = true;
			}
		}

		/// <summary>
		/// Frees the single generated image and shuts DevIL down; Initialise must run again before
		/// any other method is used.
		/// </summary>
		public static void Close()
		{
			Il.ilDeleteImage(ilImageID);
			Il.ilShutDown();

			ilInitDone = false;
			iluInitDone = false;
			ilImageID = 0;
			iWidth = 0;
			iHeight = 0;
		}

		public static bool OpenImage(byte[] ImageData, DevILImageFormat ImageFormat)
		{
			bool NoError = true;
			// Decodes from memory using the given format instead of detecting the type from a file
			// name.
			Il.ilLoadL((int)ImageFormat, ImageData, ImageData.Length);
			iWidth = Il.ilGetInteger(Il.IL_IMAGE_WIDTH);
			iHeight = Il.ilGetInteger(Il.IL_IMAGE_HEIGHT);
			iImageOrigin = Il.ilGetInteger(Il.IL_IMAGE_ORIGIN);

			int iLoadError = 0;
			// ilGetError returns one queued error per call, so this loop keeps calling it until it
			// gets 0 and shows each error; any error makes the result false.
			do
			{
				iLoadError = Il.ilGetError();
				if (iLoadError != 0)
				{
					MessageBox.Show("DevIL has returned this error: " + Ilu.iluErrorString(iLoadError));
					NoError = false;
				}
			}
			while (iLoadError != 0);

			return NoError;
		}

		public static bool OpenImage(string ImageFile)
		{
			bool NoError = true;
			// DevIL works out the file type by itself here; unlike the byte overload, this one
			// does not update iImageOrigin.
			Il.ilLoadImage(ImageFile);
			iWidth = Il.ilGetInteger(Il.IL_IMAGE_WIDTH);
			iHeight = Il.ilGetInteger(Il.IL_IMAGE_HEIGHT);

			int iLoadError = 0;
			do
			{
				iLoadError = Il.ilGetError();
				if (iLoadError != 0)
				{
					MessageBox.Show("DevIL has returned this error: " + Ilu.iluErrorString(iLoadError));
					NoError = false;
				}
			}
			while (iLoadError != 0);

			return NoError;
		}

		/// <summary>
		/// Works out the target size from the current iWidth/iHeight and the scale mode, stores it
		/// back into those fields, and resizes the DevIL image to it.
		/// </summary>
		public static void ScaleImage(DevILScaleType ScaleType, int ScaleWidth, int ScaleHeight)
		{
			switch (ScaleType)
			{
				case DevILScaleType.HEIGHT_ONLY:
					iHeight = ScaleHeight;
					break;

				case DevILScaleType.KEEPRATIO_USING_HEIGHT:	//Scaled to constrain aspect ratio
					// Example: a 640x480 image scaled to height 240 gives width 640*240/480 = 320.
					// The sum is done in double and then truncated to int.
					iWidth = (int)((double)iWidth * ScaleHeight / iHeight);
					iHeight = ScaleHeight;
					break;

				case DevILScaleType.KEEPRATIO_USING_WIDTH:	//Scaled to constrain aspect ratio
					iHeight = (int)((double)iHeight * ScaleWidth / iWidth);
					iWidth = ScaleWidth;
					break;

				case DevILScaleType.WIDTH_AND_HEIGHT:
					iHeight = ScaleHeight;
					iWidth = ScaleWidth;
					break;

				case DevILScaleType.WIDTH_ONLY:
					iWidth = ScaleWidth;
					break;
			}

			// Depth is kept at 1 because these are 2D images.
			Ilu.iluScale(iWidth, iHeight, 1);

			int iLoadError = 0;
			do
			{
				iLoadError = Il.ilGetError();
				if (iLoadError != 0)
				{
					MessageBox.Show("DevIL has returned this error: " + Ilu.iluErrorString(iLoadError));
				}
			}
			while (iLoadError != 0);
		}

		/// <summary>
		/// Copies the current image into a new 32-bit ARGB Bitmap that has the same size as the
		/// recorded width and height.
		/// </summary>
		public static System.Drawing.Bitmap GetBitmap()
		{
			Bitmap iBitmap = new Bitmap(iWidth, iHeight, PixelFormat.Format32bppArgb);
			Rectangle iRectangle = new Rectangle(0, 0, iWidth, iHeight);
			BitmapData iBitmapData = iBitmap.LockBits(iRectangle, ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb);

			Il.ilConvertImage(Il.IL_RGBA, Il.IL_UNSIGNED_BYTE);
			// GDI+ keeps Format32bppArgb pixels in memory as B,G,R,A bytes, so the copy asks DevIL
			// for BGRA. With 4 bytes per pixel the stride is width*4, which lets one contiguous
			// copy fill the locked buffer.
			Il.ilCopyPixels(0, 0, 0, iWidth, iHeight, 1, Il.IL_BGRA, Il.IL_UNSIGNED_BYTE, iBitmapData.Scan0);

			int iLoadError = 0;
			do
			{
				iLoadError = Il.ilGetError();
				if (iLoadError != 0)
				{
					MessageBox.Show("DevIL has returned this error: " + Ilu.iluErrorString(iLoadError));
				}
			}
			while (iLoadError != 0);

			iBitmap.UnlockBits(iBitmapData);
			return iBitmap;
		}

		/// <summary>
		/// Gives the current image as raw R5G6B5 pixels, 2 bytes each, row by row, dithered with
		/// DitherType.
		/// </summary>
		public static byte[] Get16BitPixels()
		{
			Bitmap iBitmap = new Bitmap(iWidth, iHeight, PixelFormat.Format32bppArgb);
			Rectangle iRectangle = new Rectangle(0, 0, iWidth, iHeight);
			BitmapData iBitmapData = iBitmap.LockBits(iRectangle, ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb);

			Il.ilConvertImage(Il.IL_RGBA, Il.IL_UNSIGNED_BYTE);
			Il.ilCopyPixels(0, 0, 0, iWidth, iHeight, 1, Il.IL_BGRA, Il.IL_UNSIGNED_BYTE, iBitmapData.Scan0);

			int iLoadError = 0;
			do
			{
				iLoadError = Il.ilGetError();
				if (iLoadError != 0)
				{
					MessageBox.Show("DevIL has returned this error: " + Ilu.iluErrorString(iLoadError));
				}
			}
			while (iLoadError != 0);

			byte[] iRawData = new byte[iWidth * iHeight * 4];
			System.Runtime.InteropServices.Marshal.Copy(iBitmapData.Scan0, iRawData, 0, iRawData.Length);
			iBitmap.UnlockBits(iBitmapData);
			iBitmap = null;

			uint[,] iARGB8888Dat = new uint[iHeight, iWidth];
			// On little-endian hardware each B,G,R,A byte group reads as one uint of 0xAARRGGBB,
			// which is the layout the converter's masks expect.
			Buffer.BlockCopy(iRawData, 0, iARGB8888Dat, 0, iRawData.Length);
			iRawData = null;

			ushort[,] iRGBD16Data = new ushort[iHeight, iWidth];
			A8R8G8B8toR5G6B5(iARGB8888Dat, ref iRGBD16Data);
			iARGB8888Dat = null;

			byte[] iReturnData = new byte[iWidth * iHeight * 2];
			Buffer.BlockCopy(iRGBD16Data, 0, iReturnData, 0, iReturnData.Length);
			return iReturnData;
		}

		[Flags]
		public enum Filter
		{
			Alpha = unchecked((int)0xff000000),
			Red	  = 0x00ff0000,
			Green = 0x0000ff00,
			Blue  = 0x000000ff,
			RGB   = 0x00ffffff
		}

		/// <summary>
		/// Keeps the top 5/6/5 bits of red, green and blue and gives the dropped low bits to the
		/// chosen dither filter, which spreads them into srcBuffer neighbours that have not been
		/// visited yet.
		/// </summary>
		private static void A8R8G8B8toR5G6B5(uint[,] srcBuffer, ref ushort[,] dstBuffer)
		{
			DitheringFilters.DitherFilter iDitherFilter = new DitheringFilters.DitherFilter();

			switch (DitherType)
			{
				case Settings.SettingsObject.DitherType.FloydSteinberg:
					iDitherFilter = new DitheringFilters.FloydSteinberg();
					break;
				case Settings.SettingsObject.DitherType.JaJuNi:
					iDitherFilter = new DitheringFilters.JaJuNi();
					break;
				case Settings.SettingsObject.DitherType.Stucki:
					iDitherFilter = new DitheringFilters.Stucki();
					break;
				case Settings.SettingsObject.DitherType.Burkes:
					iDitherFilter = new DitheringFilters.Burkes();
					break;
				case Settings.SettingsObject.DitherType.Sierra:
					iDitherFilter = new DitheringFilters.Sierra();
					break;
				case Settings.SettingsObject.DitherType.TwoRowSierra:
					iDitherFilter = new DitheringFilters.TwoRowSierra();
					break;
				case Settings.SettingsObject.DitherType.FilterLite:
					iDitherFilter = new DitheringFilters.FilterLite();
					break;
				case Settings.SettingsObject.DitherType.None:
				default:
					break;
			}

			for (int Y = 0; Y < iHeight; Y++)
			{
				for (int X = 0; X < iWidth; X++)
				{
					// Example: 0x00FF8040 becomes 0xF800 | 0x0400 | 0x0008 = 0xFC08.
					dstBuffer[Y, X] = (ushort)(((srcBuffer[Y, X] & 0x00f80000u) >> 8) | ((srcBuffer[Y, X] & 0x0000fc00u) >> 5) | ((srcBuffer[Y, X] & 0x000000f8u) >> 3));
					// This mask keeps the bits the 16-bit value lost: the low 3 of red, the low 2
					// of green and the low 3 of blue. For 0x00FF8040 that is 0x00070000.
					uint i = srcBuffer[Y, X] & 0x00070307u;

					if (DitherType != Settings.SettingsObject.DitherType.None)
					{
						iDitherFilter.DitherPixel(DitheringFilters.DitherFilter.Direction.Right, new int[] { Y, X }, i, ref srcBuffer);
					}
				}
				// Rows are scanned in a serpentine: even rows left to right and odd rows right to
				// left, with the matching Direction. Y is advanced here, so the for loop's own Y++
				// moves on to the next pair of rows.
				if (Y + 1 < iHeight)
				{
					Y++;
					for (int X = iWidth - 1; X >= 0; X--)
					{
						dstBuffer[Y, X] = (ushort)(((srcBuffer[Y, X] & 0x00f80000u) >> 8) | ((srcBuffer[Y, X] & 0x0000fc00u) >> 5) | ((srcBuffer[Y, X] & 0x000000f8u) >> 3));
						uint i = srcBuffer[Y, X] & 0x00070307u;

						if (DitherType != Settings.SettingsObject.DitherType.None)
						{
							iDitherFilter.DitherPixel(DitheringFilters.DitherFilter.Direction.Left, new int[] { Y, X }, i, ref srcBuffer);
						}
					}
				}
			}
		}

		/// <summary>
		/// Flips the buffer top to bottom into a new array and puts it in place of the caller's
		/// reference; with height 3, row 0 takes source row 2.
		/// </summary>
		private static void FlipImageU(ref uint[,] dstBuffer)
		{
			uint[,] iBuffer = new uint[iHeight, iWidth];
			for (int iVer = (iHeight - 1); iVer >= 0; iVer--)
			{
				for (int iHor = 0; iHor < iWidth; iHor++)
				{
					iBuffer[iVer, iHor] = dstBuffer[iHeight - 1 - iVer, iHor];
				}
			}
			dstBuffer = iBuffer;
		}

		/// <summary>
		/// Creates the target folder if it does not exist. An existing file is deleted first only
		/// when Overwrite is set, and if the delete throws an IOException the error is logged and
		/// false is returned.
		/// </summary>
		public static bool SaveBitmap(string FileName, bool Overwrite)
		{
			if (!Directory.Exists(Path.GetDirectoryName(FileName)))
			{
				Directory.CreateDirectory(Path.GetDirectoryName(FileName));
			}

			if (System.IO.File.Exists(FileName))
			{
				if (Overwrite)
				{
					try { System.IO.File.Delete(FileName); }
					catch (IOException) { ErrorHandler.AddError(new ErrorHandler.ErrorClass("I/O Exception", Path.GetFileName(FileName) + " is currently in use", "Bitmap skipped")); return false; }
				}
			}
			// If the file still exists here (Overwrite was false), nothing is written.
			if (!System.IO.File.Exists(FileName))
			{
				Il.ilSaveImage(FileName);
			}

			int iLoadError = 0;

			do
			{
				iLoadError = Il.ilGetError();
				if (iLoadError != 0)
				{
					MessageBox.Show("DevIL has returned this error: " + Ilu.iluErrorString(iLoadError));
				}
			}
			while (iLoadError != 0);

			// DevIL save errors are only shown on screen; the result is still true.
			return true;
		}
	}
}
