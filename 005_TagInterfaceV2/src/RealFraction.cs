/*
 * Wraps a single float that is stored without conversion, through the reader's and writer's float
 * methods. Nothing limits Value to any range: Load keeps whatever float it reads, and the setters
 * accept any float. Implicit conversions and operators let it be used like a float.
 */
namespace TagInterfaceV2
{
    public class RealFraction : Field
    {
        public float Value;

        public override object FieldValue
        {
            get { return Value; }
            // Only a boxed float unboxes here; any other boxed type throws InvalidCastException.
            set { Value = (float)value; }
        }

        public RealFraction() { }
        public RealFraction(float value) { Value = value; }
        public RealFraction(RealFraction value) : this(value.Value) { }

        /// <summary>
        /// A boxed float with the same value is also treated as equal, not only another
        /// RealFraction.
        /// </summary>
        public override bool Equals(object obj) { return (obj is RealFraction ? Value.Equals(((RealFraction)obj).Value) : Value.Equals(obj)); }
        /// <summary>
        /// The hash comes from Value, in line with Equals.
        /// </summary>
        public override int GetHashCode() { return (Value.GetHashCode()); }
        public override string ToString() { return Value.ToString(); }
        public override object Clone() { return new RealFraction(this); }
        internal override void Load(EndianReader er) { Value = er.ReadSingle(); }
        internal override void Save(EndianWriter ew) { ew.Write(Value); }

        /// <summary>
        /// Converting a null reference this way throws NullReferenceException.
        /// </summary>
        public static implicit operator float(RealFraction value) { return value.Value; }
        public static implicit operator RealFraction(float value) { return new RealFraction(value); }

        /// <summary>
        /// Both operands are dereferenced, so a null on either side throws instead of comparing.
        /// </summary>
        public static bool operator ==(RealFraction lhs, RealFraction rhs) { return (lhs.Value == rhs.Value); }
        public static bool operator !=(RealFraction lhs, RealFraction rhs) { return !(lhs.Value == rhs.Value); }
        public static bool operator >=(RealFraction lhs, RealFraction rhs) { return (lhs.Value >= rhs.Value); }
        public static bool operator <=(RealFraction lhs, RealFraction rhs) { return (lhs.Value <= rhs.Value); }
        public static bool operator >(RealFraction lhs, RealFraction rhs) { return (lhs.Value > rhs.Value); }
        public static bool operator <(RealFraction lhs, RealFraction rhs) { return (lhs.Value < rhs.Value); }

        /// <summary>
        /// The sum is a plain float; for example, 0.25 + 0.5 gives 0.75f, which can exceed 1
        /// without any check.
        /// </summary>
        public static float operator +(RealFraction lhs, RealFraction rhs) { return (lhs.Value + rhs.Value); }
        public static float operator -(RealFraction lhs, RealFraction rhs) { return (lhs.Value - rhs.Value); }
        public static float operator *(RealFraction lhs, RealFraction rhs) { return (lhs.Value * rhs.Value); }
        public static float operator /(RealFraction lhs, RealFraction rhs) { return (lhs.Value / rhs.Value); }
    }
}
