/*
 * Reads binary fields from a file, with the byte order chosen by State. When State is Little,
 * values come straight from BinaryReader, which decodes little-endian. Any other state passes each
 * 16-bit, 32-bit and float value through ByteSwap. Field classes call these reads in the same
 * order that EndianWriter wrote them. The constructor swallows open failures and leaves file null,
 * so the first read or Position access then throws NullReferenceException. Close resets State to
 * Little.
 */
using System;
using System.IO;
using System.Text;

namespace TagInterfaceV2
{
    public sealed class EndianReader : IDisposable
    {
        EndianState state;
        /// <summary>
        /// Kept only so callers can read it back through Owner; nothing in this class uses it.
        /// </summary>
        object owner;
        BinaryReader file;
        string fileName;
        public EndianState State { get { return state; } set { state = value; } }
        public object Owner { get { return owner; } }
        public string FileName { get { return fileName; } set { fileName = value; } }

        public EndianReader(string filename)
        {
            // Any exception while opening is swallowed: file stays null and FileName stays unset,
            // so callers cannot tell that the open failed until they use the reader.
            try
            {
                // FileShare.ReadWrite lets other handles, such as an EndianWriter opened on the
                // same file with write access, stay open while this reader reads.
                file = new BinaryReader(new FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite));
                FileName = filename;
            }
            catch
            {
            }
        }

        /// <summary>
        /// Runs the file-opening constructor first, then sets the byte order.
        /// </summary>
        public EndianReader(string filename, EndianState _state) : this(filename) { state = _state; }
        public EndianReader(string filename, EndianState _state, object _owner) : this(filename, _state) { owner = _owner; }
        public Stream BaseStream
        {
            get { return file.BaseStream; }
        }
        public int Position
        {
            // The stream's 64-bit position is cast to int here, so offsets beyond int.MaxValue do
            // not fit.
            get { return (int)file.BaseStream.Position; }
            set { file.BaseStream.Position = value; }
        }
        public void Seek(uint offset, SeekOrigin origin)
        {
            file.BaseStream.Seek(offset, origin);
        }
        public void Seek(int offset, SeekOrigin origin)
        {
            file.BaseStream.Seek(offset, origin);
        }

        public int Length
        {
            // Like Position, this narrows the stream's 64-bit length to int.
            get { return (int)file.BaseStream.Length; }
        }
        public void Close()
        {
            // A second call finds file already null and only resets state again.
            if (file != null) file.Close();
            file = null;
            state = EndianState.Little;
        }
        public void Dispose() { Close(); }
        public bool ReadBool() { return (file.ReadBoolean()); }
        public sbyte ReadSByte() { return (file.ReadSByte()); }
        public byte ReadByte() { return (file.ReadByte()); }
        /// <summary>
        /// PeekChar decodes with the reader's encoding without moving the position, and returns -1
        /// at the end of the stream.
        /// </summary>
        public int Peek() { return file.PeekChar(); }
        public byte[] ReadBytes(int count) { return (file.ReadBytes(count)); }
        /// <summary>
        /// This overload reads byte by byte, so reaching the end of the stream throws
        /// EndOfStreamException. The int overload instead returns a shorter array.
        /// </summary>
        public byte[] ReadBytes(uint count)
        {
            byte[] buffer = new byte[count];
            for (uint i = 0; i < count; i++)
                buffer[i] = file.ReadByte();
            return (buffer);
        }
        public char[] ReadTag()
        {
            char[] buffer = new char[4];
            buffer[0] = (char)file.ReadByte();
            buffer[1] = (char)file.ReadByte();
            buffer[2] = (char)file.ReadByte();
            buffer[3] = (char)file.ReadByte();
            // A tag is four single bytes. In Little state, bytes stored as A B C D come back as D
            // C B A, which mirrors EndianWriter.WriteTag.
            if (state == EndianState.Little) Array.Reverse(buffer, 0, 4);
            return (buffer);
        }
        public short ReadInt16()
        {
            if (state == EndianState.Little) return file.ReadInt16();
            // On the swapped path, an exception such as reaching the end of the stream returns 0
            // instead of propagating. The Little path and the 32-bit reads have no such catch.
            try { return ByteSwap.SwapWord(file.ReadInt16()); }
            catch { return 0; }
        }
        public ushort ReadUInt16()
        {
            if (state == EndianState.Little) return (file.ReadUInt16());
            try { return ByteSwap.SwapUWord(file.ReadUInt16()); }
            catch { return 0; }
        }
        public int ReadInt32()
        {
            if (state == EndianState.Little) return file.ReadInt32();
            return ByteSwap.SwapDWord(file.ReadInt32());
        }
        public uint ReadUInt32()
        {
            if (state == EndianState.Little) return file.ReadUInt32();
            return (ByteSwap.SwapUDWord(file.ReadUInt32()));
        }
        public float ReadSingle()
        {
            if (state == EndianState.Little) return (file.ReadSingle());
            return (ByteSwap.SwapFloat(file.ReadSingle()));
        }
        public string ReadString()
        {
            // Reads a fixed 32-character field, matching Write(string, false). Zero characters are
            // removed wherever they appear, not only from the end.
            return new string(file.ReadChars(32)).Replace("\0", "");
        }
        public string ReadUnicodeString()
        {
            StringBuilder sb = new StringBuilder();
            // Reads UTF-16 units in BinaryReader's little-endian order whatever State is set to.
            // The terminating zero unit is consumed but not added to the string.
            ushort c = file.ReadUInt16();
            while (c != 0)
            {
                sb.Append((char)c);
                c = file.ReadUInt16();
            }
            return (sb.ToString());
        }
        public string ReadUnicodeString(int length)
        {
            // Reads exactly length units, as WriteUnicodeString writes them, and drops the zero
            // padding.
            StringBuilder sb = new StringBuilder();
            while (length-- > 0)
            {
                ushort c = file.ReadUInt16();
                if (c != 0) sb.Append((char)c);
            }
            return (sb.ToString());
        }
        public string ReadASCIIString(int length)
        {
            // Characters are decoded with the reader's encoding (UTF-8 by default for
            // BinaryReader), so a non-ASCII character can take more than one byte of the stream.
            return new string(file.ReadChars(length)).Replace("\0", "");
        }
        public string ReadCString()
        {
            StringBuilder sb = new StringBuilder();
            byte c;
            do
            {
                // Each byte maps directly to one char, unlike the decoding in ReadASCIIString. The
                // loop stops after it has consumed the zero byte.
                c = file.ReadByte();
                if (c != 0) sb.Append((char)c);
            }
            while (c != 0);
            return (sb.ToString());
        }
    }
}
