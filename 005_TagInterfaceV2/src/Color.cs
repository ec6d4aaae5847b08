/*
 * Holds a colour as four separate bytes and packs them into one 32-bit value for storage. Load
 * splits the double word by shifting, and Save shifts the bytes back and ORs them together.
 */
namespace TagInterfaceV2
{
    /// <summary>
    /// A 32-bit colour of four byte components, stored as one double word 0xAARRGGBB.
    /// </summary>
    public class Color : Field
    {
        public byte A, R, G, B;

        public byte[] Value
        {
            get { return new byte[] { A, R, G, B }; }
            // The setter reads indexes 0 to 3 in A, R, G, B order, so it needs an array of at
            // least four bytes.
            set { A = value[0]; R = value[1]; G = value[2]; B = value[3]; }
        }

        public override object FieldValue
        {
            get { return Value; }
            set { Value = value as byte[]; }
        }

        public Color() { }
        public Color(byte a, byte r, byte g, byte b) { A = a; R = r; G = g; B = b; }
        /// <summary>
        /// Alpha stays 0.
        /// </summary>
        public Color(byte r, byte g, byte b) { R = r; G = g; B = b; }
        public override object Clone() { return MemberwiseClone(); }
        internal override void Load(EndianReader er)
        {
            uint value = er.ReadUInt32();
            A = (byte)(value >> 24);
            R = (byte)(value >> 16);
            G = (byte)(value >> 8);
            B = (byte)value;
        }
        internal override void Save(EndianWriter ew)
        {
            // For example, A=0x80, R=0x10, G=0x20, B=0x30 packs to 0x80102030. The shifts are done
            // as int and the result is then cast to uint.
            ew.Write((uint)(A << 24 | R << 16 | G << 8 | B));
        }
    }
}
