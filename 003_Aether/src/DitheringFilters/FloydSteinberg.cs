/*
 * Spreads one pixel's error to four neighbours in a two-dimensional line buffer, using weight
 * pairs over 16. The pairs are 7 ahead on the same line, then 3, 5 and 1 on the next line at the
 * cell behind, directly below and ahead. Read as fractions, they sum to 16/16. Direction.Left
 * negates the offsets so that "ahead" means a lower offset.
 */
namespace Aether.DitheringFilters
{
    public class FloydSteinberg : DitherFilter
    {
        /// <summary>
        /// index[0] selects the line and index[1] the offset; both must already be in range, since
        /// only neighbour positions are tested.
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
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 7, 16);
                    // With one buffer line, or at the last one, only the 7/16 same-line share can
                    // be applied.
                    curLine = index[0] + 1;
                    if (curLine < numLines)
                    {
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 3, 16);
                        curOffset = index[1];
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 5, 16);
                        curOffset = index[1] + 1;
                        // This tests the same value as curOffset. At the last column, both the
                        // 7/16 and 1/16 shares are lost.
                        if (index[1] + 1 < maxLineWidth)
                        {
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                        }
                    }
                    break;
                case Direction.Left:
                    // At offset 0, the 7/16 and 1/16 shares fail their tests; only 3/16 and 5/16
                    // reach the next line.
                    curLine = index[0];
                    curOffset = index[1] - 1;
                    if (curOffset >= 0)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 7, 16);
                    curLine = index[0] + 1;
                    if (curLine < numLines)
                    {
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 3, 16);
                        curOffset = index[1];
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 5, 16);
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                    }
                    break;
                default:
                    break;
            }
        }
    }
}
