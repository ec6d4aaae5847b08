/*
 * Spreads one pixel's error across twelve cells in a two-dimensional line buffer. The cells are
 * two ahead on the current line and five each on the next two lines, centred under the pixel.
 * Every weight pair is over 48 or over 16; the (1, 16) pairs equal 3/48. Read in 48ths, the rows
 * hold 7+5, then 3+5+7+5+3, then 1+3+5+3+1. This totals 48/48 when every cell is in range.
 * Direction.Left uses the same weights with every column offset negated. Cells that fall outside
 * the buffer are skipped, and their shares are not redistributed.
 */
namespace Aether.DitheringFilters
{
    public class JaJuNi : DitherFilter
    {
        /// <summary>
        /// index[0] is the pixel's line and index[1] its offset. Neither is checked, so both must
        /// already be valid buffer positions. Writes go straight into the caller's array.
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
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 7, 48);
                    curOffset = index[1] + 2;
                    if (curOffset < maxLineWidth)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 5, 48);
                    curLine = index[0] + 1;
                    // The next line takes 3, 5, 7, 5 and 3 forty-eighths across offsets -2 to +2.
                    // The centre cell needs no column test.
                    if (curLine < numLines)
                    {
                        curOffset = index[1] - 2;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 5, 48);
                        curOffset = index[1];
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 7, 48);
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 5, 48);
                        curOffset = index[1] + 2;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                    }
                    curLine = index[0] + 2;
                    if (curLine < numLines)
                    {
                        curOffset = index[1] - 2;
                        // The far corners of the third line receive the smallest share, 1/48.
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 48);
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                        curOffset = index[1];
                        // Directly below on the third line gets 5/48, less than the 7/48 on the
                        // line above.
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 5, 48);
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                        curOffset = index[1] + 2;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 48);
                    }
                    break;
                case Direction.Left:
                    // Mirror of the Right case: the 7/48 and 5/48 same-line shares go to index[1]
                    // - 1 and index[1] - 2. At offset 0 or 1, one or both are dropped.
                    curLine = index[0];
                    curOffset = index[1] - 1;
                    if (curOffset >= 0)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 7, 48);
                    curOffset = index[1] - 2;
                    if (curOffset >= 0)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 5, 48);
                    curLine = index[0] + 1;
                    // The same 3, 5, 7, 5 and 3 forty-eighths, listed from offset +2 down to -2.
                    if (curLine < numLines)
                    {
                        curOffset = index[1] + 2;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 5, 48);
                        curOffset = index[1];
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 7, 48);
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 5, 48);
                        curOffset = index[1] - 2;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                    }
                    curLine = index[0] + 2;
                    // The third line mirrors the Right pattern's 1, 3, 5, 3 and 1 forty-eighths.
                    if (curLine < numLines)
                    {
                        curOffset = index[1] + 2;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 48);
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                        curOffset = index[1];
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 5, 48);
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                        curOffset = index[1] - 2;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 48);
                    }
                    break;
                // Any other Direction value leaves srcBuffer unchanged.
                default:
                    break;
            }
        }
    }
}
