namespace TagInterfaceV2
{
    /// <summary>
    /// A four-character code, read and written like a group tag (reversed in little-endian files).
    /// </summary>
    public class Tag : Field
    {
        public char[] Value = new char[4];

        public override object FieldValue
        {
            get { return Value; }
            set { Value = value as char[]; }
        }

        public Tag() { }
        public override object Clone() { return new Tag { Value = (char[])Value.Clone() }; }
        internal override void Load(EndianReader er) { Value = er.ReadTag(); }
        internal override void Save(EndianWriter ew) { ew.WriteTag(Value); }
    }
}
