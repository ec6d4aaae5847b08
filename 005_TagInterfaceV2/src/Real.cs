/*
 * Wraps one float that is stored exactly as it is, with no radian conversion, and read and written
 * through the reader's and writer's float methods. Implicit conversions let it mix freely with
 * float. The comparison operators return bool and the arithmetic operators return a plain float.
 */
namespace TagInterfaceV2
{
    public class Real : Field
    {
        public float Value;

        public override object FieldValue
        {
            get { return Value; }
            // Unboxing accepts only a boxed float; a boxed double or int throws
            // InvalidCastException.
            set { Value = (float)value; }
        }

        public Real() { }
        public Real(float value) { Value = value; }
        public Real(Real value) : this(value.Value) { }

        /// <summary>
        /// Besides another Real with the same Value, a boxed float of the same value also counts as
        /// equal.
        /// </summary>
        public override bool Equals(object obj) { return (obj is Real ? Value.Equals(((Real)obj).Value) : Value.Equals(obj)); }
        /// <summary>
        /// The hash is taken from Value, so Reals that are equal hash alike.
        /// </summary>
        public override int GetHashCode() { return (Value.GetHashCode()); }
        public override string ToString() { return Value.ToString(); }
        public override object Clone() { return new Real(this); }
        internal override void Load(EndianReader er) { Value = er.ReadSingle(); }
        internal override void Save(EndianWriter ew) { ew.Write(Value); }

        /// <summary>
        /// Converting a null Real to float throws NullReferenceException.
        /// </summary>
        public static implicit operator float(Real value) { return value.Value; }
        public static implicit operator Real(float value) { return new Real(value); }

        /// <summary>
        /// The operator reads Value from both sides, so comparing with null, as in r == null,
        /// throws NullReferenceException instead of returning false.
        /// </summary>
        public static bool operator ==(Real lhs, Real rhs) { return (lhs.Value == rhs.Value); }
        public static bool operator !=(Real lhs, Real rhs) { return !(lhs.Value == rhs.Value); }
        public static bool operator >=(Real lhs, Real rhs) { return (lhs.Value >= rhs.Value); }
        public static bool operator <=(Real lhs, Real rhs) { return (lhs.Value <= rhs.Value); }
        public static bool operator >(Real lhs, Real rhs) { return (lhs.Value > rhs.Value); }
        public static bool operator <(Real lhs, Real rhs) { return (lhs.Value < rhs.Value); }

        /// <summary>
        /// The result is a float, not a Real. For example, 1.5 + 2 gives 3.5f, and the implicit
        /// conversion can wrap it into a new Real.
        /// </summary>
        public static float operator +(Real lhs, Real rhs) { return (lhs.Value + rhs.Value); }
        public static float operator -(Real lhs, Real rhs) { return (lhs.Value - rhs.Value); }
        public static float operator *(Real lhs, Real rhs) { return (lhs.Value * rhs.Value); }
        public static float operator /(Real lhs, Real rhs) { return (lhs.Value / rhs.Value); }
    }
}
