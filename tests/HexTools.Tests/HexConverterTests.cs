/*
 * Checks the HexConverter helpers on fixed inputs: hex text to bytes and back, an int to four
 * big-endian bytes and back, byte swaps, and reads that take the low byte first.
 */
using HexTools;
using Xunit;

public class HexConverterTests
{
    [Fact]
    public void HexStringToBytes_SkipsNonHexAndDropsOddDigit()
    {
        // In "0a-F" the pair 0a becomes 0x0A, while the '-' and the unpaired trailing F are
        // counted in discarded, giving 2.
        int discarded;
        byte[] bytes = HexConverter.HexStringToBytes("0a-F", out discarded);
        Assert.Equal(new byte[] { 0x0A }, bytes);
        Assert.Equal(2, discarded);
        Assert.Equal("0A", HexConverter.ToHexString(bytes));
    }

    [Fact]
    public void IntToHexBytes_IsFourBytesBigEndian_AndReadsBack()
    {
        Assert.Equal(new byte[] { 0, 0, 0, 0xFF }, HexConverter.IntToHexBytes(255));
        Assert.Equal(-1, HexConverter.BytesToHexInt32(new byte[] { 0xFF, 0xFF, 0xFF, 0xFF }));
    }

    [Fact]
    public void Swaps_ReverseByteOrder_WithHighBytes()
    {
        // 0x0080 swapped is 0x8000, negative as a short, hence the unchecked cast.
        Assert.Equal(unchecked((short)0x8000), HexConverter.SwapInt16Bytes(0x0080));
        Assert.Equal(0x3412, HexConverter.SwapInt16Bytes(0x1234));
        Assert.Equal(0x78563412, HexConverter.SwapInt32Bytes(0x12345678));
    }

    [Fact]
    public void ReversedReads_TakeLowByteFirst()
    {
        Assert.Equal(0x1234, HexConverter.BytesToInt16Swapped(new byte[] { 0x34, 0x12 }));
        Assert.Equal(0x12345678, HexConverter.BytesToInt32Reversed(new byte[] { 0x78, 0x56, 0x34, 0x12 }));
    }
}
