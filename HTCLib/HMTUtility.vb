Imports System.Runtime.InteropServices

''' <summary>
''' Reads and writes little-endian values in byte arrays, as a map holds them.
''' </summary>
Public Class HMTUtility

    Public Shared Sub WriteShort(ByVal bytes() As Byte, ByVal value As Short, ByVal offset As Integer)
        Array.Copy(BitConverter.GetBytes(value), 0, bytes, offset, 2)
    End Sub

    Public Shared Sub WriteInt(ByVal bytes() As Byte, ByVal value As Integer, ByVal offset As Integer)
        Array.Copy(BitConverter.GetBytes(value), 0, bytes, offset, 4)
    End Sub

    Public Shared Sub WriteSingle(ByVal bytes() As Byte, ByVal value As Single, ByVal offset As Integer)
        Array.Copy(BitConverter.GetBytes(value), 0, bytes, offset, 4)
    End Sub

    ''' <summary>
    ''' The signed 32-bit value at offset (a "long" in the older sense).
    ''' </summary>
    Public Shared Function ByteToLong(ByVal bytes() As Byte, ByVal offset As Integer) As Integer
        Return BitConverter.ToInt32(bytes, offset)
    End Function

    Public Shared Function ByteToShort(ByVal bytes() As Byte, ByVal offset As Integer) As Short
        Return BitConverter.ToInt16(bytes, offset)
    End Function

    Public Shared Function ByteToUInt16(ByVal bytes() As Byte, ByVal offset As Integer) As UShort
        Return BitConverter.ToUInt16(bytes, offset)
    End Function

    Public Shared Function ByteToUInt32(ByVal bytes() As Byte, ByVal offset As Integer) As UInteger
        Return BitConverter.ToUInt32(bytes, offset)
    End Function

    ''' <summary>
    ''' The value's 32 bits read as unsigned: Unsigned(-1) = 4294967295.
    ''' </summary>
    Public Shared Function Unsigned(ByVal value As Integer) As Long
        Return value And &HFFFFFFFFL
    End Function

    ''' <summary>
    ''' The bytes of a value type as it lies in memory.
    ''' </summary>
    Public Shared Function RawSerialize(ByVal value As Object) As Byte()
        Dim size As Integer = Marshal.SizeOf(value)
        Dim bytes(size - 1) As Byte
        Dim ptr As IntPtr = Marshal.AllocHGlobal(size)
        Marshal.StructureToPtr(value, ptr, False)
        Marshal.Copy(ptr, bytes, 0, size)
        Marshal.FreeHGlobal(ptr)
        Return bytes
    End Function

    Public Shared Sub ArraySwap(ByVal bytes() As Byte, ByVal a As Integer, ByVal b As Integer)
        Dim temp As Byte = bytes(a)
        bytes(a) = bytes(b)
        bytes(b) = temp
    End Sub

    ''' <summary>
    ''' The part of a backslash path level steps up from its end: getLevel("a\b\c", 0) = "c",
    ''' getLevel("a\b\c", 1) = "b".
    ''' </summary>
    Public Shared Function getLevel(ByVal path As String, ByVal level As Integer) As String
        Dim parts() As String = path.Split("\"c)
        Return parts(parts.Length - 1 - level)
    End Function

End Class
