Partial Class OfficePanel
    Inherits Windows.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        '
        'ExPanel
        '
        Me.Name = "ExPanel"
        Me.Size = New System.Drawing.Size(292, 266)

    End Sub

End Class
