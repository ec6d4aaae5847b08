/*
 * Keeps a pair of angle limits in degrees and stores them as two radian floats, Lower then Upper.
 * It uses Angle's conversion helpers in both directions, and Value packs the pair into a
 * two-element array.
 */
namespace TagInterfaceV2
{
    public class AngleBounds : Field
    {
        public float Lower, Upper;

        public float[] Value
        {
            // Each get builds a new array, so changing its elements leaves Lower and Upper
            // unchanged; assign the whole property to update them.
            get { return new float[] { Lower, Upper }; }
            // Index 0 goes to Lower and index 1 to Upper. A shorter array throws
            // IndexOutOfRangeException, and null throws NullReferenceException.
            set { Lower = value[0]; Upper = value[1]; }
        }

        public override object FieldValue
        {
            get { return Value; }
            // `as` turns anything that is not a float[] into null, and the Value setter then
            // throws NullReferenceException.
            set { Value = value as float[]; }
        }

        public AngleBounds() { }
        public AngleBounds(float lower, float upper) { Lower = lower; Upper = upper; }
        public AngleBounds(AngleBounds value) : this(value.Lower, value.Upper) { }
        public override object Clone() { return new AngleBounds(this); }
        public override bool Equals(object obj)
        {
            AngleBounds other = obj as AngleBounds;
            // Only another AngleBounds can be equal; a float[] holding the same two values is not.
            if (other == null) return (false);
            if (other.Lower != Lower) return (false);
            if (other.Upper != Upper) return (false);
            return (true);
        }
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
        public override string ToString() { return Lower.ToString() + " to " + Upper.ToString(); }

        internal override void Load(EndianReader er)
        {
            // The read order, Lower then Upper, must match the write order in Save.
            Lower = Angle.ConvertFromRadian(er.ReadSingle());
            Upper = Angle.ConvertFromRadian(er.ReadSingle());
        }
        internal override void Save(EndianWriter ew)
        {
            ew.Write(Angle.ConvertToRadian(Lower));
            ew.Write(Angle.ConvertToRadian(Upper));
        }
    }
}
