' Shows an about window whose rich text comes from a resource embedded in the running assembly,
' and which closes as soon as another window is activated. The text box is kept read-only in
' effect: any selection is collapsed back to position zero, and focus is handed to ownerButton1.
Imports System.IO
Imports System.Reflection


Public Class AboutDialog
    Inherits System.Windows.Forms.Form
    Public Sub New()
        MyBase.New()

        '
        ' Required for Windows Form Designer support
        '
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Deactivate fires whenever another window takes activation, so clicking anywhere outside
    ''' dismisses the dialog.
    ''' </summary>
    Private Sub CloseAboutForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        Me.Close()
    End Sub

    Private Sub AboutDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim asm As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' For an assembly named Foo this asks for Foo.about.rtf; a missing resource returns
        ' Nothing, leaving the box empty.
        Dim fileread As Stream = asm.GetManifestResourceStream(asm.GetName.Name.ToString + ".about.rtf")
        If Not fileread Is Nothing Then
            Me.RichTextBox1.LoadFile(fileread, RichTextBoxStreamType.RichText)
            fileread.Close()
        End If
    End Sub

    Private Sub RichTextBox1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.SelectionChanged
        Dim start As Integer = 0
        ' Selecting raises this event again (under Mono even when nothing changes), so only a
        ' selection elsewhere is collapsed.

        If Me.RichTextBox1.SelectionStart <> start Or Me.RichTextBox1.SelectionLength <> 0 Then Me.RichTextBox1.Select(start, 0)
    End Sub

    Private Sub RichTextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.GotFocus
        Me.ownerButton1.Focus()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
