''' <summary>
''' Answers the modal windows that a job opens (file, font and colour dialogs, message boxes): a
''' timer clicks the button with the given text on each one (or closes a window that has none) and
''' records the window's caption.
''' </summary>
Friend Class ModalAnswer
    Implements IDisposable

    Private WithEvents Clock As New Timer With {.Interval = 100, .Enabled = True}
    Private ReadOnly Reply As String
    Public ReadOnly Captions As New List(Of String)

    Public Sub New(ByVal reply As String)
        Me.Reply = reply
    End Sub

    Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
        For Each f As Form In Application.OpenForms
            If f.Modal Then
                Captions.Add(f.Text)
                For Each c As Control In f.Controls
                    If TypeOf c Is Button AndAlso c.Text = Reply Then
                        CType(c, Button).PerformClick()
                        Exit Sub
                    End If
                Next
                f.Close()
                Exit Sub
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Dispose()
    End Sub
End Class
