/*
 * Spreads one pixel's error over three neighbours in a two-dimensional line buffer. It passes
 * weight pair (1, 2) for the next cell on the same line and (1, 4) for each of two cells on the
 * following line; read as fractions, these sum to 1/2 + 1/4 + 1/4 = 1. Direction.Left mirrors the
 * column offsets of Direction.Right.
 */
namespace Aether.DitheringFilters
{
    public class FilterLite : DitherFilter
    {
        /// <summary>
        /// index[0] is the line and index[1] the offset; both are used unchecked and must be inside
        /// the buffer.
        /// </summary>
        public override void DitherPixel(DitherFilter.Direction Dir, int[] index, uint error, ref uint[,] srcBuffer)
        {
            int maxLineWidth = srcBuffer.GetLength(1);  //Line buffer Width
            int numLines = srcBuffer.GetLength(0);      //Line buffer Height
            int curLine = 0;
            int curOffset = 0;
            switch (Dir)
            {
                case Direction.Right:
                    curLine = index[0];
                    curOffset = index[1] + 1;
                    if (curOffset < maxLineWidth)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 2);
                    curLine = index[0] + 1;
                    // The lower shares land below-left and directly below, not below-right. On the
                    // last line, both are skipped.
                    if (curLine < numLines)
                    {
                        curOffset = index[1] - 1;
                        if (curOffset >= 0 && curLine < numLines)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 4);
                        curOffset = index[1];
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 4);
                    }
                    break;
                case Direction.Left:
                    curLine = index[0];
                    curOffset = index[1] - 1;
                    if (curOffset >= 0)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 2);
                    curLine = index[0] + 1;
                    // The lower shares land below-right and directly below; at offset 0 this still
                    // writes the cell below.
                    if (curLine < numLines)
                    {
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 4);
                        curOffset = index[1];
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 4);
                    }
                    break;
                // Other Direction values write nothing.
                default:
                    break;
            }
        }
    }
}
