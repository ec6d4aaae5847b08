/*
 * Holds one angle in degrees in memory while the stream stores it in radians. Load turns the float
 * read through EndianReader from radians into degrees, and Save turns it back before writing, so
 * Value and FieldValue only ever hold degrees.
 */
using System;

namespace TagInterfaceV2
{
    public class Angle : Field
    {
        public float Value;

        public override object FieldValue
        {
            get { return Value; }
            // This is an unboxing cast, so it accepts only a boxed float; a boxed double or int
            // throws InvalidCastException.
            set { Value = (float)value; }
        }

        public Angle() { }
        public Angle(float value) { Value = value; }
        public Angle(Angle value) : this(value.Value) { }

        public override bool Equals(object obj)
        {
            Angle other = obj as Angle;
            if (other != null) return (Value.Equals(other.Value));
            // A non-Angle argument is compared with the raw object, so a boxed float holding the
            // same number also counts as equal.
            return (Value.Equals(obj));
        }
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
        public override string ToString()
        {
            return Value.ToString();
        }
        public override object Clone()
        {
            return new Angle(this);
        }

        internal override void Load(EndianReader er)
        {
            Value = ConvertFromRadian(er.ReadSingle());
        }
        internal override void Save(EndianWriter ew)
        {
            ew.Write(ConvertToRadian(Value));
        }

        public static float ConvertToRadian(float angle)
        {
            // Zero returns exactly 0 without multiplying. For example, 180 degrees times
            // 0.0174532925 gives about 3.1415927 as a float.
            if (angle == 0) return (0);
            double result = 0.017453292519943295 * angle;
            return (float)result;
        }
        public static float ConvertFromRadian(float radian)
        {
            if (radian == 0) return (0);
            // For example, 3.1415927 radians times 57.2957795 gives about 180 degrees.
            double result = 57.29577951308232 * radian;
            return ((float)result);
        }
    }
}
