/*
 * Holds a 3D point as three raw floats, X, Y, Z, stored in that order without conversion. Value
 * and FieldValue exchange them as an array, and Equals needs another RealPoint3D.
 */
namespace TagInterfaceV2
{
    public class RealPoint3D : Field
    {
        public float X, Y, Z;

        public float[] Value
        {
            // Each get builds a new array.
            get { return new float[] { X, Y, Z }; }
            // Needs at least three elements, in the order X, Y, Z.
            set { X = value[0]; Y = value[1]; Z = value[2]; }
        }

        public override object FieldValue
        {
            get { return Value; }
            // Anything that is not a float[] becomes null, and the setter then throws
            // NullReferenceException.
            set { Value = value as float[]; }
        }

        public RealPoint3D() { }
        public RealPoint3D(float x, float y, float z) { X = x; Y = y; Z = z; }
		public RealPoint3D(RealPoint3D value) : this(value.X, value.Y, value.Z) {}
		public override object Clone() { return new RealPoint3D(this); }
		public override bool Equals(object obj)
		{
			RealPoint3D other = obj as RealPoint3D;
			if (other == null) return (false);
			// float.Equals treats NaN as equal to NaN, so two points holding NaN in the same
			// component still compare equal.
			return (X.Equals(other.X) && Y.Equals(other.Y) && Z.Equals(other.Z));
		}
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
		internal override void Load(EndianReader er)
		{
			// The order X, Y, Z matches the order Save writes.
			X = er.ReadSingle();
			Y = er.ReadSingle();
			Z = er.ReadSingle();
		}
		internal override void Save(EndianWriter ew)
		{
			ew.Write(X);
			ew.Write(Y);
			ew.Write(Z);
		}
	}
}
