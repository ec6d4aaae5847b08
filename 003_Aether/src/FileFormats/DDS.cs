/*
 * Builds the 128-byte DDS file header for one bitmap data block, so that raw pixel data can be
 * written after it as a DDS file. DDSHeaderBuilder fills local header fields in three passes: the
 * bitmap type sets depth, mipmap and cubemap capability bits, the optional sheet3D pass lays 3D
 * and cube faces out as one tall 2D sheet, and the pixel format sets the pixel-format flags,
 * fourCC, bit count and channel masks. The nested enums hold the flag values, fourCC codes and the
 * source type and format numbers that the switches map from.
 */
using System;
using System.IO;

namespace Aether.FileFormats
{
    class DDS
    {
        /// <summary>
        /// The format pass runs after both type passes so that it can remove a MIPMAP bit they set
        /// (AY8, P8Bump, P8). A Type or Format value outside the listed cases leaves the zero
        /// defaults for that part: no mipmap count, no caps, no pixel flags, fourCC 0 and empty
        /// masks.
        /// </summary>
        public byte[] DDSHeaderBuilder(TagDefinitions.bitmap_group.bitmap_data_block bitmDataBlock, bool sheet3D)
        {
            //Important Variables
            DDSDFlags dwFlags;
            int dwHeight = 0;
            int dwWidth = 0;
            int dwPitchOrLinearSize = 0;
            int dwDepth = 0;
            int dwMipMapCount = 0;
            // Eleven reserved ints (44 bytes), written as zeros.
            byte[] dwReserved1 = new byte[44];
            //Must important Variables
            DDSCAPSFlags dwCaps = DDSCAPSFlags.None;
            DDSCAPS2Flags dwCaps2 = DDSCAPS2Flags.None;
            // Written as 8 bytes, so each write of it fills two 4-byte header fields.
            long DwReserved2 = 0;
            int dwSize;
            DDPFFlags dwPFFlags = DDPFFlags.None;
            FourCC dwPFFourCC = FourCC.None;
            int dwPFBitCount = 0;
            int dwPFRBitMask = 0;
            int dwPFGBitMask = 0;
            int dwPFBBitMask = 0;
            int dwPFABitMask = 0;
            // The DDS file magic, written first and outside the 124-byte structure that structSize
            // gives; 4 + 124 is the 128 bytes of the header array.
            int magic = 0x20534444;
            int structSize = 0x7C;
            // Every header gets these four flags. The switches below only add to them.
            dwFlags = DDSDFlags.CAPS | DDSDFlags.HEIGHT | DDSDFlags.WIDTH | DDSDFlags.PIXELFORMAT;
            // The casts keep only the low 16 bits of each size, so a value above 65535 wraps.
            dwHeight = (ushort)bitmDataBlock.Height;
            dwWidth = (ushort)bitmDataBlock.Width;
            dwPitchOrLinearSize = 0;
            dwDepth = (ushort)bitmDataBlock.Depth;

            //DDSD_CAPS flag and DDSCAPS_COMPLEX, DDSCAPS_MIPMAP (mipmat count exists only if mipmaps are active)
            switch ((BitmapType)bitmDataBlock.Type.Value)
            {
                // A plain 2D texture copies its mipmap count, and sets the MIPMAP bit only when
                // that count is above zero.
                case BitmapType.Textures_2D:
                    dwMipMapCount = (Int16)bitmDataBlock.MipmapCount;
                    if (bitmDataBlock.MipmapCount > 0)
                        dwCaps |= DDSCAPSFlags.MIPMAP;
                    dwCaps2 = DDSCAPS2Flags.None;
                    break;

                // A 3D texture gets the DEPTH flag so that dwDepth is read, and drops its mipmap
                // count unless the sheet3D pass restores it.
                case BitmapType.Textures_3D:
                    dwMipMapCount = 0;
                    dwFlags |= DDSDFlags.DEPTH;
                    dwCaps2 = DDSCAPS2Flags.CUBEMAP_NEGATIVEY;
                    break;

                // A cubemap gets COMPLEX and every face bit in caps2; the seven bits combine to
                // 0xFE00.
                case BitmapType.CubeMaps:
                    dwMipMapCount = 0;
                    dwCaps |= DDSCAPSFlags.COMPLEX;
                    dwCaps2 = DDSCAPS2Flags.CUBEMAP | DDSCAPS2Flags.CUBEMAP_POSITIVEX | DDSCAPS2Flags.CUBEMAP_NEGATIVEX | DDSCAPS2Flags.CUBEMAP_POSITIVEY | DDSCAPS2Flags.CUBEMAP_NEGATIVEY | DDSCAPS2Flags.CUBEMAP_POSITIVEZ | DDSCAPS2Flags.CUBEMAP_NEGATIVEZ;
                    break;

                // White is handled exactly like a 2D texture.
                case BitmapType.White:
                    dwMipMapCount = (Int16)bitmDataBlock.MipmapCount;
                    if (bitmDataBlock.MipmapCount > 0)
                        dwCaps |= DDSCAPSFlags.MIPMAP;
                    dwCaps2 = DDSCAPS2Flags.None;
                    break;
            }

            //WHEN SHEET3D == TRUE, SET CORRECT VALUES BASED ON TYPE
            if (sheet3D == true)
            {
                switch ((BitmapType)bitmDataBlock.Type.Value)
                {
                    case BitmapType.Textures_2D:
                    case BitmapType.White:
                        break;

                    case BitmapType.Textures_3D:
                        dwMipMapCount = (Int16)bitmDataBlock.MipmapCount;
                        dwHeight *= dwDepth;
                        dwCaps2 = DDSCAPS2Flags.None;
                        if (dwMipMapCount > 0)
                            dwCaps |= DDSCAPSFlags.MIPMAP;
                        break;

                    case BitmapType.CubeMaps:
                        dwMipMapCount = (Int16)bitmDataBlock.MipmapCount;
                        dwHeight *= 6;
                        dwCaps2 = DDSCAPS2Flags.None;
                        if (dwMipMapCount > 0)
                            dwCaps |= DDSCAPSFlags.MIPMAP;
                        break;
                }
            }

            //All of the things that might be needed for different types of bitmap based on value in bitmap_data_type
            switch ((Pixel_Format)bitmDataBlock.Format.Value)
            {
                // Alpha-only 8-bit: only the alpha mask is set.
                case Pixel_Format.A8:
                    dwPFFlags = DDPFFlags.ALPHAPIXELS;
                    dwPFFourCC = FourCC.A8;
                    dwPFBitCount = 8;
                    dwFlags |= DDSDFlags.PITCH;
                    dwPFRBitMask = 0x000000;
                    dwPFGBitMask = 0x000000;
                    dwPFBBitMask = 0x000000;
                    dwPFABitMask = 0x0000FF;
                    break;

                // 8-bit luminance, with the value in the low byte through the red mask.
                case Pixel_Format.Y8:
                    dwPFFlags = DDPFFlags.LUMINANCE;
                    dwPFFourCC = FourCC.Y8;
                    dwPFBitCount = 8;
                    dwFlags |= DDSDFlags.PITCH;
                    dwPFRBitMask = 0x0000FF;
                    dwPFGBitMask = 0x000000;
                    dwPFBBitMask = 0x000000;
                    dwPFABitMask = 0x000000;
                    break;

                // AY8 writes fourCC 0 and removes both the mipmap count and the MIPMAP bit, so the
                // header describes only one surface. All four masks point at the same byte.
                case Pixel_Format.AY8:
                    dwPFFlags = DDPFFlags.LUMINANCE;
                    dwPFFourCC = FourCC.None; //wtf, got it from DDSPlugin
                    dwPFBitCount = 8;
                    dwFlags |= DDSDFlags.PITCH;
                    dwMipMapCount = 0;
                    dwCaps &= ~DDSCAPSFlags.MIPMAP;
                    dwPFRBitMask = 0x0000FF;
                    dwPFGBitMask = 0x0000FF;
                    dwPFBBitMask = 0x0000FF;
                    dwPFABitMask = 0x0000FF;
                    break;

                // Luminance in the low byte and alpha in the high byte of each 16-bit pixel.
                case Pixel_Format.A8Y8:
                    dwPFFlags = DDPFFlags.ALPHAPIXELS | DDPFFlags.LUMINANCE;
                    dwPFFourCC = FourCC.A8Y8;
                    dwPFBitCount = 16;
                    dwFlags |= DDSDFlags.PITCH;
                    dwPFRBitMask = 0x0000FF;
                    dwPFGBitMask = 0x000000;
                    dwPFBBitMask = 0x000000;
                    dwPFABitMask = 0x00FF00;
                    break;

                // 16 bits per pixel with no alpha: 5 red bits, 6 green bits, 5 blue bits.
                case Pixel_Format.R5G6B5:
                    dwPFFlags = DDPFFlags.RGB;
                    dwPFFourCC = FourCC.None;
                    dwPFBitCount = 16;
                    dwFlags |= DDSDFlags.PITCH;
                    dwPFRBitMask = 0x00F800;
                    dwPFGBitMask = 0x0007E0;
                    dwPFBBitMask = 0x00001F;
                    dwPFABitMask = 0x000000;
                    break;

                // 5 bits per color channel, with alpha in the top bit.
                case Pixel_Format.A1R5G5B5:
                    dwPFFlags = DDPFFlags.ALPHAPIXELS | DDPFFlags.RGB;
                    dwPFFourCC = FourCC.A1R5G5B5;
                    dwPFBitCount = 16;
                    dwFlags |= DDSDFlags.PITCH;
                    dwPFRBitMask = 0x007C00;
                    dwPFGBitMask = 0x0003E0;
                    dwPFBBitMask = 0x00001F;
                    dwPFABitMask = 0x008000;
                    break;

                // 4 bits per channel, with alpha in the top nibble.
                case Pixel_Format.A4R4G4B4:
                    dwPFFlags = DDPFFlags.ALPHAPIXELS | DDPFFlags.RGB;
                    dwPFFourCC = FourCC.A4R4G4B4;
                    dwPFBitCount = 16;
                    dwFlags |= DDSDFlags.PITCH;
                    dwPFRBitMask = 0x000F00;
                    dwPFGBitMask = 0x0000F0;
                    dwPFBBitMask = 0x00000F;
                    dwPFABitMask = 0x00F000;
                    break;

                // Same color masks as A8R8G8B8, with no alpha mask.
                case Pixel_Format.X8R8G8B8:
                    dwPFFlags = DDPFFlags.RGB;
                    dwPFFourCC = FourCC.X8R8G8B8;
                    dwPFBitCount = 32;
                    dwFlags |= DDSDFlags.PITCH;
                    dwPFRBitMask = 0xFF0000;
                    dwPFGBitMask = 0x00FF00;
                    dwPFBBitMask = 0x0000FF;
                    dwPFABitMask = 0x000000;
                    break;

                // The unchecked cast is needed because 0xFF000000 is larger than int.MaxValue; it
                // keeps the same bit pattern as a negative int.
                case Pixel_Format.A8R8G8B8:
                    dwPFFlags = DDPFFlags.ALPHAPIXELS | DDPFFlags.RGB;
                    dwPFFourCC = FourCC.A8R8G8B8;
                    dwPFBitCount = 32;
                    dwFlags |= DDSDFlags.PITCH;
                    dwPFRBitMask = 0xFF0000;
                    dwPFGBitMask = 0x00FF00;
                    dwPFBBitMask = 0x0000FF;
                    dwPFABitMask = unchecked((int)0xFF000000);
                    break;

                // DXT1, DXT3 and DXT5 are the only formats that set LINEARSIZE without PITCH. They
                // also zero the bit count and all masks, because the fourCC alone describes the
                // block-compressed data.
                case Pixel_Format.DXT1:
                    dwPFFlags = DDPFFlags.FOURCC;
                    dwPFFourCC = FourCC.DXT1;
                    dwPFBitCount = 0;
                    dwFlags |= DDSDFlags.LINEARSIZE;
                    dwPFRBitMask = 0x000000;
                    dwPFGBitMask = 0x000000;
                    dwPFBBitMask = 0x000000;
                    dwPFABitMask = 0x000000;
                    break;

                case Pixel_Format.DXT3:
                    dwPFFlags = DDPFFlags.FOURCC;
                    dwPFFourCC = FourCC.DXT3;
                    dwPFBitCount = 0;
                    dwFlags |= DDSDFlags.LINEARSIZE;
                    dwPFRBitMask = 0x000000;
                    dwPFGBitMask = 0x000000;
                    dwPFBBitMask = 0x000000;
                    dwPFABitMask = 0x000000;
                    break;

                case Pixel_Format.DXT5:
                    dwPFFlags = DDPFFlags.FOURCC;
                    dwPFFourCC = FourCC.DXT5;
                    dwPFBitCount = 0;
                    dwFlags |= DDSDFlags.LINEARSIZE;
                    dwPFRBitMask = 0x000000;
                    dwPFGBitMask = 0x000000;
                    dwPFBBitMask = 0x000000;
                    dwPFABitMask = 0x000000;
                    break;

                // Palette formats remove the MIPMAP bit but keep dwMipMapCount, so a non-zero
                // mipmap count can still be written.
                case Pixel_Format.P8Bump:
                    dwPFFlags = DDPFFlags.PALETTEINDEXED8;
                    dwPFFourCC = FourCC.P8Bump;
                    dwPFBitCount = 0;
                    dwFlags |= DDSDFlags.PITCH;
                    dwCaps &= ~DDSCAPSFlags.MIPMAP;
                    dwPFRBitMask = 0x000000;
                    dwPFGBitMask = 0x000000;
                    dwPFBBitMask = 0x000000;
                    dwPFABitMask = 0x000000;
                    break;

                case Pixel_Format.P8:
                    dwPFFlags = DDPFFlags.PALETTEINDEXED8;
                    // FourCC.P8Bump has the same value as FourCC.P8, so P8 writes the same code.
                    dwPFFourCC = FourCC.P8Bump;
                    dwPFBitCount = 0;
                    dwFlags |= DDSDFlags.PITCH;
                    dwCaps &= ~DDSCAPSFlags.MIPMAP;
                    dwPFRBitMask = 0x000000;
                    dwPFGBitMask = 0x000000;
                    dwPFBBitMask = 0x000000;
                    dwPFABitMask = 0x000000;
                    break;

                // The float formats set both PITCH and LINEARSIZE, and rely only on their fourCC
                // value.
                case Pixel_Format.ARGBFP32:
                    dwPFFlags = DDPFFlags.FOURCC;
                    dwPFFourCC = FourCC.ARGBFP32;
                    dwPFBitCount = 0;
                    dwFlags |= DDSDFlags.PITCH;
                    dwFlags |= DDSDFlags.LINEARSIZE;
                    dwPFRBitMask = 0x000000;
                    dwPFGBitMask = 0x000000;
                    dwPFBBitMask = 0x000000;
                    dwPFABitMask = 0x000000;
                    break;

                case Pixel_Format.RGBFP32:
                    dwPFFlags = DDPFFlags.FOURCC;
                    dwPFFourCC = FourCC.RGBFP32;
                    dwPFBitCount = 0;
                    dwFlags |= DDSDFlags.PITCH;
                    dwFlags |= DDSDFlags.LINEARSIZE;
                    dwPFRBitMask = 0x000000;
                    dwPFGBitMask = 0x000000;
                    dwPFBBitMask = 0x000000;
                    dwPFABitMask = 0x000000;
                    break;

                case Pixel_Format.RGBFP16:
                    dwPFFlags = DDPFFlags.FOURCC;
                    dwPFFourCC = FourCC.RGBFP16;
                    dwPFBitCount = 0;
                    dwFlags |= DDSDFlags.PITCH;
                    dwFlags |= DDSDFlags.LINEARSIZE;
                    dwPFRBitMask = 0x000000;
                    dwPFGBitMask = 0x000000;
                    dwPFBBitMask = 0x000000;
                    dwPFABitMask = 0x000000;
                    break;

                // V8U8 is described only through the BUMPDUDV flag and two byte masks, with fourCC
                // 0.
                case Pixel_Format.V8U8:
                    dwPFFlags = DDPFFlags.BUMPDUDV;
                    dwPFFourCC = FourCC.None;//obsolete, don't want it
                    dwPFBitCount = 16;
                    dwFlags |= DDSDFlags.PITCH;
                    dwFlags |= DDSDFlags.LINEARSIZE;
                    dwPFRBitMask = 0x0000FF;
                    dwPFGBitMask = 0x00FF00;
                    dwPFBBitMask = 0x000000;
                    dwPFABitMask = 0x000000;
                    break;

                // G8B8 reuses the alpha-plus-luminance flags, with green in the low byte and blue
                // in the high byte.
                case Pixel_Format.G8B8:
                    dwPFFlags = DDPFFlags.ALPHAPIXELS | DDPFFlags.LUMINANCE;
                    dwPFFourCC = FourCC.None;//obsolete, don't want it
                    dwPFBitCount = 16;
                    dwFlags |= DDSDFlags.PITCH;
                    dwPFRBitMask = 0x000000;
                    dwPFGBitMask = 0x0000FF;
                    dwPFBBitMask = 0x00FF00;
                    dwPFABitMask = 0x000000;
                    break;
            }

            // The header array backs the stream. It keeps the written bytes after the stream and
            // writer are closed, and it is what the method returns.
            byte[] header = new byte[128];
            MemoryStream ms = new MemoryStream(header);
            // BinaryWriter always writes numbers little-endian; the encoding passed here only
            // matters for text, and no text is written.
            BinaryWriter writer = new BinaryWriter(ms, System.Text.Encoding.BigEndianUnicode);
            writer.Write(magic);
            writer.Write(structSize);
            // Every enum value is cast to int, so each field takes exactly 4 bytes.
            writer.Write((int)dwFlags);
            writer.Write(dwHeight);
            writer.Write(dwWidth);
            writer.Write(dwPitchOrLinearSize);
            writer.Write(dwDepth);
            writer.Write(dwMipMapCount);
            // The 44 reserved bytes bring the offset to 76, where the pixel-format block starts.
            writer.Write(dwReserved1);
            // 0x20 is the 32-byte pixel-format block: size, flags, fourCC, bit count and four
            // masks, 4 bytes each.
            writer.Write(dwSize = 0x20);
            writer.Write((int)dwPFFlags);
            writer.Write((int)dwPFFourCC);
            writer.Write(dwPFBitCount);
            writer.Write(dwPFRBitMask);
            writer.Write(dwPFGBitMask);
            writer.Write(dwPFBBitMask);
            writer.Write(dwPFABitMask);
            // The caps word at offset 108 is always this fixed value, which equals COMPLEX |
            // TEXTURE | MIPMAP from DDSCAPSFlags (0x8 + 0x1000 + 0x400000). The dwCaps value
            // worked out above only chooses what goes in the next field.
            writer.Write(0x401008);

            // Each branch writes 8 bytes at offset 112, filling caps2 and the field after it.
            // Caps2 gets the cube face bits only when dwCaps is not None and the type is not 1. A
            // 2D texture without mipmaps, and a Textures_3D block, always get zero here.
            if (dwCaps == DDSCAPSFlags.None)
            {
                writer.Write(DwReserved2 = 0x000000);
            }
            else if (bitmDataBlock.Type.Value == 1)
                writer.Write((long)0x0);
            else
                writer.Write((long)dwCaps2);


            // The last 8 bytes fill offsets 120 to 127, so the writer ends exactly at the 128-byte
            // end of the header array.
            writer.Write(DwReserved2 = 0x000000);

            writer.Flush();
            ms.Close();
            writer.Close();
            return header;
        }

