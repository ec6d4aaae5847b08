/*
 * Defines two field types that each hold a lower and an upper float and read or write them as two
 * consecutive singles, 8 bytes in all. Both types have identical code. Because Equals casts with
 * as, a RealBounds never equals a RealFractionBounds holding the same numbers.
 */
namespace TagInterfaceV2
{
    public class RealBounds : Field
    {
        public float Lower;
        public float Upper;

        /// <summary>
        /// The getter builds a new array on each call, so writing into it does not change the
        /// field. The setter needs an array of at least two elements and ignores any beyond the
        /// second.
        /// </summary>
        public float[] Value
        {
            get { return new float[] { Lower, Upper }; }
            set
            {
                Lower = value[0];
                Upper = value[1];
            }
        }

        public override object FieldValue
        {
            get { return Value; }
            // A value that is not a float[] becomes null through as, and the Value setter then
            // throws NullReferenceException.
            set { Value = value as float[]; }
        }

        public RealBounds() : base() { }
        public RealBounds(float lower, float upper)
        {
            Lower = lower;
            Upper = upper;
        }

        public RealBounds(RealBounds value) : this(value.Lower, value.Upper) { }
        public override object Clone()
        {
            return new RealBounds(this);
        }
        /// <summary>
        /// Compares with !=, so a bound holding NaN never equals anything, itself included.
        /// </summary>
        public override bool Equals(object obj)
        {
            RealBounds other = obj as RealBounds;
            if (other == null)
                return false;
            if(other.Lower!=Lower)
                return false;
            if(other.Upper!=Upper)
                return false;
            return true;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        public override string ToString()
        {
            // Example: bounds 0.5 and 2 print as "0.5 to 2", formatted with the current culture.
            return Lower.ToString() + " to " + Upper.ToString();
        }

        internal override void Load(EndianReader er)
        {
            // Lower is read before Upper, in the same order Save writes them.
            Lower = er.ReadSingle();
            Upper = er.ReadSingle();
        }

        internal override void Save(EndianWriter ew)
        {
            ew.Write(Lower);
            ew.Write(Upper);
        }
    }
    public class RealFractionBounds : Field
    {
        public float Lower;
        public float Upper;

        /// <summary>
        /// Same copy and length rules as RealBounds.Value.
        /// </summary>
        public float[] Value
        {
            get { return new float[] { Lower, Upper }; }
            set
            {
                Lower = value[0];
                Upper = value[1];
            }
        }

        public override object FieldValue
        {
            get { return Value; }
            set { Value = value as float[]; }
        }

        public RealFractionBounds() : base() { }
        public RealFractionBounds(float lower, float upper)
        {
            Lower = lower;
            Upper = upper;
        }

        public RealFractionBounds(RealFractionBounds value) : this(value.Lower, value.Upper) { }
        public override object Clone()
        {
            return new RealFractionBounds(this);
        }

        public override bool Equals(object obj)
        {
            RealFractionBounds other = obj as RealFractionBounds;
            if (other == null)
                return false;
            if (other.Lower != Lower)
                return false;
            if (other.Upper != Upper)
                return false;
            return true;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        public override string ToString()
        {
            return Lower.ToString() + " to " + Upper.ToString();
        }

        internal override void Load(EndianReader er)
        {
            Lower = er.ReadSingle();
            Upper = er.ReadSingle();
        }

        internal override void Save(EndianWriter ew)
        {
            ew.Write(Lower);
            ew.Write(Upper);
        }
    }
}
