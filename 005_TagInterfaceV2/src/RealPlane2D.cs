/*
 * Holds three floats, I, J and D, stored raw in that order with no conversion. Value copies them
 * out to an array and back in, and Equals compares them exactly.
 */
namespace TagInterfaceV2
{
    public class RealPlane2D : Field
    {
        public float I, J, D;

        public float[] Value
        {
            // Each get returns a new array; writes to it do not reach the fields.
            get { return new float[] { I, J, D }; }
            // Needs at least three elements, in the order I, J, D.
            set { I = value[0]; J = value[1]; D = value[2]; }
        }

        public override object FieldValue
        {
            get { return Value; }
            // A value that is not a float[] turns into null, and the Value setter then throws
            // NullReferenceException.
            set { Value = value as float[]; }
        }
        public RealPlane2D() { }
        public RealPlane2D(float i, float j, float d) { I = i; J = j; D = d; }
		public RealPlane2D(RealPlane2D value) : this(value.I, value.J, value.D) {}
		public override object Clone() { return new RealPlane2D(this); }
		public override bool Equals(object obj)
		{
			RealPlane2D other = obj as RealPlane2D;
			if (other == null) return (false);
			if (other.I != I) return (false);
			if (other.J != J) return (false);
			if (other.D != D) return (false);
			return (true);
		}
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
		internal override void Load(EndianReader er)
		{
			// The read order I, J, D matches the write order in Save.
			I = er.ReadSingle();
			J = er.ReadSingle();
			D = er.ReadSingle();
		}
		internal override void Save(EndianWriter ew)
		{
			ew.Write(I);
			ew.Write(J);
			ew.Write(D);
		}
	}
}
