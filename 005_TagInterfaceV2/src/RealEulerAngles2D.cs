/*
 * Keeps two angles, Y and P, in degrees in memory and stores them as two radian floats. The
 * conversion goes through Angle's helpers in Load and Save. Equals compares each component exactly
 * and needs the same type.
 */
namespace TagInterfaceV2
{
    public class RealEulerAngles2D : Field
    {
        public float Y, P;

        public float[] Value
        {
            // Each get returns a new array; changing its elements does not change Y or P.
            get { return new float[] { Y, P }; }
            // Index 0 goes to Y and index 1 to P. A shorter array throws IndexOutOfRangeException.
            set { Y = value[0]; P = value[1]; }
        }

        public override object FieldValue
        {
            get { return Value; }
            // Anything that is not a float[] becomes null, and the Value setter then throws
            // NullReferenceException.
            set { Value = value as float[]; }
        }

        public RealEulerAngles2D() { }
        public RealEulerAngles2D(float y, float p) { Y = y; P = p; }
		public RealEulerAngles2D(RealEulerAngles2D value) : this(value.Y, value.P) {}
		public override object Clone() { return new RealEulerAngles2D(this); }
		public override bool Equals(object obj)
		{
			RealEulerAngles2D other = obj as RealEulerAngles2D;
			if (other == null) return (false);
			if (other.Y != Y) return (false);
			if (other.P != P) return (false);
			return (true);
		}
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
		internal override void Load(EndianReader er)
		{
			// Y is read before P; Save writes them in the same order.
			Y = Angle.ConvertFromRadian(er.ReadSingle());
			P = Angle.ConvertFromRadian(er.ReadSingle());
		}
		internal override void Save(EndianWriter ew)
		{
			ew.Write(Angle.ConvertToRadian(Y));
			ew.Write(Angle.ConvertToRadian(P));
		}
	}
}
