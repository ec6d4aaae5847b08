/*
 * Holds a run of Value raw bytes that are read and written unchanged, with helpers that decode
 * numbers from them.
 */
using System;

namespace TagInterfaceV2
{
    public class Skip : Field
    {
        public int Value;
        public byte[] Data;

        public override object FieldValue
        {
            get { return Value; }
            set { Value = (int)value; }
        }

        public Skip(int length) : base()
        {
            Value = length;
        }

        /// <summary>
        /// Copies the byte array so that a clone and its source never share Data.
        /// </summary>
        public Skip(Skip value)
            : this(value.Value)
        {
            if (value.Data != null)
            {
                Data = new byte[value.Data.Length];
                value.Data.CopyTo(Data, 0);
            }
        }
        public override object Clone()
        {
            return new Skip(this);
        }

        internal override void Load(EndianReader input)
        {
            Data = input.ReadBytes(Value);
        }

        internal override void Save(EndianWriter output)
        {
            // Before any Load, Data is null, so Value zero bytes are written instead and the
            // layout keeps the same length.
            output.Write(Data ?? new byte[Value]);
        }

        /// <summary>
        /// BitConverter uses the machine's byte order, not the reader's, and index is a byte offset
        /// into Data.
        /// </summary>
        public Int16 ToInt16(int index)
        {
            return BitConverter.ToInt16(Data, index);
        }

        public UInt16 ToUInt16(int index)
        {
            return BitConverter.ToUInt16(Data, index);
        }

        public Int32 ToInt32(int index)
        {
            return BitConverter.ToInt32(Data, index);
        }

        public UInt32 ToUInt32(int index)
        {
            return BitConverter.ToUInt32(Data, index);
        }

        public Single ToReal(int index)
        {
            return BitConverter.ToSingle(Data, index);
        }
    }
}
