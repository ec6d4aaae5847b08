/*
 * Holds a 2D point as two raw floats, X then Y, read and written without conversion. Value and
 * FieldValue exchange them as a two-element array, and Equals compares them exactly.
 */
namespace TagInterfaceV2
{
    public class RealPoint2D : Field
    {
        public float X, Y;

        public float[] Value
        {
            // Each get returns a fresh array, so editing it does not move the point.
            get { return new float[] { X, Y }; }
            // Index 0 goes to X and index 1 to Y. A shorter array throws IndexOutOfRangeException.
            set { X = value[0]; Y = value[1]; }
        }
        public override object FieldValue
        {
            get { return Value; }
            // Anything that is not a float[] becomes null, and the setter then throws
            // NullReferenceException.
            set { Value = value as float[]; }
        }

        public RealPoint2D() { }
        public RealPoint2D(float x, float y) { X = x; Y = y; }
        public RealPoint2D(RealPoint2D value) : this(value.X, value.Y) { }
        public override object Clone()
        {
            return new RealPoint2D(this);
        }
        public override bool Equals(object obj)
        {
            RealPoint2D other = obj as RealPoint2D;
            if (other == null) return (false);
            // The != operator makes NaN unequal to itself, so a point holding NaN never equals
            // another point.
            if (other.X != X) return (false);
            if (other.Y != Y) return (false);
            return (true);
        }
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
        internal override void Load(EndianReader er)
        {
            // X is read before Y, in the same order that Save writes them.
            X = er.ReadSingle();
            Y = er.ReadSingle();
        }
        internal override void Save(EndianWriter ew)
        {
            ew.Write(X);
            ew.Write(Y);
        }
    }
}
