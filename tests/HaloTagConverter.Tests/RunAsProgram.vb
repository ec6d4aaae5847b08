Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports Xunit

' The programs look for their Scripts folder and settings beside themselves
' (Application.StartupPath), which under the test host is the host's folder. So each test runs
' again in its test assembly started as a program of its own, beside the build output.
Module RunAsProgram
    Function Main(ByVal args() As String) As Integer
        Dim test As Object = Activator.CreateInstance(Type.GetType(args(0)))
        Try
            test.GetType().GetMethod(args(1)).Invoke(test, Nothing)
            Return 0
        Catch ex As TargetInvocationException
            Console.WriteLine(ex.InnerException)
            Return 1
        Finally
            If TypeOf test Is IDisposable Then CType(test, IDisposable).Dispose()
        End Try
    End Function

    ''' <summary>Whether this is the test assembly started as a program, beside its build output.</summary>
    Function InProgram() As Boolean
        Return Path.GetFullPath(Application.StartupPath) = Path.GetDirectoryName(GetType(RunAsProgram).Assembly.Location)
    End Function

    ''' <summary>
    ''' Under the test host, runs the calling test in a program of its own and returns True; in that
    ''' program returns False, so the test goes on.
    ''' </summary>
    Function RanAsProgram(ByVal test As Object, <CallerMemberName> Optional ByVal name As String = "") As Boolean
        If InProgram() Then Return False
        Dim self As String = test.GetType().Assembly.Location
        Dim run As New ProcessStartInfo("mono", """" & self & """ " & test.GetType().FullName & " " & name) With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        ' A home of its own, with the desktop folder the file dialogs open on: Mono keeps its list
        ' of recent files there, which programs running at the same time would otherwise share.
        Dim home As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "Desktop")).Parent.FullName
        run.EnvironmentVariables("HOME") = home
        Using child As Process = Process.Start(run)
            Dim output As String = child.StandardOutput.ReadToEnd()
            child.WaitForExit()
            Directory.Delete(home, True)
            Assert.True(child.ExitCode = 0, output)
        End Using
        Return True
    End Function
End Module
