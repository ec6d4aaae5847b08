Option Explicit On
Option Strict On

''' <summary>
''' Asks whether to go on: Yes or No.
''' </summary>
Partial Public Class Warning

    Public Sub New(ByVal message As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.label1.Text = message
    End Sub

End Class
