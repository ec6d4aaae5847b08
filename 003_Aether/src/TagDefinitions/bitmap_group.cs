/*
 * Lays out a bitmap tag as a tree of Definition objects: top-level settings, a Sequences block
 * whose entries each hold a Sprites block, and a Bitmaps block with one bitmap_data_block per
 * image. Each constructor registers its fields with Add in a fixed sequence, with Pad and Skip
 * entries between some of them. The helper methods index into Sequences or Bitmaps, cast the
 * element to its block type and read or write one field; BitmapGroupBox reads Width and Height
 * this way to label a bitmap.
 */
using TagInterfaceV2;

namespace Aether.TagDefinitions
{
    public class bitmap_group : Definition
    {
        public enum EnumType
        {
            Textures2D,
            Textures3D,
            CubeMaps,
            Sprites,
            InterfaceBitmaps
        }

        public enum EnumFormat
        {
            CompressedColorKeyTransparency,
            CompressedExplicitAlpha,
            CompressedInterpolatedAlpha,
            Color16bit,
            Color32bit,
            Monochrome
        }

        public enum EnumUsage
        {
            AlphaBlend,
            Default,
            HeightMap,
            DetailMap,
            LightMap,
            VectorMap
        }

        /// <summary>
        /// The values are single bits, so several can be combined in the one Flags field.
        /// </summary>
        [System.Flags]
        public enum FlagsFlags
        {
            EnableDiffusionDithering = 0x1,
            DisableHeightMapCompression = 0x2,
            UniformSpriteSequences = 0x4,
            FilthySpriteBugFix = 0x8
        }        
        
        public enum EnumSpriteBudgetSize
        {
            S_32x32,
            S_64x64,
            S_128x128,
            S_512x512
        }
        
        public enum EnumSpriteUsage
        {
            BlendAddSubtractMax,
            MultiplyMin,
            DoubleMultiply
        }
        
        /// <summary>
        /// Enum here is a tag field type, not System.Enum, as the file has no using System; the
        /// nested enums above only name its values.
        /// </summary>
        public Enum Type = new Enum();
        public Enum Format = new Enum();
        public Enum Usage = new Enum();
        public Flags Flags = new Flags(FieldType.Word_Flags);
        public RealFraction DetailFadeFactor = new RealFraction();
        public RealFraction SharpenAmount = new RealFraction();
        public RealFraction BumpHeight = new RealFraction();
        public Enum SpriteBudgetSize = new Enum();
        public ShortInteger SpriteBudgetCount = new ShortInteger();
        public UShortInteger ColorPlateWidth = new UShortInteger();
        public UShortInteger ColorPlateHeight = new UShortInteger();
        public Data CompressedColorPlateData = new Data(false);
        public Data ProcessedPixelData = new Data(false);
        public Real BlurFilterSize = new Real();
        public Real AlphaBias = new Real();
        public ShortInteger MipmapCount = new ShortInteger();
        public Enum SpriteUsage = new Enum();
        public ShortInteger SpriteSpacing = new ShortInteger();
        public Block Sequences = new Block(new bitmap_group_sequence_block(), 0x100);
        public Block Bitmaps = new Block(new bitmap_data_block(), 0x800);

        /// <summary>
        /// Pad(2) sits between SpriteSpacing and Sequences in the registration sequence.
        /// </summary>
        public bitmap_group()
        {
            this.Add(Type);
            this.Add(Format);
            this.Add(Usage);
            this.Add(Flags);
            this.Add(DetailFadeFactor);
            this.Add(SharpenAmount);
            this.Add(BumpHeight);
            this.Add(SpriteBudgetSize);
            this.Add(SpriteBudgetCount);
            this.Add(ColorPlateWidth);
            this.Add(ColorPlateHeight);
            this.Add(CompressedColorPlateData);
            this.Add(ProcessedPixelData);
            this.Add(BlurFilterSize);
            this.Add(AlphaBias);
            this.Add(MipmapCount);
            this.Add(SpriteUsage);
            this.Add(SpriteSpacing);
            this.Add(new Pad(2));
            this.Add(Sequences);
            this.Add(Bitmaps);
        }
        
        /// <summary>
        /// The cast assumes every entry of Sequences is a bitmap_group_sequence_block.
        /// </summary>
        public bitmap_group_sequence_block GetSequence(int element)
        {
            return (bitmap_group_sequence_block)Sequences[element];
        }

        /// <summary>
        /// Looks up the sequence first, then the sprite inside that sequence's Sprites block.
        /// </summary>
        public bitmap_group_sequence_block.bitmap_group_sprite_block GetSequenceSprite(int seq, int element)
        {
            return (bitmap_group_sequence_block.bitmap_group_sprite_block)GetSequence(seq).Sprites[element];
        }

