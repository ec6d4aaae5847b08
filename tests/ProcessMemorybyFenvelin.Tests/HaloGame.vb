Imports System.Diagnostics
Imports System.IO
Imports System.Threading

''' <summary>
''' Runs the stand-in game (haloce, built beside the tests) and asks it what is at an address.
''' The tools patch the first game they find, so while one is held no other test (of this part
''' or of 011) runs a game: a lock on a file in the temp folder. Started with no game, it only
''' holds the lock, so that none runs.
''' </summary>
Friend NotInheritable Class HaloGame
    Implements IDisposable

    Private ReadOnly GameLock As New FileStream(Path.Combine(Path.GetTempPath(), "haloce-tests.lock"),
                                                FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
    Private ReadOnly Game As Process

    Public Sub New(Optional start As Boolean = True)
        Do
            Try
                GameLock.Lock(0, 1)
                Exit Do
            Catch ex As IOException
                Thread.Sleep(100)
            End Try
        Loop
        If Not start Then Return
        Dim info As New ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "haloce"))
        info.UseShellExecute = False
        info.RedirectStandardInput = True
        info.RedirectStandardOutput = True
        Game = Process.Start(info)
        Game.StandardOutput.ReadLine()
    End Sub

    ''' <summary>"ADDR [LEN]" or "ADDR = XX ..", answered with the bytes there ("XX XX ..").</summary>
    Public Function At(request As String) As String
        Game.StandardInput.WriteLine(request)
        Dim line As String = Game.StandardOutput.ReadLine()
        Return line.Substring(line.IndexOf(":"c) + 2)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Game IsNot Nothing Then
            Game.Kill()
            Game.WaitForExit()
        End If
        GameLock.Dispose()
    End Sub
End Class
