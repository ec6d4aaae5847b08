Namespace My

    ' The window that offers Options -> Language is not part of this program, so the language
    ' ("Italiano" or "Inglese") can be given as the first argument at the start; it is kept for
    ' the next start.
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            If e.CommandLine.Count > 0 Then My.Settings.Lingua = e.CommandLine(0)
        End Sub

    End Class

End Namespace