        /// <summary>
        /// Goes through Bitmaps.Elements and casts twice; index must address an existing bitmap
        /// entry.
        /// </summary>
        public void SetPixelOffset(int index, int value)
        {
            ((bitmap_data_block)
                ((Definition)Bitmaps.Elements[index])
                ).PixelsOffset.FieldValue = value;
        }
        /// <summary>
        /// Both values are narrowed to ushort without a check, so 70000 is stored as 4464 and -1 as
        /// 65535.
        /// </summary>
        public void SetSize(int index, int widthValue, int heightValue)
        {
            ((bitmap_data_block)
                ((Definition)Bitmaps.Elements[index])
                ).Width.FieldValue = (ushort)widthValue;
            ((bitmap_data_block)
                ((Definition)Bitmaps.Elements[index])
                ).Height.FieldValue = (ushort)heightValue;
        }

        /// <summary>
        /// The array is handed to a Point2D field built from short integers, so it carries the
        /// registration point's short components.
        /// </summary>
        public void SetRegPoint(int index, short[] reg)
        {
            ((bitmap_data_block)
                ((Definition)Bitmaps.Elements[index])
                ).RegistrationPoint.FieldValue = reg;
        }

        /// <summary>
        /// Reads through the Block indexer, while the setters above go through Bitmaps.Elements.
        /// </summary>
        public bitmap_data_block GetBitmap(int element)
        {
            return (bitmap_data_block)Bitmaps[element];
        }

        #region Sequences Blocks
        public class bitmap_group_sequence_block : Definition
        {
            public String Name = new String();
            public ShortInteger FirstBitmapIndex = new ShortInteger();
            public ShortInteger BitmapCount = new ShortInteger();
            public Block Sprites = new Block(new bitmap_group_sprite_block(), 0x40);

            /// <summary>
            /// Pad(0x10) follows the Sprites block in the layout.
            /// </summary>
            public bitmap_group_sequence_block()
            {
                this.Add(Name);
                this.Add(FirstBitmapIndex);
                this.Add(BitmapCount);
                this.Add(Sprites);
                this.Add(new Pad(0x10));
            }

            public class bitmap_group_sprite_block : Definition
            {
                public Real Left = new Real();
                public Real Right = new Real();
                public Real Top = new Real();
                public Real Bottom = new Real();
                public RealPoint2D RegistrationPoint = new RealPoint2D();
                
                /// <summary>
                /// Six bytes of padding come before Left in each sprite.
                /// </summary>
                public bitmap_group_sprite_block()
                {
                    this.Add(new Pad(6));
                    this.Add(Left);
                    this.Add(Right);
                    this.Add(Top);
                    this.Add(Bottom);
                    this.Add(RegistrationPoint);
                }
            }
        }
        #endregion

        #region Bitmaps Block
        public class bitmap_data_block : Definition
        {
            #region Public Enums
            public enum EnumType
            {
                Texture2D,
                Texture3D,
                CubeMap,
                White
            }

            /// <summary>
            /// Values are explicit stored codes, with gaps between them, so only the listed codes
            /// have names.
            /// </summary>
            public enum EnumFormat
            {
                A8 = 0x0,
                Y8 = 0x1,
                AY8 = 0x2,
                A8Y8 = 0x3,
                R5G6B6 = 0x6,
                A1R5G5B5 = 0x8,
                A4R4G4B4 = 0x9,
                X8R8G8B8 = 0xA,
                A8R8G8B8 = 0xB,
                DXT1 = 0xE,
                DXT3 = 0xF,
                DXT5 = 0x10,
                P8 = 0x11,
            }

            /// <summary>
            /// Bit values like the top-level flags, though this enum carries no Flags attribute.
            /// </summary>
            public enum FlagsFlags
            {
                PowerOf2Dimensions = 0x1,
                Compressed = 0x2,
                Palettized = 0x4,
                Swizzled = 0x8,
                Linear = 0x10, 
                V16U16 = 0x20
            }
            #endregion

            public Tag Signature = new Tag();
            public UShortInteger Width = new UShortInteger();
            public UShortInteger Height = new UShortInteger();
            public UShortInteger Depth = new UShortInteger();
            public Enum Type = new Enum();
            public Enum Format = new Enum();
            public Flags Flags = new Flags(FieldType.Word_Flags);
            /// <summary>
            /// Short-integer components, matching the short[] that SetRegPoint writes.
            /// </summary>
            public Point2D RegistrationPoint = new Point2D(FieldType.Short_Integer);
            public ShortInteger MipmapCount = new ShortInteger();
            public LongInteger PixelsOffset = new LongInteger();
            public Skip Skip1 = new Skip(12);
            public LongInteger BaseAddress = new LongInteger();
            public LongInteger PixelDataLength = new LongInteger();
            
            /// <summary>
            /// Registration follows the Add calls rather than declaration order: PixelDataLength is
            /// added right after PixelsOffset, ahead of Skip1 and BaseAddress.
            /// </summary>
            public bitmap_data_block()
            {
                this.Add(Signature);
                this.Add(Width);
                this.Add(Height);
                this.Add(Depth);
                this.Add(Type);
                this.Add(Format);
                this.Add(Flags);
                this.Add(RegistrationPoint);
                this.Add(MipmapCount);
                this.Add(new Pad(2));
                this.Add(PixelsOffset);
                this.Add(PixelDataLength);
                // Twelve skipped bytes between PixelDataLength and BaseAddress, so BaseAddress lands
                // at its stored offset.
                this.Add(Skip1);
                this.Add(BaseAddress);            
            }
        }
        #endregion
    }
}
