' Stand-in for My.Computer.FileSystem.DeleteFile(file, showUI, recycle) of the Visual Basic runtime:
' Mono's runtime deletes the file there through DeleteDirectory, which throws
' DirectoryNotFoundException. This hands the same call to FileIO.FileSystem.DeleteFile, which works.
' A MyType project compiles this file into its own My namespace (Compile Include with Link).
Namespace My

    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property FileSystem() As MyComputerFileSystem
            Get
                Return New MyComputerFileSystem
            End Get
        End Property
    End Class

    Friend Class MyComputerFileSystem
        Public Sub DeleteFile(ByVal file As String, ByVal showUI As Global.Microsoft.VisualBasic.FileIO.UIOption, ByVal recycle As Global.Microsoft.VisualBasic.FileIO.RecycleOption)
            Global.Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(file, showUI, recycle)
        End Sub
    End Class

End Namespace
