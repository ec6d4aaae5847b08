/*
 * Holds a quaternion as four raw floats, I, J, K, W, stored in that order. Values are neither
 * normalized nor converted. Value and FieldValue exchange them as a four-element array, and Equals
 * compares them exactly.
 */
namespace TagInterfaceV2
{
    public class RealQuaternion : Field
    {
        public float I, J, K, W;

        public float[] Value
        {
            // Each get returns a new array, with W last at index 3.
            get { return new float[] { I, J, K, W }; }
            // Needs at least four elements, in the order I, J, K, W.
            set { I = value[0]; J = value[1]; K = value[2]; W = value[3]; }
        }

        public override object FieldValue
        {
            get { return Value; }
            // Anything that is not a float[] becomes null, and the setter then throws
            // NullReferenceException.
            set { Value = value as float[]; }
        }

        public RealQuaternion() { }
        public RealQuaternion(float i, float j, float k, float w) { I = i; J = j; K = k; W = w; }
		public RealQuaternion(RealQuaternion value): this(value.I, value.J, value.K, value.W) {}
		public override object Clone() { return new RealQuaternion(this); }
		public override bool Equals(object obj)
		{
			RealQuaternion other = obj as RealQuaternion;
			if (other == null) return (false);
			// The != tests make a NaN component unequal even to itself.
			if (other.I != I) return (false);
			if (other.J != J) return (false);
			if (other.K != K) return (false);
			if (other.W != W) return (false);
			return (true);
		}
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
		internal override void Load(EndianReader er)
		{
			// Reads in the order I, J, K, W, matching Save.
			I = er.ReadSingle();
			J = er.ReadSingle();
			K = er.ReadSingle();
			W = er.ReadSingle();
		}
		internal override void Save(EndianWriter ew)
		{
			ew.Write(I);
			ew.Write(J);
			ew.Write(K);
			ew.Write(W);
		}
	}
}
