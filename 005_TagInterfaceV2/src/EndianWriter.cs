/*
 * Writes binary fields into an existing file, with the byte order fixed at construction; it
 * mirrors EndianReader. When State is Little, values go straight to BinaryWriter. Otherwise 16-bit
 * and float values pass through ByteSwap, and 32-bit integers are swapped inline. Most overloads
 * flush after each value. Open failures are swallowed and leave file null, so the first write
 * throws NullReferenceException. Close flushes, closes, and resets State to Little.
 */
using System;
using System.IO;

namespace TagInterfaceV2
{
    public sealed class EndianWriter : IDisposable
    {
        /// <summary>
        /// Has no setter, so the byte order chosen in the constructor holds until Close.
        /// </summary>
        EndianState state;
        object owner;
        BinaryWriter file;
        string fileName;

        public EndianState State { get { return state; } }
        public object Owner { get { return owner; } }
        public string FileName { get { return fileName; } set { fileName = value; } }
        public EndianWriter(string filename)
        {
            try
            {
                // FileMode.Open requires an existing file, and it does not truncate: writing
                // starts at offset 0 over the old bytes, and any bytes past the last write stay in
                // the file.
                FileStream file = new FileStream(filename, FileMode.Open, FileAccess.Write, FileShare.Read);
                this.file = new BinaryWriter(file);
                FileName = filename;
            }
            catch
            {
            }
        }
        public EndianWriter(string filename, object _owner) : this(filename) { owner = _owner; }
        public EndianWriter(string filename, bool create)
        {
            // With create true, a missing file is first created empty and closed, then reopened
            // below. An existing file is left as it is.
            if (create)
                if (!File.Exists(filename))
                    File.Create(filename).Close();
            try
            {
                FileStream file = new FileStream(filename, FileMode.Open, FileAccess.Write, FileShare.Read);
                this.file = new BinaryWriter(file);
                FileName = filename;
            }
            catch
            {
            }
        }
        public EndianWriter(string filename, bool create, object _owner) : this(filename, create) { owner = _owner; }
        public EndianWriter(string filename, EndianState _state) : this(filename) { state = _state; }
        public EndianWriter(string filename, EndianState _state, object _owner) : this(filename, _state) { owner = _owner; }
        /// <summary>
        /// Runs the create-capable constructor first, then sets the byte order.
        /// </summary>
        public EndianWriter(string filename, EndianState _state, bool create) : this(filename, create) { state = _state; }
        public EndianWriter(string filename, EndianState _state, bool create, object _owner) : this(filename, _state, create) { owner = _owner; }
        public Stream BaseStream
        {
            get { return file.BaseStream; }
        }
        public int Position
        {
            get { return (int)file.BaseStream.Position; }
            set { file.BaseStream.Position = value; }
        }

        public void Seek(int offset, SeekOrigin origin)
        {
            file.BaseStream.Seek(offset, origin);
        }

        public void Seek(uint offset, SeekOrigin origin)
        {
            file.BaseStream.Seek(offset, origin);
        }

        public void Close()
        {
            if (file != null)
            {
                file.Flush();
                file.Close();
                file = null;
            }
            state = EndianState.Little;
        }
        public void Dispose() { Close(); }
        /// <summary>
        /// Flushing after each value sends it to the file at once. WriteTag and Write(string, int)
        /// do not flush, so their bytes arrive with a later flush or Close.
        /// </summary>
        public void Write(bool value) { file.Write(value); file.Flush(); }
        public void Write(sbyte value) { file.Write(value); file.Flush(); }
        public void Write(byte value) { file.Write(value); file.Flush(); }
        public void Write(byte[] value) { file.Write(value); file.Flush(); }
        public void WriteTag(char[] tag)
        {
            if (state == EndianState.Little)
            {
                // Each char goes through BinaryWriter.Write(char), which encodes it as UTF-8, so
                // an ASCII tag takes one byte per char. Little state reverses the order, as
                // ReadTag expects.
                file.Write(tag[3]);
                file.Write(tag[2]);
                file.Write(tag[1]);
                file.Write(tag[0]);
                return;
            }
            file.Write(tag, 0, 4);
        }
        public void WriteTag(string tag) { WriteTag(tag.ToCharArray()); }
        /// <summary>
        /// This overload ignores State: swap alone decides the order.
        /// </summary>
        public void WriteTag(char[] tag, bool swap)
        {
            if (swap)
            {
                file.Write(tag[3]);
                file.Write(tag[2]);
                file.Write(tag[1]);
                file.Write(tag[0]);
                return;
            }
            file.Write(tag, 0, 4);
        }
        public void WriteTag(string tag, bool swap) { WriteTag(tag.ToCharArray(), swap); }
        public void Write(short value)
        {
            if (state == EndianState.Little)
                file.Write(value);
            else file.Write(ByteSwap.SwapWord(value));
            file.Flush();
        }
        public void Write(ushort value)
        {
            if (state == EndianState.Little)
                file.Write(value);
            else file.Write(ByteSwap.SwapUWord(value));
            file.Flush();
        }
        public void Write(int value)
        {
            if (state == EndianState.Little)
                file.Write(value);
            else
            {
                // Swaps the bytes inline; for example, 0x11223344 is written as 0x44332211. The
                // masks remove the sign bits that the arithmetic right shift of a negative int
                // would carry in.
                file.Write((int)((value << 24) | ((value << 8) & 0xFF0000) |
                    ((value >> 8) & 0xFF00) | ((value >> 24) & 0xFF)));
            }
            file.Flush();
        }
        public void Write(uint value)
        {
            if (state == EndianState.Little)
                file.Write(value);
            else
            {
                // A right shift of a uint fills with zeros, so value >> 24 needs no mask. For
                // example, 0xAABBCCDD becomes 0xDDCCBBAA.
                file.Write(System.Convert.ToUInt32(
                    (value << 24) | ((value << 8) & 0xFF0000u) |
                    ((value >> 8) & 0xFF00u) | (value >> 24)));
            }
            file.Flush();
        }
        public void Write(float value)
        {
            if (state == EndianState.Little)
                file.Write(value);
            else file.Write(ByteSwap.SwapFloat(value));
            file.Flush();
        }
        public void Write(string value, bool cstring)
        {
            // With cstring true, the chars are written followed by one zero byte, but an empty
            // string writes nothing at all. With cstring false, exactly 32 chars are written:
            // longer strings are cut and shorter ones padded with zero chars, matching ReadString.
            if (cstring)
            {
                if (value.Length != 0)
                {
                    file.Write(value.ToCharArray());
                    file.Write((byte)0);
                }
            }
            else for (int i = 0; i < 32; i++)
                    file.Write((i < value.Length) ? value[i] : (char)0);
            file.Flush();
        }
        /// <summary>
        /// Writes exactly length chars, cutting or zero-padding the string as needed, to match
        /// ReadASCIIString(length).
        /// </summary>
        public void Write(string value, int length)
        {
            for (int i = 0; i < length; i++)
                file.Write((i < value.Length) ? value[i] : (char)0);
        }
        /// <summary>
        /// Each char is written as a ushort in little-endian order whatever State is set to. For
        /// example, "ab" with length 4 writes 61 00 62 00 00 00 00 00, which ReadUnicodeString(4)
        /// reads back as "ab".
        /// </summary>
        public void WriteUnicodeString(string value, int length)
        {
            for (int i = 0; i < length; i++)
                file.Write((ushort)((i < value.Length) ? value[i] : (char)0));
            file.Flush();
        }
    }
}
