namespace TagInterfaceV2
{
    /// <summary>
    /// An enumerated value. Type picks the width: Byte_Enum is one byte, any other type two.
    /// </summary>
    public class Enum : Field
    {
        public FieldType Type;
        public int Value;

        public override object FieldValue
        {
            get { return Value; }
            set { Value = (int)value; }
        }

        public Enum() : this(FieldType.Enum) { }
        public Enum(FieldType type) { Type = type; }
        public override object Clone() { return MemberwiseClone(); }

        private int Size { get { return (Type == FieldType.Byte_Enum) ? 1 : 2; } }
        internal override void Load(EndianReader er) { Value = ReadSized(er, Size); }
        internal override void Save(EndianWriter ew) { WriteSized(ew, Size, Value); }
    }

    /// <summary>
    /// A set of bits. Type picks the width: Long_Flags four bytes, Byte_Flags one, the word kinds
    /// two.
    /// </summary>
    public class Flags : Field
    {
        public FieldType Type;
        public int Value;

        public override object FieldValue
        {
            get { return Value; }
            set { Value = (int)value; }
        }

        public Flags(FieldType type) { Type = type; }
        public override object Clone() { return MemberwiseClone(); }

        private int Size
        {
            get { return (Type == FieldType.Long_Flags) ? 4 : (Type == FieldType.Byte_Flags) ? 1 : 2; }
        }
        internal override void Load(EndianReader er) { Value = ReadSized(er, Size); }
        internal override void Save(EndianWriter ew) { WriteSized(ew, Size, Value); }
    }

    /// <summary>
    /// The index of an element in another block. Type picks the width: Byte_Block_Index one
    /// byte, Long_Block_Index four, Short_Block_Index two.
    /// </summary>
    public class BlockIndex : Field
    {
        public FieldType Type;
        public int Value;

        public override object FieldValue
        {
            get { return Value; }
            set { Value = (int)value; }
        }

        public BlockIndex(FieldType type) { Type = type; }
        public override object Clone() { return MemberwiseClone(); }

        private int Size
        {
            get { return (Type == FieldType.Long_Block_Index) ? 4 : (Type == FieldType.Byte_Block_Index) ? 1 : 2; }
        }
        internal override void Load(EndianReader er) { Value = ReadSized(er, Size); }
        internal override void Save(EndianWriter ew) { WriteSized(ew, Size, Value); }
    }
}
