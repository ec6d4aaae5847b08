Imports System.IO
Imports System.Xml

Namespace TagConversion
''' <summary>
''' A conversion script read whole at construction as a list of lines: each element's start and
''' each element's end is a line, an empty element one line. CurrentLine moves with NextLine and
''' may be set to go back; the Ex... members describe the current line.
''' </summary>
Public Class XmlCommandParser
    Private Structure ScriptLine
        Public Name As String
        Public IsStartElement As Boolean
        Public IsEmptyElement As Boolean
        Public Depth As Integer
        Public AttributeNames() As String
        Public AttributeValues() As String
    End Structure

    Private Lines As New ArrayList
    Private Stream As Stream
    Public CurrentLine As Integer = -1

    Public Sub New(ByVal s As Stream)
        Stream = s
        Dim reader As New XmlTextReader(s)
        Do While reader.Read()
            If reader.NodeType = XmlNodeType.Element OrElse reader.NodeType = XmlNodeType.EndElement Then
                Dim line As New ScriptLine
                line.Name = reader.Name
                line.IsStartElement = (reader.NodeType = XmlNodeType.Element)
                line.IsEmptyElement = reader.IsEmptyElement
                line.Depth = reader.Depth
                ReDim line.AttributeNames(reader.AttributeCount - 1)
                ReDim line.AttributeValues(reader.AttributeCount - 1)
                For i As Integer = 0 To reader.AttributeCount - 1
                    reader.MoveToAttribute(i)
                    line.AttributeNames(i) = reader.Name
                    line.AttributeValues(i) = reader.Value
                Next
                Lines.Add(line)
            End If
        Loop
    End Sub

    Private ReadOnly Property Current() As ScriptLine
        Get
            Return Lines(CurrentLine)
        End Get
    End Property

    Public Sub NextLine()
        CurrentLine += 1
    End Sub

    Public Function LineCount() As Integer
        Return Lines.Count
    End Function

    ''' <summary>
    ''' True on the last line.
    ''' </summary>
    Public Function EndOfList() As Boolean
        Return CurrentLine >= Lines.Count - 1
    End Function

    Public Function ExName() As String
        Return Current.Name
    End Function

    Public Function ExIsStartElement() As Boolean
        Return Current.IsStartElement
    End Function

    Public Function ExIsEmptyElement() As Boolean
        Return Current.IsEmptyElement
    End Function

    Public Function ExDepth() As Integer
        Return Current.Depth
    End Function

    Public Function ExAttributeCount() As Integer
        Return Current.AttributeNames.Length
    End Function

    ''' <summary>
    ''' The value of the current line's attribute i, counted in the order the script writes them.
    ''' </summary>
    Public Function GetAttribute(ByVal i As Integer) As String
        Return Current.AttributeValues(i)
    End Function

    Public Function GetAttributeName(ByVal i As Integer) As String
        Return Current.AttributeNames(i)
    End Function

    ''' <summary>
    ''' From an element's start, moves to the line of its end (an empty element is its own end).
    ''' </summary>
    Public Sub SkipNode()
        If Current.IsEmptyElement Then Exit Sub
        Dim depth As Integer = Current.Depth
        Do
            CurrentLine += 1
        Loop Until Current.Depth = depth AndAlso Not Current.IsStartElement
    End Sub

    Public Sub Close()
        Stream.Close()
    End Sub
End Class
End Namespace
