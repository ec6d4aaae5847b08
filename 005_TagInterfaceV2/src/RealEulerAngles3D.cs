/*
 * Keeps three angles, Y, P and R, in degrees in memory and stores them as three radian floats.
 * Angle's helpers convert them in Load and Save. Equals needs another RealEulerAngles3D whose
 * three components match exactly.
 */
namespace TagInterfaceV2
{
    public class RealEulerAngles3D : Field
    {
        public float Y, P, R;

        public float[] Value
        {
            // Each get builds a new array, so editing it leaves the fields unchanged.
            get { return new float[] { Y, P, R }; }
            // Needs at least three elements, in the order Y, P, R.
            set { Y = value[0]; P = value[1]; R = value[2]; }
        }

        public override object FieldValue
        {
            get { return Value; }
            // A value that is not a float[] becomes null through `as`, so the setter throws
            // NullReferenceException.
            set { Value = value as float[]; }
        }

        public RealEulerAngles3D() { }
        public RealEulerAngles3D(float y, float p, float r) { Y = y; P = p; R = r; }
		public RealEulerAngles3D(RealEulerAngles3D value) : this(value.Y, value.P, value.R) {}
		public override object Clone() { return new RealEulerAngles3D(this); }
		public override bool Equals(object obj)
		{
			RealEulerAngles3D other = obj as RealEulerAngles3D;
			if (other == null) return (false);
			if (other.Y != Y) return (false);
			if (other.P != P) return (false);
			if (other.R != R) return (false);
			return (true);
		}
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
		internal override void Load(EndianReader er)
		{
			// The order Y, P, R must match the order Save writes; a swapped order would exchange
			// the angles.
			Y = Angle.ConvertFromRadian(er.ReadSingle());
			P = Angle.ConvertFromRadian(er.ReadSingle());
			R = Angle.ConvertFromRadian(er.ReadSingle());
		}
		internal override void Save(EndianWriter ew)
		{
			ew.Write(Angle.ConvertToRadian(Y));
			ew.Write(Angle.ConvertToRadian(P));
			ew.Write(Angle.ConvertToRadian(R));
		}
	}
}
