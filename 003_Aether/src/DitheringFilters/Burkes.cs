/*
 * Spreads one pixel's error into nearby cells of a two-dimensional line buffer by calling the
 * inherited AddError once per target cell with the error, the cell's current value and a weight
 * pair, then storing the result back in that cell. The pattern covers two cells ahead on the
 * pixel's own line and five cells centred under it on the next line. Direction.Right sends the
 * same-line shares toward higher offsets, and Direction.Left negates every offset. Read as
 * fractions, the weight pairs sum to (8+4+2+4+8+4+2)/32 = 32/32.
 */
namespace Aether.DitheringFilters
{
    public class Burkes : DitherFilter
    {
        /// <summary>
        /// index[0] is the pixel's line (buffer dimension 0) and index[1] its offset in that line
        /// (dimension 1). Neither is range-checked here, so both must already lie inside srcBuffer.
        /// Each target cell is replaced by AddError's return value, so the changes land in the
        /// caller's array.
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
                    // Worked case: width 10, index[1] = 9. Offsets 10 and 11 both fail this test,
                    // so the 1/4 and 1/8 same-line shares are dropped, not moved to other cells.
                    if (curOffset < maxLineWidth)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 4);
                    curOffset = index[1] + 2;
                    if (curOffset < maxLineWidth)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 8);
                    curLine = index[0] + 1;
                    // On the last buffer line, this test fails and all five lower-line shares are
                    // skipped.
                    if (curLine < numLines)
                    {
                        curOffset = index[1] - 2;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 8);
                        curOffset = index[1];
                        // The cell straight below needs no column test because index[1] is already
                        // a valid offset.
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 4);
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 8);
                        curOffset = index[1] + 2;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                    }
                    break;
                case Direction.Left:
                    // Mirror of the Right case: the same weights with offsets negated, so the
                    // same-line shares go to index[1] - 1 and index[1] - 2. At offset 0 both fail
                    // the test and are dropped.
                    curLine = index[0];
                    curOffset = index[1] - 1;
                    if (curOffset >= 0)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 4);
                    curOffset = index[1] - 2;
                    if (curOffset >= 0)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 8);
                    curLine = index[0] + 1;
                    if (curLine < numLines)
                    {
                        curOffset = index[1] + 2;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 8);
                        curOffset = index[1];
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 4);
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 8);
                        curOffset = index[1] - 2;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                    }
                    break;
                // Any other Direction value leaves the buffer unchanged.
                default:
                    break;
            }
        }
    }
}
