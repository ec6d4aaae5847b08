' Reads and writes four-byte values in the memory of a running process named "haloce". Button1
' reads one value at a fixed address, reinterprets its bits as a single-precision float and shows
' it in Label1. Button2 and a key check on each timer tick both call WriteMemory, which stores two
' fixed 32-bit values at two fixed addresses. Each operation finds the process by name, opens a
' handle, acts and closes the handle again, so no handle is kept between calls.
Imports System.Text

Public Class Form1
    Private Const PAGE_NOACCESS As Long = &H1
    Private Const PAGE_READONLY As Long = &H2
    Private Const PAGE_READWRITE As Long = &H4
    Private Const PAGE_WRITECOPY As Long = &H8
    Private Const PAGE_EXECUTE As Long = &H10
    Private Const PAGE_EXECUTE_READ As Long = &H20
    Private Const PAGE_EXECUTE_READWRITE As Long = &H40
    Private Const PAGE_EXECUTE_WRITECOPY As Long = &H80
    Private Const PAGE_GUARD As Long = &H100
    Private Const PAGE_NOCACHE As Long = &H200
    Private Const PROCESS_ALL_ACCESS As Integer = &H1F0FFF

    Declare Function GetWindowThreadProcessId Lib "User32" (ByVal hwnd As Int32, ByRef lpdwProcessId As Int32) As Int32
    Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Int32, ByVal bInheritHandle As Int32, ByVal dwProcessId As Int32) As Int32
    Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Int32) As Int32
    Declare Function FindWindow Lib "User32" Alias "FindWindowA" (ByRef Classname As String, ByRef WindowName As String) As Int32
    Declare Function WriteProcessMemory Lib "kernel32" (ByVal hProcess As Integer, ByVal lpBaseAddress As Integer, ByRef lpBuffer As Integer, ByVal nSize As Integer, ByRef lpNumberOfBytesWritten As Integer) As Integer
    Declare Function ReadProcessMemory Lib "kernel32" (ByVal hProcess As Integer, ByVal lpBaseAddress As Integer, ByRef lpBuffer As Integer, ByVal nSize As Integer, ByRef lpNumberOfBytesWritten As Integer) As Integer
    Declare Function VirtualProtectEx Lib "kernel32" (ByVal hProcess As Integer, ByRef lpAddress As Object, ByVal dwSize As Integer, ByVal flNewProtect As Integer, ByRef lpflOldProtect As Integer) As Integer
    Declare Function GetKeyState Lib "user32" (ByVal nVirtKey As Short) As Integer

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ReadMemory()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        WriteMemory()
    End Sub
    Public Sub ReadMemory()

        ' An empty array means no process of that name is running, and the method returns without
        ' reading.
        Dim Process() As Process = System.Diagnostics.Process.GetProcessesByName("haloce")
        If Process.Length = 0 Then
            Return
        End If
        ' Only the first match is used if several processes share the name; a zero handle means
        ' OpenProcess failed.
        Dim hProcess As IntPtr = OpenProcess(PROCESS_ALL_ACCESS, 0, Process(0).Id)
        If hProcess = IntPtr.Zero Then
            Exit Sub
        End If
        Dim Address() As Integer = New Integer(1) {}
        Dim Value() As Long = New Long(1) {}
        Dim convertfloat() As Single = New Single(1) {}


        Dim dummy() As Byte = Nothing

        Address(0) = 6520104
        ' Reads four bytes at the fixed address into Value(0).
        ReadProcessMemory(hProcess, Address(0), Value(0), 4, lpNumberOfBytesWritten:=Nothing)
        ' GetBytes gives the Long's eight bytes low byte first and ToSingle takes the first four,
        ' so the low 32 bits are reinterpreted as a float bit pattern rather than converted
        ' numerically; for example, a read value of 1065353216 (&H3F800000) shows as 1.
        dummy = BitConverter.GetBytes(Value(0))
        convertfloat(0) = BitConverter.ToSingle(dummy, 0)

        Label1.Text = convertfloat(0)
        ' The handle is closed after every read.
        CloseHandle(hProcess)

    End Sub
    Private Sub WriteMemory()
        Dim ProcessArray() As Process = System.Diagnostics.Process.GetProcessesByName("haloce")
        If ProcessArray.Length = 0 Then
            Return
        End If

        Dim ProcessHandle As IntPtr = OpenProcess(PROCESS_ALL_ACCESS, 0, ProcessArray(0).Id)

        If ProcessHandle = IntPtr.Zero Then
            Exit Sub
        End If

        Dim Address() As Integer = New Integer(1) {}
        Dim Value() As Long = New Long(1) {}

    

        Address(0) = 1073742288 'Write!
        Value(0) = 1036831949
        ' Each call writes four bytes from Value(0) to an absolute address; Value(0) is reassigned
        ' before the second write.
        WriteProcessMemory(ProcessHandle, 1073742288, Value(0), 4, lpNumberOfBytesWritten:=Nothing)
        Value(0) = 1159479296
        WriteProcessMemory(ProcessHandle, 6520104, Value(0), 4, lpNumberOfBytesWritten:=Nothing)
        CloseHandle(ProcessHandle)


    End Sub
 
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' GetKeyState sets the high bit while the key is held and the low bit for its toggle
        ' state, so a result of exactly 1 means toggled but not held. Only other nonzero results
        ' call WriteMemory, which then repeats on every tick while M stays down.
        If GetKeyState(CInt(Keys.M)) Then
            If Not GetKeyState(CInt(Keys.M)) = 1 Then
                WriteMemory()
            End If
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

   
    
End Class
