Partial Public Class InputTagClass
    Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

    ''' <summary>
    ''' Returns the raw typed text, possibly empty, even after Cancel.
    ''' </summary>
    Public ReadOnly Property TagClass() As String
        Get
            Return Me.TextBox1.Text
        End Get
    End Property
End Class
