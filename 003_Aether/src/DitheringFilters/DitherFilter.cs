namespace Aether.DitheringFilters
{
    public class DitherFilter
    {
        public enum Direction
        {
            Right, Left
        }

        /// <summary>
        /// The base class leaves pixels unchanged. Subclasses spread the error into srcBuffer.
        /// </summary>
        public virtual void DitherPixel(Direction Dir, int[] index, uint error, ref uint[,] srcBuffer)
        {
            
        }

        /// <summary>
        /// Channels are read as 0xRRGGBB. Bits above 24 in either value are ignored and come out as
        /// zero. The clamp tests use the same scaled share that is added. For example, pixel red
        /// 200 with error 60 at 7/16 gives 226.
        /// </summary>
        public uint AddError(uint error, uint pixel, int multiplier, int divider)
        {
            byte e_RED = (byte)((error & 0xFF0000) >> 16);
            byte e_GRN = (byte)((error & 0x00FF00) >> 8);
            byte e_BLU = (byte)((error & 0x0000FF));

            byte p_RED = (byte)((pixel & 0xFF0000) >> 16);
            byte p_GRN = (byte)((pixel & 0x00FF00) >> 8);
            byte p_BLU = (byte)((pixel & 0x0000FF));

            // Both operands are unsigned, so the sum is only 0 when both channels are 0. The
            // clamp tests the scaled error, so the byte add below cannot wrap.
            if (p_RED + e_RED * multiplier / divider > 255)
                p_RED = 255;
            else if (p_RED + e_RED <= 0)
                p_RED = 0;
            else
                p_RED += (byte)(e_RED * multiplier / divider);
            
            if (p_GRN + e_GRN * multiplier / divider > 255)
                p_GRN = 255;
            else if (p_GRN + e_GRN <= 0)
                p_GRN = 0;
            else
                p_GRN += (byte)(e_GRN * multiplier / divider);
            
            if (p_BLU + e_BLU * multiplier / divider > 255)
                p_BLU = 255;
            else if (p_BLU + e_BLU < 0)
                p_BLU = 0;
            else
                p_BLU += (byte)(e_BLU * multiplier / divider);


            return (uint)p_RED << 16 | (uint)p_GRN << 8 | (uint)p_BLU;
        }
    }
}