        /// <summary>
        /// Header flags that tell a reader which size, pitch, depth and mipmap fields to read.
        /// MIPMAPCOUNT is not set by DDSHeaderBuilder.
        /// </summary>
        [Flags]
        public enum DDSDFlags : long
        {
            None = 0x000000,
            CAPS = 0x000001,
            HEIGHT = 0x000002,
            WIDTH = 0x000004,
            PITCH = 0x000008,
            PIXELFORMAT = 0x001000,
            MIPMAPCOUNT = 0x020000,
            LINEARSIZE = 0x080000,
            DEPTH = 0x800000,
        }

        /// <summary>
        /// Pixel-format flags; they select which of the fourCC, bit count and mask fields are read.
        /// </summary>
        [Flags]
        public enum DDPFFlags : Int32
        {
            None = 0x000000,	// no flags
            ALPHAPIXELS = 0x000001,	// alpha in pixel format is valid
            ALPHA = 0x000002,	// alpha only w/ no color data (and no fourCC and bit depth info)
            FOURCC = 0x000004,	// fourCC is valid
            PALETTEINDEXED4 = 0x000008,	// has palette indices 16 color
            PALETTEINDEXED8 = 0x000020,	// has palette indices 256 color
            RGB = 0x000040,	// RGBA data
            LUMINANCE = 0x020000,	// Y and AY are valid
            BUMPDUDV = 0x080000,	// used for n-map channel representation
        }

