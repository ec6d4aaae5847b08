/*
 * Spreads one pixel's error across seven cells of a two-dimensional line buffer: two ahead on the
 * current line and five centred under it on the next line. The weight pairs are over 4, 8 and 16.
 * In 16ths, the rows hold 4+3, then 1+2+3+2+1, totalling 16/16 when every target exists.
 * Direction.Left negates each column offset. Targets outside the buffer are skipped, and their
 * shares are not redistributed.
 */
namespace Aether.DitheringFilters
{
    public class TwoRowSierra : DitherFilter
    {
        /// <summary>
        /// index[0] is the line and index[1] the offset within it. Both must already be valid,
        /// since only neighbour positions are tested.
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
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 4);
                    curOffset = index[1] + 2;
                    if (curOffset < maxLineWidth)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 3, 16);
                    curLine = index[0] + 1;
                    // On the last buffer line, this fails, and only the 7/16 same-line shares are
                    // applied.
                    if (curLine < numLines)
                    {
                        curOffset = index[1] - 2;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 8);
                        curOffset = index[1];
                        // Directly below takes (3, 16), flanked by (1, 8) and then (1, 16). The
                        // centre needs no column test.
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 3, 16);
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 8);
                        curOffset = index[1] + 2;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                    }

                    break;
                case Direction.Left:
                    // Mirror of Right: 1/4 to index[1] - 1 and 3/16 to index[1] - 2. Worked case:
                    // at offset 1, the first is written and the second is skipped.
                    curLine = index[0];
                    curOffset = index[1] - 1;
                    if (curOffset >= 0)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 4);
                    curOffset = index[1] - 2;
                    if (curOffset >= 0)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 3, 16);
                    curLine = index[0] + 1;
                    // The next line's cells are written from offset +2 down to -2, with the same
                    // weights as in Right.
                    if (curLine < numLines)
                    {
                        curOffset = index[1] + 2;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 8);
                        curOffset = index[1];
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 3, 16);
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 8);
                        curOffset = index[1] - 2;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                    }
                    break;
                // Any other Direction value writes nothing.
                default:
                    break;
            }
        }
    }
}
