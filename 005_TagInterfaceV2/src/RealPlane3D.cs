/*
 * Holds four floats, stored raw in field order I, J, D, K with no conversion. D comes third and K
 * fourth, both in the stream and in the Value array. Equals compares all four exactly.
 */
namespace TagInterfaceV2
{
    public class RealPlane3D : Field
    {
        public float I, J, D, K;

        public float[] Value
        {
            // A new array is built on each get, with D at index 2 and K at index 3.
            get { return new float[] { I, J, D, K }; }
            // Needs at least four elements; index 2 goes to D and index 3 to K.
            set { I = value[0]; J = value[1]; D = value[2]; K = value[3]; }
        }

        public override object FieldValue
        {
            get { return Value; }
            // Anything that is not a float[] becomes null, and the setter then throws
            // NullReferenceException.
            set { Value = value as float[]; }
        }
        public RealPlane3D() { }
        public RealPlane3D(float i, float j, float d, float k) { I = i; J = j; D = d; K = k; }
		public RealPlane3D(RealPlane3D value) : this(value.I, value.J, value.D, value.K) { }
		public override object Clone() { return new RealPlane3D(this); }
		public override bool Equals(object obj)
		{
			RealPlane3D other = obj as RealPlane3D;
			if (other == null) return (false);
			if (other.I != I) return (false);
			if (other.J != J) return (false);
			if (other.D != D) return (false);
			if (other.K != K) return (false);
			return (true);
		}
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
		internal override void Load(EndianReader er)
		{
			// Reads in the order I, J, D, K, the same order that Save writes.
			I = er.ReadSingle();
			J = er.ReadSingle();
			D = er.ReadSingle();
			K = er.ReadSingle();
		}
		internal override void Save(EndianWriter ew)
		{
			ew.Write(I);
			ew.Write(J);
			ew.Write(D);
			ew.Write(K);
		}
	}
}
