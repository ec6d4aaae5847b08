using System;

namespace TagInterfaceV2
{
    public enum DataType
    {
        Generic,

        Bitmap,
        Sound,
        ScriptNode,
        FrameInfo,
        DefaultData,
        FrameData,
        Vertex,
        VertexCompressed,
        String,
        Unicode,
    }
    /// <summary>
    /// A reflexive byte array. A 20-byte header (five ints, size first) goes with the owner, and
    /// the bytes follow in a later pass.
    /// </summary>
    public class Data : Field
    {
        public DataType Type;
        /// <summary>
        /// When set, Swap converts the bytes only on big-endian streams. Little-endian bytes pass
        /// through as they are.
        /// </summary>
        public ByteSwap.ByteSwapDelegate Swap;

        public byte[] Value;

        private Field parentField;
        private int size;
        private int relativeOffset;
        private int reflexiveOffset;

        // Accessors
        public Field ParentField
        {
            get { return parentField; }
            set { parentField = value; }
        }
        public int Size
        {
            get { return size; }
        }
        public int Offset
        {
            get { return relativeOffset; }
        }

        /// <summary>
        /// Writing a byte also refreshes size from the current array length.
        /// </summary>
        public byte this[int index]
        {
            get { return Value[index]; }
            set
            {
                Value[index] = value;
                size = Value.Length;
            }
        }

        public override object FieldValue
        {
            get { return Value; }
            // A value that is not a byte array leaves Value null and then throws when its length
            // is read.
            set
            {
                Value = value as byte[];
                size = Value.Length;
            }
        }

        public Data() : base()
        {
            isReflexive = true;
            isInline = true;
        }

        public Data(bool IsInBlock) : base()
        {
            isReflexive = true;
            isInline = IsInBlock;
        }
        public Data(Field parent) : this() { ParentField = parent; }
        public Data(Field parent, bool IsInBlock) : this() { ParentField = parent; isInline = IsInBlock; }
        public Data(Field parent, DataType type) : this(parent) { Type = type; }
        public Data(Field parent, DataType type, bool IsInBlock) : this(parent) { Type = type; isInline = IsInBlock; }
        /// <summary>
        /// Copies get their own byte array. A null source leaves Value null and size 0. ParentField
        /// is not copied.
        /// </summary>
        public Data(Data value) : this() { Type = value.Type; Swap = value.Swap; CopyValue(value); }
        public Data(Data value, bool IsInBlock) : this() { Type = value.Type; Swap = value.Swap; CopyValue(value); isInline = IsInBlock; }

        private void CopyValue(Data value)
        {
            if (value.Value == null)
                return;
            Value = new byte[value.Value.Length];
            value.Value.CopyTo(Value, 0);
            size = Value.Length;
        }

        public override object Clone()
        {
            return new Data(this);
        }

        /// <summary>
        /// Only the first of the five ints, the size, is kept. The other four are skipped.
        /// </summary>
        internal override void LoadReflexive(EndianReader input)
        {
            size = input.ReadInt32();
            input.ReadInt32();
            input.ReadInt32();
            input.ReadInt32();
            input.ReadInt32();
        }

        /// <summary>
        /// Swap receives this field, so it sees Value exactly as just read from the stream.
        /// </summary>
        internal override void Load(EndianReader input)
        {
            Value = input.ReadBytes(size);
            if (Swap != null && input.State == EndianState.Big)
                Value = Swap(this);
        }

        /// <summary>
        /// Writes the size and four zeros, matching the five ints Load's header reads. The third
        /// int is the placeholder that Save fills with the bytes' offset, as in a Block header.
        /// </summary>
        internal override void SaveReflexive(EndianWriter output)
        {
            output.Write(size);
            output.Write(0);
            reflexiveOffset = output.Position;
            output.Write(0);
            output.Write(0);
            output.Write(0);
        }

        /// <summary>
        /// A null Value writes no bytes, but the offset is still recorded and patched.
        /// </summary>
        internal override void Save(EndianWriter output)
        {
            byte[] buffer = Value; // grab a copy of the data
            // byteswap it
            if (Swap != null && output.State == EndianState.Big)
                buffer = Swap(this);

            relativeOffset = output.Position; // Dump where we are
            output.Position = reflexiveOffset; // Go to where we need to read the offset
            output.Write(relativeOffset); // write the offset so we know where the data is
            output.Position = relativeOffset; // go to the end of the file 

            // take the unmodified data and dump it here
            if (buffer != null)
                output.Write(buffer);
        }
    }
}
