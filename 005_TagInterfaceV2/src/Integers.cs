namespace TagInterfaceV2
{
    /// <summary>
    /// One unsigned byte.
    /// </summary>
    public class ByteInteger : Field
    {
        public byte Value;

        public override object FieldValue
        {
            get { return Value; }
            set { Value = (byte)value; }
        }

        public ByteInteger() { }
        public override object Clone() { return MemberwiseClone(); }
        internal override void Load(EndianReader er) { Value = er.ReadByte(); }
        internal override void Save(EndianWriter ew) { ew.Write(Value); }
    }

    /// <summary>
    /// A signed 16-bit integer. It converts to short, and through short to int, where a number is
    /// expected.
    /// </summary>
    public class ShortInteger : Field
    {
        public short Value;

        public override object FieldValue
        {
            get { return Value; }
            set { Value = (short)value; }
        }

        public ShortInteger() { }
        public override object Clone() { return MemberwiseClone(); }
        internal override void Load(EndianReader er) { Value = er.ReadInt16(); }
        internal override void Save(EndianWriter ew) { ew.Write(Value); }

        public static implicit operator short(ShortInteger value) { return value.Value; }
    }

    /// <summary>
    /// An unsigned 16-bit integer.
    /// </summary>
    public class UShortInteger : Field
    {
        public ushort Value;

        public override object FieldValue
        {
            get { return Value; }
            set { Value = (ushort)value; }
        }

        public UShortInteger() { }
        public override object Clone() { return MemberwiseClone(); }
        internal override void Load(EndianReader er) { Value = er.ReadUInt16(); }
        internal override void Save(EndianWriter ew) { ew.Write(Value); }

        public static explicit operator ushort(UShortInteger value) { return value.Value; }
    }

    /// <summary>
    /// A signed 32-bit integer. It reads as an int wherever one is expected, so two of them
    /// subtract or add as ints; an int becomes a new LongInteger only through an explicit cast.
    /// </summary>
    public class LongInteger : Field
    {
        public int Value;

        public override object FieldValue
        {
            get { return Value; }
            set { Value = (int)value; }
        }

        public LongInteger() { }
        public LongInteger(int value) { Value = value; }
        public override object Clone() { return MemberwiseClone(); }
        internal override void Load(EndianReader er) { Value = er.ReadInt32(); }
        internal override void Save(EndianWriter ew) { ew.Write(Value); }

        public static implicit operator int(LongInteger value) { return value.Value; }
        public static explicit operator LongInteger(int value) { return new LongInteger(value); }
    }

    /// <summary>
    /// Two signed 16-bit integers, lower then upper.
    /// </summary>
    public class ShortIntegerBounds : Field
    {
        public short Lower, Upper;

        public short[] Value
        {
            get { return new short[] { Lower, Upper }; }
            set { Lower = value[0]; Upper = value[1]; }
        }

        public override object FieldValue
        {
            get { return Value; }
            set { Value = value as short[]; }
        }

        public ShortIntegerBounds() { }
        public override object Clone() { return MemberwiseClone(); }
        internal override void Load(EndianReader er)
        {
            Lower = er.ReadInt16();
            Upper = er.ReadInt16();
        }
        internal override void Save(EndianWriter ew)
        {
            ew.Write(Lower);
            ew.Write(Upper);
        }
    }
}