        /// <summary>
        /// Capability bits. dwCaps only decides how the caps2 field is written, because the caps
        /// word itself is written as a fixed value.
        /// </summary>
        [Flags]
        public enum DDSCAPSFlags : long
        {
            None = 0x000000,
            COMPLEX = 0x000008,	// set if more than one surface (bitmap has cubemap and/or mipmaps)
            TEXTURE = 0x001000,	// always set
            MIPMAP = 0x400000,	// set if bitmap has mipmaps
        }

        /// <summary>
        /// VOLUME has the same value as CUBEMAP_NEGATIVEY, so the Textures_3D case sets that bit by
        /// the CUBEMAP_NEGATIVEY name.
        /// </summary>
        [Flags]
        public enum DDSCAPS2Flags : long
        {
            None = 0x000000,	// always NONE per specification
            CUBEMAP = 0x000200,	// set when bitmap is a cubemap
            CUBEMAP_POSITIVEX = 0x000400,	// positiveX cubemap surface
            CUBEMAP_NEGATIVEX = 0x000800,	// negativeX cubemap surface
            CUBEMAP_POSITIVEY = 0x001000,	// positiveY cubemap surface
            CUBEMAP_NEGATIVEY = 0x002000,	// negativeY cubemap surface
            CUBEMAP_POSITIVEZ = 0x004000,	// positiveZ cubemap surface
            CUBEMAP_NEGATIVEZ = 0x008000,	// negativeZ cubemap surface
            VOLUME = 0x002000,	// set when bitmap is a volume (3D)
        }

