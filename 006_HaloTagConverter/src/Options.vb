' Options dialog for three shared settings: the default tags folder, the default maps folder and
' the recent-file list count. On load, values are copied from HTCLib.Globals into the controls. OK
' writes them back, calls SaveGlobals(False) and closes, while cancel closes without writing
' anything. Browse buttons pick folders, and a third button fills both folders from registry
' install paths.
Imports Microsoft.Win32
Public Class Options

    ''' <summary>
    ''' Both browse buttons share this handler, and comparing the sender's Name picks which text box
    ''' is edited.
    ''' </summary>
    Private Sub OwnerButton1Click(ByVal sender As Object, ByVal e As EventArgs) Handles ownerButton1.Click, ownerButton2.Click
        If ownerButton1.Name = sender.Name Then
            ' The dialog starts at the current path only if that folder exists; cancelling leaves
            ' the box unchanged.
            If IO.Directory.Exists(textBox1.Text) Then
                Me.folderBrowserDialog1.SelectedPath = Me.textBox1.Text
            End If
            If Me.folderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.textBox1.Text = _
                    Me.folderBrowserDialog1.SelectedPath
            End If
        Else
            If IO.Directory.Exists(textBox2.Text) Then
                Me.folderBrowserDialog1.SelectedPath = Me.textBox2.Text
            End If
            If Me.folderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.textBox2.Text = _
                    Me.folderBrowserDialog1.SelectedPath
            End If
        End If
    End Sub

    Private Sub BtnOKClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Settings reach Globals only here, so closing any other way discards edits.
        HTCLib.Globals.DefaultTagsFolder = Me.textBox1.Text
        HTCLib.Globals.DefaultMapsFolder = Me.textBox2.Text
        HTCLib.Globals.RecentFileListCount = NumericUpDown1.Value
        HTCLib.Globals.SaveGlobals(False)
        Me.Close()
    End Sub

    Private Sub BtnCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click
        Me.Close()
    End Sub

    Private Sub OptionsLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        textBox1.Text = HTCLib.Globals.DefaultTagsFolder
        textBox2.Text = HTCLib.Globals.DefaultMapsFolder
        ' NumericUpDown throws ArgumentOutOfRangeException if the stored count is outside its
        ' Minimum/Maximum.
        NumericUpDown1.Value = HTCLib.Globals.RecentFileListCount
    End Sub

    Private Sub OwnerButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OwnerButton3.Click
        Dim mReg As RegistryKey = _
            Registry.LocalMachine
        ' OpenSubKey opens read-only and returns Nothing when the key is absent.
        mReg = mReg.OpenSubKey("Software\Microsoft\Microsoft Games\Halo HEK")
        If mReg Is Nothing Then
            MsgBox("Could not find Halo Editing Kit registry key")
        Else
            ' For example, an EXE Path of C:\HEK gives C:\HEK\Tags.
            textBox1.Text = mReg.GetValue("EXE Path") + "\Tags"
            mReg.Close()
        End If

        mReg = Registry.LocalMachine
        mReg = mReg.OpenSubKey("Software\Microsoft\Microsoft Games\Halo")
        If mReg Is Nothing Then
            MsgBox("Could not find Halo registry key")
            ' A missing Halo key returns before the existence checks, so a tags path set above
            ' goes unchecked.
            Exit Sub
        Else
            textBox2.Text = mReg.GetValue("EXE Path") + "\Maps"
            mReg.Close()
        End If
        ' These are warnings only; the paths remain in the boxes.
        If IO.Directory.Exists(textBox1.Text) = False Then
            MsgBox("Warning: The directory '" & textBox1.Text & _
                       "' does not appear to exist, your registry entry for the Halo Editing Kit may be incorrect")
        End If

        If IO.Directory.Exists(textBox2.Text) = False Then
            MsgBox("Warning: The directory '" & textBox2.Text & _
                       "' does not appear to exist, your registry entry for Halo may be incorrect")
        End If
    End Sub
End Class
