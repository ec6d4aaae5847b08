using System;
using System.Windows.Forms;
using HexTools;

// Example for the HexTools library: prints a few conversions, then opens its About box.
static class Program
{
    [STAThread]
    static void Main()
    {
        int discarded;
        byte[] bytes = HexConverter.HexStringToBytes("DE-AD be ef 7", out discarded);
        Console.WriteLine("HexStringToBytes(\"DE-AD be ef 7\") = " + HexConverter.ToHexString(bytes) + ", discarded " + discarded);
        Console.WriteLine("IntToHexBytes(255) = " + HexConverter.ToHexString(HexConverter.IntToHexBytes(255)));
        Console.WriteLine("BytesToHexInt32(DEADBEEF) = " + HexConverter.BytesToHexInt32(bytes));
        Console.WriteLine("SwapInt16Bytes(0x0080) = 0x" + HexConverter.SwapInt16Bytes(0x0080).ToString("X4"));
        Console.WriteLine("SwapInt32Bytes(0x12345678) = 0x" + HexConverter.SwapInt32Bytes(0x12345678).ToString("X8"));
        Console.WriteLine("BytesToInt32Reversed(78 56 34 12) = 0x" + HexConverter.BytesToInt32Reversed(new byte[] { 0x78, 0x56, 0x34, 0x12 }).ToString("X8"));
        Application.Run(new AboutForm());
    }
}