        /// <summary>
        /// Source pixel format numbers, read from the block's Format value. The Unused entries have
        /// no case in the builder and so get the zero defaults.
        /// </summary>
        public enum Pixel_Format : short
        {
            A8 = 0x0,
            Y8 = 0x1,
            AY8 = 0x2,
            A8Y8 = 0x3,
            Unused1 = 0x4,
            Unused2 = 0x5,
            R5G6B5 = 0x6,
            Unused3 = 0x7,
            A1R5G5B5 = 0x8,
            A4R4G4B4 = 0x9,
            X8R8G8B8 = 0xA,
            A8R8G8B8 = 0xB,
            Unused4 = 0xC,
            Unused5 = 0xD,
            DXT1 = 0xE,
            DXT3 = 0xF,
            DXT5 = 0x10,
            P8Bump = 0x11,
            P8 = 0x12,
            ARGBFP32 = 0x13,
            RGBFP32 = 0x14,
            RGBFP16 = 0x15,
            V8U8 = 0x16, //UNSURE
            G8B8 = 0x17, //UNSURE only pixeldata is written, magic number stays
        }

        /// <summary>
        /// Source bitmap type numbers, read from the block's Type value. Textures_3D is the value 1
        /// that the caps2 write checks directly.
        /// </summary>
        public enum BitmapType : short
        {
            Textures_2D = 0x0,
            Textures_3D = 0x1,
            CubeMaps = 0x2,
            White = 0x3, //UNSURE, only Type == white and mipmaps present
        }

