''' <summary>
''' Lets the user preview and set the transparency of Form1 with a trackbar, where each scroll
''' position sets Form1's opacity, a percentage label and a progress-bar value, and updates Form1's
''' four percentage check items. Loading resets Form1 to full opacity. OK keeps whatever opacity the
''' last scroll applied. Cancel restores full opacity and re-checks the 100% item.
''' </summary>
Public Class Dialog16
    ''' <summary>
    ''' On load, Form1 starts at full opacity so an earlier preview is not shown as current; the
    ''' 100% item stays unchecked until Cancel or trackbar position 0 or 7 checks it again.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Form1.OnehundredPercent.Checked = False
        Form1.Opacity = 1.0
        Label1.Text = "100%"
        ProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' Form1 is left untouched here, so the opacity set by the last scroll stays in effect after
    ''' the dialog closes.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any preview is undone by returning Form1 to full opacity and checking the 100% item,
    ''' whatever the trackbar showed.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Form1.OnehundredPercent.Checked = True
        Form1.Opacity = 1.0
        Me.Close()

    End Sub

    ''' <summary>
    ''' Each If tests one exact position, so values outside 0 to 7 change nothing. For positions 1
    ''' to 7, opacity is 0.3 plus 0.1 per step: position 3 gives Opacity 0.6, label "60%" and bar
    ''' 60.
    ''' </summary>
    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll

        ' Position 0 gives full opacity like position 7, but the progress bar reads 0 rather than
        ' 100.
        If Me.TrackBar1.Value = 0 Then
            Form1.Opacity = 1.0
            Label1.Text = "100%"
            ProgressBar1.Value = 0

            Form1.TwentyfivePercent.Checked = False
            Form1.OnehundredPercent.Checked = True
            Form1.fiftyPercent.Checked = False
            Form1.seventyfivePercent.Checked = False
        End If

        ' Positions 1 to 6 uncheck all four percentage items, including at position 2, which gives
        ' 50%.
        If Me.TrackBar1.Value = 1 Then
            Form1.Opacity = 0.4
            Label1.Text = "40%"
            ProgressBar1.Value = 40
            Form1.TwentyfivePercent.Checked = False
            Form1.OnehundredPercent.Checked = False
            Form1.fiftyPercent.Checked = False
            Form1.seventyfivePercent.Checked = False
        End If

        If Me.TrackBar1.Value = 2 Then
            Form1.Opacity = 0.5
            Label1.Text = "50%"
            ProgressBar1.Value = 50
            Form1.TwentyfivePercent.Checked = False
            Form1.OnehundredPercent.Checked = False
            Form1.fiftyPercent.Checked = False
            Form1.seventyfivePercent.Checked = False
        End If

        If Me.TrackBar1.Value = 3 Then
            Form1.Opacity = 0.6
            Label1.Text = "60%"
            ProgressBar1.Value = 60
            Form1.TwentyfivePercent.Checked = False
            Form1.OnehundredPercent.Checked = False
            Form1.fiftyPercent.Checked = False
            Form1.seventyfivePercent.Checked = False
        End If

        If Me.TrackBar1.Value = 4 Then
            Form1.Opacity = 0.7
            Label1.Text = "70%"
            ProgressBar1.Value = 70
            Form1.TwentyfivePercent.Checked = False
            Form1.OnehundredPercent.Checked = False
            Form1.fiftyPercent.Checked = False
            Form1.seventyfivePercent.Checked = False
        End If

        If Me.TrackBar1.Value = 5 Then
            Form1.Opacity = 0.8
            Label1.Text = "80%"
            ProgressBar1.Value = 80
            Form1.TwentyfivePercent.Checked = False
            Form1.OnehundredPercent.Checked = False
            Form1.fiftyPercent.Checked = False
            Form1.seventyfivePercent.Checked = False
        End If

        If Me.TrackBar1.Value = 6 Then
            Form1.Opacity = 0.9
            Label1.Text = "90%"
            ProgressBar1.Value = 90
            Form1.TwentyfivePercent.Checked = False
            Form1.OnehundredPercent.Checked = False
            Form1.fiftyPercent.Checked = False
            Form1.seventyfivePercent.Checked = False
        End If

        ' At the top position, Form1 is fully opaque again, the bar is full, and only the 100%
        ' item is checked.
        If Me.TrackBar1.Value = 7 Then
            Form1.Opacity = 1.0
            Label1.Text = "100%"
            ProgressBar1.Value = 100
            Form1.TwentyfivePercent.Checked = False
            Form1.OnehundredPercent.Checked = True
            Form1.fiftyPercent.Checked = False
            Form1.seventyfivePercent.Checked = False
        End If
    End Sub
End Class
