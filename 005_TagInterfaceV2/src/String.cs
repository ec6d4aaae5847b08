/*
 * Holds a text field whose on-disk form is chosen by Type. Normal and CString go through the
 * reader's string calls, and Unicode goes through a fixed-length call sized by UnicodeLength.
 * Equality and the == and != operators compare only Value, against either another String or a
 * plain string.
 */
using System;

namespace TagInterfaceV2
{
    public class String : Field
    {
        public StringType Type;
        public readonly byte UnicodeLength;

        public override object FieldValue
        {
            get { return Value; }
            set { Value = value as string; }
        }

        public String() : this(StringType.Normal) {}
        public string Value = string.Empty;

        public String(StringType _type) : base()
        {
            Type = _type;
        }

        /// <summary>
        /// Makes a Unicode string. The length is cast to byte, so values over 255 wrap; for
        /// example, 300 becomes 44.
        /// </summary>
        public String(int length)
            : this(StringType.Unicode)
        {
            UnicodeLength = (byte)length;
        }

        /// <summary>
        /// Copies type, length and text; because string is immutable, sharing the Value reference
        /// is enough.
        /// </summary>
        public String(String value)
        {
            Type = value.Type;
            UnicodeLength = value.UnicodeLength;

            Value = value.Value;
        }

        public override bool Equals(object obj)
        {
            // The other side may be a String, whose Value is compared, or any other object. Only a
            // string with the same characters gives true, and Type is not compared.
            return Value.Equals(obj is String ? ((String)obj).Value : obj);
        }

        public override int GetHashCode()
        {
            return Value.GetHashCode();
        }
        public override string ToString()
        {
            return Value;
        }

        public override object Clone()
        {
            return new String(this);
        }

        internal override void Load(EndianReader input)
        {
            switch (Type)
            {
                case StringType.Normal:
                    Value = input.ReadString();
                    break;
                case StringType.Unicode:
                    Value = input.ReadUnicodeString(UnicodeLength);
                    break;
                case StringType.CString:
                    Value = input.ReadCString();
                    break;
            }
        }

        internal override void Save(EndianWriter output)
        {
            switch (Type)
            {
                case StringType.Normal:
                    // Normal and CString use the same writer call and differ only in the bool flag.
                    output.Write(Value, false);
                    break;
                case StringType.Unicode:
                    output.WriteUnicodeString(Value, UnicodeLength);
                    break;
                case StringType.CString:
                    output.Write(Value, true);
                    break;
            }
        }
        public char this[int index]
        {
            get { return Value[index]; }
        }

        /// <summary>
        /// These operators compare the Values by content. lhs must not be null, and with the String
        /// overload rhs must not be null either.
        /// </summary>
        public static bool operator ==(String lhs, string rhs)
        {
            return lhs.Value == rhs;
        }
        public static bool operator ==(String lhs, String rhs)
        {
            return lhs.Value == rhs.Value;
        }

        public static bool operator !=(String lhs, string rhs)
        {
            return lhs.Value != rhs;
        }
        public static bool operator !=(String lhs, String rhs)
        {
            return lhs.Value != rhs.Value;
        }
    }
}
