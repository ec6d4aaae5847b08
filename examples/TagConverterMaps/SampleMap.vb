Imports System.IO
Imports System.Text

''' <summary>
''' A small map for the tag converter (006), in the game's cache-file layout: tag 1 "test\strings"
''' a string list (ustr) with two strings, named as the map's info; tag 2 "test\collection" a tag
''' collection (tagc) that refers to it; tag 3 "test\commands" of a class with no conversion script
''' (cmds).
''' </summary>
Public Module SampleMap
    Public ReadOnly Strings() As String = {"Test Map", "Made by the tests"}

    Public Sub Save(ByVal file As String)
        Dim t As New TestMap
        Dim texts(1) As Integer
        For i As Integer = 0 To 1
            texts(i) = t.Add(Encoding.Unicode.GetBytes(Strings(i) & ChrW(0)))
        Next
        Dim blocks As Integer = t.Add(TestMap.Ints(18, 0, 0, texts(0), 0, 36, 0, 0, texts(1), 0))
        Dim stringsID As Integer = t.AddTag("ustr", "test\strings", t.Add(TestMap.Ints(2, blocks, 0)))
        blocks = t.Add(TestMap.Ints(&H75737472, 0, 0, stringsID, -1, 0, 0, -1))
        t.AddTag("tagc", "test\collection", t.Add(TestMap.Ints(2, blocks, 0)))
        t.AddTag("cmds", "test\commands", t.Add(TestMap.Ints(1, 2)))
        t.MapInfoID = stringsID
        t.Save(file)
    End Sub
End Module
