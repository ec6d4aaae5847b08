' Fills an error dialog for a failed script. SetException puts the exception message, tag name and
' tag type into their controls and the stack trace into ErrorDescription. SetMoreInfo then appends
' the node index, map location and every script line after that text, so it relies on SetException
' having run first. A line ending in %ErrorHere% is trimmed and then shown in bold dark red.
Option Explicit On 
Option Strict On

Partial Public Class ErrorHandler

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub SetException(ByVal ex As Exception, ByVal tagname As String, ByVal tagtype As String)
        ErrorType.Text = ex.Message
        Me.TagName.Text = tagname
        Me.tagType.Text = tagtype
        ErrorDescription.Text = ex.StackTrace
    End Sub

    Public Sub SetMoreInfo(ByVal ScriptLineNumber As Integer, ByVal ScriptLineText As ArrayList, ByVal TagOffset As Long)
        Dim ScriptLineNumberRTP As Integer
        Dim ErrorHereMarker As Integer = 0
        Dim ErrorHereEnd As Integer = 0

        '--- Print script line

        ErrorDescription.AppendText(ControlChars.CrLf & ControlChars.CrLf)
        ErrorDescription.AppendText("*** Script Information ***" & ControlChars.CrLf)
        ErrorDescription.AppendText(ControlChars.CrLf)
        ErrorDescription.AppendText("An error occured at the following node:" & ControlChars.CrLf)
        ErrorDescription.AppendText("  Node Index (0 based): " & (ScriptLineNumber.ToString) & "," & ControlChars.CrLf)
        ErrorDescription.AppendText("  Location in Map: " & (TagOffset.ToString) & ControlChars.CrLf)

        Dim Cntr As Integer = 0

        For ScriptLineNumberRTP = Cntr To ScriptLineText.Count - 1 Step 1
            ' Only a line ending in the 11-character marker counts as the failing line.
            If Strings.Right(ScriptLineText.Item(ScriptLineNumberRTP).ToString, 11) = "%ErrorHere%" Then
                ErrorDescription.AppendText(ControlChars.CrLf)
                ' The text length after the line break is where the marked line will start.
                ErrorHereEnd = ErrorDescription.TextLength
                ' Overwrites the caller's list entry. It must be at least 13 characters long, or Left
                ' throws on a negative length.
                ScriptLineText.Item(ScriptLineNumberRTP) = Strings.Left(ScriptLineText.Item(ScriptLineNumberRTP).ToString, ScriptLineText.Item(ScriptLineNumberRTP).ToString.Length - 13)
                ' Dropping 13 characters removes the marker and the two characters before it; e.g.
                ' a 20-character entry keeps its first 7, and that trimmed length becomes the
                ' highlight length.
                ErrorHereMarker = ScriptLineText.Item(ScriptLineNumberRTP).ToString.Length
                ErrorDescription.AppendText(ScriptLineText.Item(ScriptLineNumberRTP).ToString)
            Else
                ErrorDescription.AppendText(ControlChars.CrLf & ScriptLineText.Item(ScriptLineNumberRTP).ToString)
            End If
        Next

        ' With no marked line both values stay 0, so the selection is empty and no text is
        ' highlighted.
        ErrorDescription.Select(ErrorHereEnd, ErrorHereMarker)
        ' Keeps the current font family and size and changes only the style to bold.
        Dim Currentfont As Font = ErrorDescription.SelectionFont
        ErrorDescription.SelectionColor = Color.FromArgb(128, 0, 0)
        ErrorDescription.SelectionFont = New Font(Currentfont.FontFamily, Currentfont.Size, FontStyle.Bold)
        ' Collapsing the selection leaves the colour and bold in place without showing a selected
        ' block.
        ErrorDescription.SelectionLength = 0
    End Sub

End Class
