/*
 * Converts between byte arrays, hexadecimal text and 16- and 32-bit integers, and reverses byte
 * order. Text becomes bytes in HexStringToBytes, which filters characters through IsHexDigit and
 * parses each pair with ParseHexByte. IntToHexBytes builds eight-digit text and reuses that path.
 * Every method is static and no state is kept.
 */
using System;

namespace HexTools
{
    public class HexConverter
    {
        /// <summary>
        /// Writes each byte as two uppercase digits in array order, so {0x0A, 0xFF} gives "0AFF".
        /// </summary>
        public static string ToHexString(byte[] bytes)
        {
            string hex;
            hex = "";
            if (bytes == null) { return ""; }
            for (int i = 0; i < bytes.Length; ++i)
            {
                hex += bytes[i].ToString("X2");
            }
            return hex;
        }
        /// <summary>
        /// Reads the bytes as one big-endian number, so {0x00, 0x00, 0x01, 0x00} gives "00000100",
        /// which is 256.
        /// </summary>
        public static int BytesToHexInt32(byte[] bytes)
        {
            string hex = ToHexString(bytes); return (Convert.ToInt32(hex, 16));
        }
        /// <summary>
        /// Gives four bytes, most significant first: 256 formats as "100", is padded to "00000100",
        /// and becomes {0, 0, 1, 0}. A negative value is formatted in two's complement, so -1 gives
        /// four 0xFF bytes.
        /// </summary>
        public static byte[] IntToHexBytes(int value)
        {
            string hex;
            hex = Convert.ToString(value, 16); int padding; int i;
            for (padding = 8 - hex.Length, i = 0; i < padding; ++i) { hex = "0" + hex; }
            int discarded;
            byte[] bytes;
            bytes = HexStringToBytes(hex, out discarded); return bytes;
        }
        /// <summary>
        /// Keeps only hex digits and counts every other character in discarded, then drops a
        /// trailing odd digit and counts that as well. For "0A-FF-1" the cleaned text is "0AFF1"
        /// with 2 discarded, dropping the final "1" makes 3, and the result is {0x0A, 0xFF}.
        /// </summary>
        public static byte[] HexStringToBytes(string hexString, out int discarded)
        {
            discarded = 0;
            string cleaned;
            cleaned = "";
            char character;
            int i;
            for (i = 0; i < hexString.Length; ++i)
            {
                character = (char)(hexString[i]); if (IsHexDigit(character)) { cleaned = cleaned + character; } else { ++discarded; }
            }
            if ((cleaned.Length % 2) != 0)
            {
                ++discarded;
                cleaned = cleaned.Substring(0, cleaned.Length - 1);
            }
            int byteLength = cleaned.Length / 2;
            byte[] bytes = new byte[byteLength];
            string hex;
            int position = 0;
            for (int index = 0; index < bytes.Length; ++index)
            {
                // The cleaned length is even here, so position + 1 is always inside it.
                char[] pair = new char[] { cleaned[position], cleaned[position + 1] };
                hex = new string(pair); bytes[index] = ParseHexByte(hex); position += 2;
            }
            return bytes;
        }
        /// <summary>
        /// Upper-cases first so 'a' to 'f' also count, then accepts the six codes from 'A' and the
        /// ten from '0'.
        /// </summary>
        public static bool IsHexDigit(char character)
        {
            int value; int upperA = Convert.ToInt32('A'); int zero = Convert.ToInt32('0');
            character = char.ToUpper(character); value = Convert.ToInt32(character);
            if (((value >= upperA) && (value < (upperA + 6)))) { return true; }
            if (((value >= zero) && (value < (zero + 10)))) { return true; } return false;
        }
        private static byte ParseHexByte(string hex)
        {
            // The only caller passes exactly two characters.
            if (((hex.Length > 2) || (hex.Length <= 0))) { throw new ArgumentException("hex must be 1 or 2 characters in length"); }
            byte value = System.Byte.Parse(hex, System.Globalization.NumberStyles.HexNumber); return value;
        }
        /// <summary>
        /// Reads the first two bytes as little-endian, so {0x34, 0x12} gives 0x1234. At least two
        /// bytes are needed.
        /// </summary>
        public static short BytesToInt16Swapped(byte[] bytes)
        {
            byte[] swapped = new byte[bytes.Length];
            swapped[0] = bytes[1]; swapped[1] = bytes[0];
            return (short)((swapped[0] << 8) | swapped[1]);
        }
        /// <summary>
        /// Swaps the low and high bytes, so 0x1234 gives 0x3412. A result with its top bit set
        /// becomes negative.
        /// </summary>
        public static short SwapInt16Bytes(short value)
        {
            byte[] bytes = new byte[2];
            bytes[0] = Convert.ToByte((byte)(value) & (0xff));
            bytes[1] = Convert.ToByte(((byte)(value >> 8) & (0xff)));
            return (short)((bytes[0] << 8) + bytes[1]);
        }
        /// <summary>
        /// Reads the first four bytes as little-endian, so {0x78, 0x56, 0x34, 0x12} gives
        /// 0x12345678.
        /// </summary>
        public static int BytesToInt32Reversed(byte[] bytes)
        {
            byte[] reversed = new byte[bytes.Length];
            reversed[0] = bytes[3]; reversed[1] = bytes[2]; reversed[2] = bytes[1]; reversed[3] = bytes[0];
            return (reversed[0] << 24) | (reversed[1] << 16) | (reversed[2] << 8) | reversed[3];
        }
        /// <summary>
        /// Moves the low byte to the top, so 0x12345678 gives 0x78563412.
        /// </summary>
        public static int SwapInt32Bytes(int value)
        {
            byte[] bytes = new byte[4];
            bytes[0] = Convert.ToByte(((value) & (0xff)));
            bytes[1] = Convert.ToByte(((byte)(value >> 8) & (0xff)));
            bytes[2] = Convert.ToByte((byte)(value >> 16) & (0xff));
            bytes[3] = Convert.ToByte((byte)(value >> 24) & (0xff));
            return ((bytes[0] << 24) + (bytes[1] << 16) + (bytes[2] << 8) + bytes[3]);
        }
    }
}
