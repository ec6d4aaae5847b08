/*
 * Spreads one pixel's error across twelve cells of a two-dimensional line buffer. The cells are
 * two ahead on the current line and five on each of the next two lines, centred under the pixel.
 * Weight pairs are over 21, except the two far corners of the third line, which use (1, 42). In
 * 42nds, the rows hold 8+4, then 2+4+8+4+2, then 1+2+4+2+1. This totals 42/42 when every target
 * exists. Direction.Left applies the same weights with column offsets negated. Targets outside the
 * buffer are skipped, and their shares are not passed on.
 */
namespace Aether.DitheringFilters
{
    public class Stucki : DitherFilter
    {
        /// <summary>
        /// index[0] is the pixel's line and index[1] its offset. They are not range-checked and
        /// must already be inside srcBuffer. Each neighbour is replaced by AddError's result.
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
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 4, 21);
                    curOffset = index[1] + 2;
                    if (curOffset < maxLineWidth)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 2, 21);
                    curLine = index[0] + 1;
                    // The next line uses 1, 2, 4, 2 and 1 twenty-firsts across offsets -2 to +2,
                    // peaking directly below.
                    if (curLine < numLines)
                    {
                        curOffset = index[1] - 2;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 21);
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 2, 21);
                        curOffset = index[1];
                        // The cell directly below is written without a column test because its
                        // offset is index[1] itself.
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 4, 21);
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 2, 21);
                        curOffset = index[1] + 2;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 21);
                    }
                    curLine = index[0] + 2;
                    // The third line is guarded on its own. With index[0] one line short of the
                    // end, the first two rows are written and 10/42 of the error is dropped.
                    if (curLine < numLines)
                    {
                        curOffset = index[1] - 2;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 42);
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 21);
                        curOffset = index[1];
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 2, 21);
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 21);
                        curOffset = index[1] + 2;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 42);
                    }
                    break;
                case Direction.Left:
                    // Mirror of Right: 4/21 to index[1] - 1 and 2/21 to index[1] - 2, both skipped
                    // when the offset goes below 0.
                    curLine = index[0];
                    curOffset = index[1] - 1;
                    if (curOffset >= 0)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 4, 21);
                    curOffset = index[1] - 2;
                    if (curOffset >= 0)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 2, 21);
                    curLine = index[0] + 1;
                    // The same 1, 2, 4, 2 and 1 twenty-firsts, written from offset +2 down to -2.
                    if (curLine < numLines)
                    {
                        curOffset = index[1] + 2;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 21);
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 2, 21);
                        curOffset = index[1];
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 4, 21);
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 2, 21);
                        curOffset = index[1] - 2;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 21);
                    }
                    curLine = index[0] + 2;
                    // The third line mirrors Right, including the (1, 42) pairs at offsets +2 and
                    // -2.
                    if (curLine < numLines)
                    {
                        curOffset = index[1] + 2;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 42);
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 21);
                        curOffset = index[1];
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 2, 21);
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 21);
                        curOffset = index[1] - 2;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 42);
                    }
                    break;
                // Any other Direction value leaves the buffer unchanged.
                default:
                    break;
            }
        }
    }
}
