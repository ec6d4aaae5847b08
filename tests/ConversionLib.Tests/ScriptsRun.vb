Imports System.IO
Imports System.Runtime.CompilerServices
Imports Xunit

' Map and MapGUI find the conversion scripts in the Scripts folder beside the program
' (Application.StartupPath), which under the test host is the host's folder. The tests that need
' them run again in this test assembly started as a program of its own, beside its Scripts.
Module ScriptsRun
    Function Main(ByVal args() As String) As Integer
        Dim tests As New ConversionTests()
        Try
            GetType(ConversionTests).GetMethod(args(0)).Invoke(tests, Nothing)
            Return 0
        Catch ex As Reflection.TargetInvocationException
            Console.WriteLine(ex.InnerException)
            Return 1
        Finally
            tests.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Under the test host, runs the calling test in a program of its own and returns True;
    ''' in that program returns False, so the test goes on.
    ''' </summary>
    Public Function RanAsProgram(<CallerMemberName> Optional ByVal test As String = "") As Boolean
        Dim self As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ConversionLib.Tests.exe")
        If Path.GetFullPath(Application.StartupPath) = Path.GetDirectoryName(self) Then Return False
        Dim run As New ProcessStartInfo("mono", """" & self & """ " & test) With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        Using child As Process = Process.Start(run)
            Dim output As String = child.StandardOutput.ReadToEnd()
            child.WaitForExit()
            Assert.True(child.ExitCode = 0, output)
        End Using
        Return True
    End Function
End Module
