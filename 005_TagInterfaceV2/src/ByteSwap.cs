using System;

namespace TagInterfaceV2
{
    /// <summary>
    /// Reverses the byte order of words, double words and floats, for reading and writing
    /// big-endian data.
    /// </summary>
    public static class ByteSwap
    {
        /// <summary>
        /// Gives a Data field's bytes in the other byte order (see Data.Swap).
        /// </summary>
        public delegate byte[] ByteSwapDelegate(Data data);

        public static short SwapWord(short value) { return (short)SwapUWord((ushort)value); }
        public static ushort SwapUWord(ushort value) { return (ushort)((value >> 8) | (value << 8)); }
        public static int SwapDWord(int value) { return (int)SwapUDWord((uint)value); }
        public static uint SwapUDWord(uint value)
        {
            return (value >> 24) | ((value >> 8) & 0xFF00u) | ((value << 8) & 0xFF0000u) | (value << 24);
        }
        public static float SwapFloat(float value)
        {
            byte[] bytes = BitConverter.GetBytes(value);
            Array.Reverse(bytes);
            return BitConverter.ToSingle(bytes, 0);
        }
        public static void SwapFloat(ref float value) { value = SwapFloat(value); }
    }
}
