Namespace My

    ' The window that offers Options -> Language is not part of this program, so the language
    ' ("Italiano" or "Inglese") can be given as the first argument at the start; it is kept for
    ' the next start. The language in force is assigned either way: Mono saves a setting that was
    ' only read from its default as an empty value.
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            My.Settings.Lingua = If(e.CommandLine.Count > 0, e.CommandLine(0), My.Settings.Lingua)
        End Sub

    End Class

End Namespace
