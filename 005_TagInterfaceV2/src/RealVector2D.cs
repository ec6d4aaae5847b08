namespace TagInterfaceV2
{
    public class RealVector2D : Field
    {
        public float I, J;

        public float[] Value
        {
            get { return new float[] { I, J }; }
            set { I = value[0]; J = value[1]; }
        }

        public override object FieldValue
        {
            get { return Value; }
            // Anything that is not a float[] becomes null, and the setter then throws
            // NullReferenceException.
            set { Value = value as float[]; }
        }

        public RealVector2D() { }
        public RealVector2D(float i, float j) { I = i; J = j; }
		public RealVector2D(RealVector2D value) : this(value.I, value.J) {}
		public override object Clone() { return new RealVector2D(this); }
		public override bool Equals(object obj)
		{
			RealVector2D other = obj as RealVector2D;
			if (other == null) return (false);
			if (other.I != I) return (false);
			if (other.J != J) return (false);
			return (true);
		}
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
		internal override void Load(EndianReader er)
		{
			I = er.ReadSingle();
			J = er.ReadSingle();
		}
		internal override void Save(EndianWriter ew)
		{
			ew.Write(I);
			ew.Write(J);
		}
	}
}
