Imports WindowsApplication1
Imports WindowsApplication1.My
Imports Xunit

' The six topic buttons of the help window, in the language that the Lingua setting names.
Public Class Form2Tests
    Implements IDisposable

    Private ReadOnly Guide As New Form2

    Public Sub New()
        Guide.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Guide.Dispose()
        MySettings.Default.Lingua = "Italiano"
    End Sub

    ' Clicks each topic button in turn and returns the text each one shows.
    Private Function Topics(ByVal lingua As String) As String()
        MySettings.Default.Lingua = lingua
        Dim shown As New List(Of String)
        For Each topic In {Guide.Button1, Guide.Button2, Guide.Button4, Guide.Button5, Guide.Button6, Guide.Button7}
            topic.PerformClick()
            shown.Add(Guide.RichTextBox1.Text)
        Next
        Return shown.ToArray()
    End Function

    <Fact>
    Public Sub EachTopic_ShowsItsTextInTheChosenLanguage()
        Dim italian = Topics("Italiano")
        Dim english = Topics("Inglese")
        Dim starts = {"Innanzitutto", "Inserite il nome", "Per aggiungere una mappa", "E' possibile aggiungere", "Esistono diversi file", "Per esportare il file init",
                      "First, set", "Insert the name server", "To add a map", "It's possibile", "There are many files", "To export the init file"}
        For i = 0 To 5
            Assert.StartsWith(starts(i), italian(i))
            Assert.StartsWith(starts(i + 6), english(i))
        Next
    End Sub

    <Fact>
    Public Sub AnyOtherLanguage_LeavesTheShownTextAsItIs()
        Dim prompt = Guide.RichTextBox1.Text
        Assert.All(Topics("Francese"), Sub(text) Assert.Equal(prompt, text))
        Dim italian = Topics("Italiano")
        Assert.All(Topics(""), Sub(text) Assert.Equal(italian(5), text))
    End Sub

    ' A start with no argument on a fresh home (no stored settings): the topics are read in the
    ' default language, and what is saved on closing gives the next start the same language.
    <Fact>
    Public Sub TheLanguageInForce_IsKeptForTheNextStart()
        Dim home = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        For Each stored In IO.Directory.GetDirectories(home, "InitFileGuide.Tests_*", IO.SearchOption.AllDirectories)
            IO.Directory.Delete(stored, True)
        Next
        MySettings.Default.Reload()
        GetType(MyApplication).GetMethod("OnStartup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(MyProject.Application,
            {New ApplicationServices.StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)({}))})
        Guide.Button1.PerformClick()
        MySettings.Default.Save()
        MySettings.Default.Reload()
        Assert.Equal("Italiano", MySettings.Default.Lingua)
    End Sub
End Class