        /// <summary>
        /// Declared as long but written as a 4-byte int. Several names share a value, including 0
        /// for many entries and one value for both P8 and P8Bump, so two formats can produce the
        /// same fourCC in the header.
        /// </summary>
        public enum FourCC : long
        {
            None = 0x00000000,
            A8 = 0x0000001C,   // surface is 8bit alpha channel
            Y8 = 0x00000032,   // luminance 8 -- surface is 8bit color channel (all channels are color)
            AY8 = 0x00000000,  // luminance 8 wtf, got it from DDSPlugin
            A8Y8 = 0x00000033,   // luminance 8 with alpha
            Unused1 = 0x00000000,
            Unused2 = 0x00000000,
            R5G6B5 = 0x00000000,
            Unused3 = 0x00000000,
            A1R5G5B5 = 0x00000019,  // surface is 15 bit rgb ARGB, top bit is alpha
            A4R4G4B4 = 0x0000001A,  // surface is 12 bit ARGB
            X8R8G8B8 = 0x00000016,  // surface is 24 bit RGB ignore 8 bits, not supported via OpenGL, but supported by halo
            A8R8G8B8 = 0x00000015,  // surface is 32 bit ARGB, top bits are alpha
            Unused4 = 0x00000000,
            Unused5 = 0x00000000,
            DXT1 = 0x31545844,    // DXT1 fourcc
            DXT3 = 0x33545844,    // DXT3 fourcc
            DXT5 = 0x35545844,    // DXT5 fourcc
            P8Bump = 0x20503850,   // P8   fourcc
            P8 = 0x20503850,   // P8   fourcc
            ARGBFP32 = 0x00000074,   // surface is 128 bit ARGB with 32 bit per chanel float
            RGBFP32 = 0x00000072,   // surface is 128 bit ARGB with 32 bit per chanel float, w/o alpha data
            RGBFP16 = 0x0000006F,   // surface is float RGB w/o alpha data
            V8U8 = 0x00000000,   // surface is 16 bit sign real bump map surface UNSURE
            G8B8 = 0x00000000,   // surface is 16 bit sign luminance
        }
    }
}
