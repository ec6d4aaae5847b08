''' <summary>
''' Shifts that treat an Integer as 32 unsigned bits.
''' </summary>
Public Class Shift

    ''' <summary>
    ''' Shifts right filling with zeros: UnsignedRightShift(-1, 28) = 15.
    ''' </summary>
    Public Shared Function UnsignedRightShift(ByVal value As Integer, ByVal bits As Integer) As Integer
        If bits = 0 Then Return value
        Return (value >> bits) And (Integer.MaxValue >> (bits - 1))
    End Function

End Class
