''' <summary>
''' Dialog that asks which command or structure to add to a conversion script; the choice is
''' CommandString once it closes with Add.
''' </summary>
Public Class CommandSelection

    ''' <summary>
    ''' The list shows these names in this order, so an item's index is its value.
    ''' </summary>
    Public Enum EnumCommandString
        Struct
        IntSwap
        ShortSwap
        IntSwapRange
        ShortSwapRange
        TagRef
        ClearRange
        IntClear
        ShortClear
        SwitchInt
        SwitchShort
        Math
        RawData
        ReplaceInt
        ReplaceShort
    End Enum

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ListBox1.Items.AddRange([Enum].GetNames(GetType(EnumCommandString)))
        ListBox1.SelectedIndex = 0
    End Sub

    Public ReadOnly Property CommandString() As EnumCommandString
        Get
            Return CType(ListBox1.SelectedIndex, EnumCommandString)
        End Get
    End Property

End Class
