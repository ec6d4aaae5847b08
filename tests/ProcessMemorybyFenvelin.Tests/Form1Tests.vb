' Form1's private click and tick handlers are called by reflection while a HaloGame process runs,
' and the test then asks that process for the bytes at fixed addresses to see what the form wrote.
' Each test opens the game before the form, so the game's file lock is held for the whole test and
' released last.
Imports System.Diagnostics
Imports System.Reflection
Imports Process_Memory_by_Fenvelin
Imports Xunit

''' <summary>Drives Form1's own handlers against the stand-in game.</summary>
Public Class Form1Tests

    ''' <summary>
    ''' Each handler takes a sender and an EventArgs, so the form is passed as its own sender.
    ''' </summary>
    Private Shared Sub CallHandler(form As Form1, name As String)
        GetType(Form1).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, New Object() {form, EventArgs.Empty})
    End Sub

    Private Shared Sub Xdotool(arguments As String)
        Process.Start("xdotool", arguments).WaitForExit()
    End Sub

    <Fact>
    Public Sub Enable_WritesBothValues_WhichReadShows()
        Using game As New HaloGame(), form As New Form1()
            CallHandler(form, "Button2_Click")
            Assert.Equal("CD CC CC 3D", game.At("400001D0"))   ' 0.1f
            Assert.Equal("00 40 1C 45", game.At("637D28"))     ' 2500.0f

            form.ReadMemory()
            Dim label1 = CType(GetType(Form1).GetProperty("Label1", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form), Label)
            Assert.Equal("2500", label1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Timer_WritesOnlyWhileMIsHeld()
        Using game As New HaloGame(), form As New Form1()
            CallHandler(form, "Timer1_Tick")
            Assert.Equal("00 00 00 00", game.At("637D28"))

            ' xdotool holds M down for the whole desktop, so the tick sees the key as pressed. The
            ' Finally releases it even when the handler throws; otherwise the key would stay down
            ' for later tests.
            Xdotool("keydown m")
            Try
                CallHandler(form, "Timer1_Tick")
            Finally
                Xdotool("keyup m")
            End Try
            Assert.Equal("00 40 1C 45", game.At("637D28"))
        End Using
    End Sub

    <Fact>
    Public Sub Enable_WithNoGameRunning_DoesNothing()
        ' HaloGame(False) only takes the lock, so no other test's game is running. The test passes
        ' as long as neither call throws.
        Using noGame As New HaloGame(False), form As New Form1()
            CallHandler(form, "Button2_Click")
            form.ReadMemory()
        End Using
    End Sub
End Class
