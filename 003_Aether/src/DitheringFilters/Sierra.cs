/*
 * Spreads one pixel's error across ten cells of a two-dimensional line buffer. The cells are two
 * ahead on the current line, five on the next line and three on the line after, centred under the
 * pixel. The weight pairs mix denominators 32, 16 and 8. In 32nds, the rows hold 5+3, then
 * 2+4+5+4+2, then 2+3+2. This totals 32/32 when every target is inside the buffer. Direction.Left
 * negates every column offset. Targets outside the buffer are skipped, and their shares are lost.
 */
namespace Aether.DitheringFilters
{
    public class Sierra : DitherFilter
    {
        /// <summary>
        /// index[0] is the line and index[1] the offset within it. Both are used unchecked, so they
        /// must already be valid; only neighbour cells are bounds-tested.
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
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 5, 32);
                    curOffset = index[1] + 2;
                    if (curOffset < maxLineWidth)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 3, 32);
                    curLine = index[0] + 1;
                    // On the last line, this and the next block are both skipped, leaving only the
                    // 8/32 same-line shares applied.
                    if (curLine < numLines)
                    {
                        curOffset = index[1] - 2;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 8);
                        curOffset = index[1];
                        // The cell directly below takes 5/32, flanked by (1, 8) = 4/32 and then
                        // (1, 16) = 2/32.
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 5, 32);
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 8);
                        curOffset = index[1] + 2;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                    }
                    curLine = index[0] + 2;
                    // The third line is only three cells wide: offsets -1, 0 and +1 with 2/32,
                    // 3/32 and 2/32. It needs a separate test because a two-line buffer has a next
                    // line but no line after it.
                    if (curLine < numLines)
                    {
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                        curOffset = index[1];
                        // Directly two lines below gets (3, 32), with no column test since
                        // index[1] is valid.
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 3, 32);
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                    }
                    break;
                case Direction.Left:
                    // Mirror of Right: the same-line shares go to index[1] - 1 (5/32) and index[1]
                    // - 2 (3/32), so at offset 0 both are dropped.
                    curLine = index[0];
                    curOffset = index[1] - 1;
                    if (curOffset >= 0)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 5, 32);
                    curOffset = index[1] - 2;
                    if (curOffset >= 0)
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 3, 32);
                    curLine = index[0] + 1;
                    // The next line's five cells are written from offset +2 down to -2 with the
                    // same weights as in Right.
                    if (curLine < numLines)
                    {
                        curOffset = index[1] + 2;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 8);
                        curOffset = index[1];
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 5, 32);
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 8);
                        curOffset = index[1] - 2;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                    }
                    curLine = index[0] + 2;
                    // The third line mirrors Right's three-cell row. Each side cell is tested, but
                    // the centre is not.
                    if (curLine < numLines)
                    {
                        curOffset = index[1] + 1;
                        if (curOffset < maxLineWidth)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                        curOffset = index[1];
                        srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 3, 32);
                        curOffset = index[1] - 1;
                        if (curOffset >= 0)
                            srcBuffer[curLine, curOffset] = AddError(error, srcBuffer[curLine, curOffset], 1, 16);
                    }
                    break;
                // Any other Direction value does nothing.
                default:
                    break;
            }
        }
    }
}
