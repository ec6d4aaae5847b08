namespace TagInterfaceV2
{
    /// <summary>
    /// Value bytes of padding: skipped on Load, written as zeros on Save.
    /// </summary>
    public class Pad : Field
    {
        public int Value;

        public override object FieldValue
        {
            get { return Value; }
            set { Value = (int)value; }
        }

        public Pad(int length) { Value = length; }
        public override object Clone() { return MemberwiseClone(); }
        internal override void Load(EndianReader er) { er.ReadBytes(Value); }
        internal override void Save(EndianWriter ew) { ew.Write(new byte[Value]); }
    }
}
