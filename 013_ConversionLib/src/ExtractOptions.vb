Option Explicit On
Option Strict On

''' <summary>
''' Asks, before a recursive extraction, whether tags already extracted are written over and which
''' text file (if any) lists the tags it writes.
''' </summary>
Partial Public Class ExtractOptions

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The tag list file; empty for none.
    ''' </summary>
    Public ReadOnly Property TagListName() As String
        Get
            Return Me.textBox1.Text
        End Get
    End Property

    Public ReadOnly Property Overwrite() As Boolean
        Get
            Return Me.checkBox1.Checked
        End Get
    End Property

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If Me.saveFileDialog1.ShowDialog(Me) = DialogResult.OK Then
            Me.textBox1.Text = Me.saveFileDialog1.FileName
        End If
    End Sub

End Class
