/*
 * Holds a string ID as text, read and written as a fixed 0x80-byte (128) ASCII field.
 */
namespace TagInterfaceV2
{
    public class StringID : Field
    {
        public string Value = string.Empty;

        public override object FieldValue
        {
            get { return Value; }
            // Anything other than a string sets Value to null.
            set { Value = value as string; }
        }

        public StringID() : base() { }
        public StringID(string value)
        {
            Value = value;
        }

        public StringID(StringID value) : this(value.Value) { }
        public override object Clone()
        {
            return new StringID(this);
        }

        internal override void Load(EndianReader er)
        {
            Value = er.ReadASCIIString(0x80);
        }

        internal override void Save(EndianWriter ew)
        {
            ew.Write(Value, 0x80);
        }
    }
}
