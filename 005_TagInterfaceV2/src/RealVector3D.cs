/*
 * Holds a 3D vector as three raw floats, I, J, K, stored in that order without conversion. Value
 * and FieldValue exchange them as an array, and Equals needs another RealVector3D.
 */
namespace TagInterfaceV2
{
    public class RealVector3D : Field
    {
        public float I, J, K;

        public float[] Value
        {
            // Each get returns a new array.
            get { return new float[] { I, J, K }; }
            // Needs at least three elements, in the order I, J, K.
            set { I = value[0]; J = value[1]; K = value[2]; }
        }

        public override object FieldValue
        {
            get { return Value; }
            // Anything that is not a float[] becomes null, and the setter then throws
            // NullReferenceException.
            set { Value = value as float[]; }
        }

        public RealVector3D() { }
        public RealVector3D(float i, float j, float k) { I = i; J = j; K = k; }
		public RealVector3D(RealVector3D value) : this(value.I, value.J, value.K) {}
		public override object Clone() { return new RealVector3D(this); }
		public override bool Equals(object obj)
		{
			RealVector3D other = obj as RealVector3D;
			if (other == null) return (false);
			// float.Equals counts NaN as equal to NaN, unlike the != tests that the plane and
			// quaternion classes use.
			return (I.Equals(other.I) && J.Equals(other.J) && K.Equals(other.K));
		}
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
		internal override void Load(EndianReader er)
		{
			// Reads I, J, K in the same order that Save writes them.
			I = er.ReadSingle();
			J = er.ReadSingle();
			K = er.ReadSingle();
		}
		internal override void Save(EndianWriter ew)
		{
			ew.Write(I);
			ew.Write(J);
			ew.Write(K);
		}
	}
}
