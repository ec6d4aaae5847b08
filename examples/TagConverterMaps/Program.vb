' Writes the sample map (SampleMap) to each file named on the command line.
Module Program
    Sub Main(ByVal args() As String)
        For Each file As String In args
            SampleMap.Save(file)
            Console.WriteLine(file)
        Next
    End Sub
End Module
