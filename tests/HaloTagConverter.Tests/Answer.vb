''' <summary>
''' Answers the modal windows a job opens, the latest first: the next of the given paths (or texts)
''' is typed into a file dialog's name box, or another window's first text box; then its Open, Save,
''' OK or Yes button is clicked (a window with none is closed). A notice popup is dismissed. What
''' the windows showed is kept.
''' </summary>
Friend Class Answer
    Implements IDisposable

    Private ReadOnly Clocks As New List(Of Timer)
    Private ReadOnly Paths As Queue(Of String)
    Public ReadOnly Shown As New List(Of String)

    Public Sub New(ByVal ParamArray paths() As String)
        Me.Paths = New Queue(Of String)(paths)
        Start()
    End Sub

    ''' <summary>
    ''' A timer does not tick again while its handler waits in a window the click opened, so each
    ''' click hands on to a new one.
    ''' </summary>
    Private Sub Start()
        Dim clock As New Timer With {.Interval = 100}
        AddHandler clock.Tick, AddressOf Tick
        Clocks.Add(clock)
        clock.Enabled = True
    End Sub

    Private Shared Function All(ByVal parent As Control) As IEnumerable(Of Control)
        Dim found As New List(Of Control)
        For Each c As Control In parent.Controls
            found.Add(c)
            found.AddRange(All(c))
        Next
        Return found
    End Function

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Reverse()
            If TypeOf f Is XPCommonControls.PopupForm AndAlso f.Visible Then
                Shown.Add(f.Text)
                f.Hide()
                Exit Sub
            ElseIf f.Modal Then
                Dim controls As IEnumerable(Of Control) = All(f)
                ' A message box draws its text itself: it is taken from the form's fields.
                Dim texts = f.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                    .Where(Function(i) i.FieldType Is GetType(String)).Select(Function(i) CStr(i.GetValue(f)))
                Shown.Add(f.Text & ": " & String.Join(" ", controls.Select(Function(c) c.Text).Concat(texts)))
                Dim name As Control = controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                If name Is Nothing Then name = controls.OfType(Of TextBox)().FirstOrDefault()
                If name IsNot Nothing AndAlso Paths.Count > 0 Then name.Text = Paths.Dequeue()
                CType(sender, Timer).Enabled = False
                Start()
                For Each b As Button In controls.OfType(Of Button)()
                    If {"Open", "Save", "OK", "Yes"}.Contains(b.Text.Replace("&", "")) Then
                        b.PerformClick()
                        Exit Sub
                    End If
                Next
                f.Close()
                Exit Sub
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each clock As Timer In Clocks
            clock.Dispose()
        Next
    End Sub
End Class
