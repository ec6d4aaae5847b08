' Shows a pick list of scripts for one tag type and reports the chosen one through TypeResult.
' Callers fill it with AddAlternative, and may caption it with SetTagType, before showing it. Each
' row's display text sits in listBox1 while its Name sits at the same index in StringList.
' Selecting a row copies that Name into TypeResult, the load handler preselects the first row, and
' OK or a double-click closes the form.
Option Explicit On 
Option Strict On

Partial Public Class Alternative

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' StringList runs parallel to listBox1.Items, so index i of each belongs to the same
    ''' alternative.
    ''' </summary>
    Private StringList(0) As String
    Public Sub AddAlternative(ByVal Name As String, ByVal Title As String, ByVal Description As String)
        listBox1.Items.Add(Title & " - " & Description)
        ' Resizes the array to the item count so the new Name lands at the same index as its row;
        ' e.g. the third add gives Count 3 and upper bound 2.
        ReDim Preserve StringList(listBox1.Items.Count - 1)
        StringList(UBound(StringList)) = Name
    End Sub

    Public Sub SetTagType(ByVal Name As String)
        label1.Text = "These scripts may be used for tags of type '" & Name & "':"
    End Sub

    Public Sub Clear()
        listBox1.Items.Clear()
    End Sub

    Private Sub BtnOKClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub AlternativeClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub

    Public TypeResult As String
    Private Sub listBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listBox1.SelectedIndexChanged
        ' SelectedIndex is -1 when no row is selected, and the guard then leaves TypeResult at its
        ' last value.
        If listBox1.SelectedIndex >= 0 Then TypeResult = StringList(listBox1.SelectedIndex)
    End Sub

    Private Sub ListBox1DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listBox1.DoubleClick
        Me.Close()
    End Sub

    Private Sub Alternative_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        listBox1.SelectedIndex = 0
    End Sub
End Class
