' Lets the user manage Halo CE map files by moving them between the game's maps folder (active)
' and a maps\Sleep subfolder (inactive), deleting them, importing new ones, and launching the
' game. The folder paths come from a registry value read when the form is built. CheckHaloCE must
' pass before LoadActive and LoadInactive fill the two list views from those folders. Each list
' item keeps the map's full path in its third column, which the delete and move handlers read
' back. Every action that changes files is refused while a process named haloce exists, and each
' one ends by reloading both lists.
Imports System.IO
Imports System.ComponentModel

Public Class MainWindow

#Region "Variables"
    ''' <summary>
    ''' Read once when the form is constructed and declared without a type, so these fields hold
    ''' Object. If the registry value is missing, HaloCE_Dir is Nothing and the derived paths become
    ''' just "\maps\" and similar; CheckHaloCE stops the program in that case before any of them are
    ''' used.
    ''' </summary>
    Public HaloCE_Dir = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Microsoft Games\Halo CE\", "EXE Path", Nothing)
    Public HaloCE_Maps_AC = HaloCE_Dir & "\maps\"
    Public HaloCE_Maps_IN = HaloCE_Dir & "\maps\Sleep\"
    Public Haloce_EXE = HaloCE_Dir & "\haloce.exe"
    ''' <summary>
    ''' Holds the paths chosen in the import dialog. It is shared with the worker thread, and the
    ''' IsBusy check in ma_Import_Click keeps it from being replaced while a run is in progress.
    ''' </summary>
    Public C_File() As String
#End Region

#Region "Main Form Controls"

    ''' <summary>
    ''' The order matters here: CheckHaloCE ends the program or creates the Sleep folder first,
    ''' because Directory.GetFiles in the two load routines throws if a folder is missing.
    ''' </summary>
    Private Sub MainWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        CheckHaloCE()
        LoadActive()
        LoadInactive()
        HaloRunning()
    End Sub

    Private Sub MainWindow_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub


#End Region

#Region "Toolstrip/MenuStrip Controls"

#Region "File and View"

    Private Sub mf_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mf_Open.Click
        Shell("explorer.exe " & HaloCE_Maps_AC, AppWinStyle.NormalFocus)
    End Sub

    Private Sub tbn_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbn_Open.Click
        Shell("explorer.exe " & HaloCE_Maps_AC, AppWinStyle.NormalFocus)
    End Sub

    Private Sub mf_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mf_Exit.Click
        End
    End Sub

    Private Sub mv_Toolbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mv_Toolbar.Click
        If Not mv_Toolbar.Checked Then
            MainToolbar.Visible = False
        Else
            MainToolbar.Visible = True
        End If
    End Sub


#End Region

#Region "Map Command Controls"

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses on Importer_DoWork and the progress handler
    ''' attach to this instance.
    ''' </summary>
    Friend WithEvents Importer As BackgroundWorker = New BackgroundWorker()

    Private Sub ma_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ma_Import.Click
        If HaloRunning() Then
            MsgBox("You cannot Import maps while Halo is running!", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If
        ' Blocks a second import while one is running, since RunWorkerAsync throws on a busy
        ' worker and C_File would otherwise be overwritten mid-loop.
        If Importer.IsBusy Then
            MsgBox("Maps are still being imported, please wait.", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If

        Dim opPar As New OpenFileDialog
        With opPar
            .Title = "Import Your Maps..."
            .Filter = "HaloCE Map Files (*.map)|*.map"
            .Multiselect = True
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
            If .ShowDialog = DialogResult.Cancel Then Exit Sub
            'Do the import here

            lbl_Status.Text = "Status: Importing Maps (1 of " & .FileNames.Length & ")"
            tbs_Prog.Maximum = .FileNames.Length
            C_File = .FileNames

        End With
        ' These flags are set before RunWorkerAsync. ReportProgress throws
        ' InvalidOperationException unless WorkerReportsProgress is True.
        Importer.WorkerSupportsCancellation = True
        Importer.WorkerReportsProgress = True
        Importer.RunWorkerAsync()
    End Sub

    Private Sub tbn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbn_Import.Click
        ma_Import_Click(tbn_Import, e)
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and moves each selected file into the active maps folder under its
    ''' own file name. It reports the running count of processed files, not a percentage, so the
    ''' progress handler can compare it directly with tbs_Prog.Maximum.
    ''' </summary>
    Private Sub Importer_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles Importer.DoWork
        Dim I = 0
        For Each File In C_File
            Dim fName = My.Computer.FileSystem.GetFileInfo(File).Name
            Try
                ' File.Move will not overwrite, so a map whose name already exists in maps stays
                ' where it is. The failure is shown for that file and progress is still reported,
                ' so the count still reaches Maximum.
                IO.File.Move(File, HaloCE_Maps_AC & fName)
            Catch ex As Exception
                'Du hast no nicht funktioniert, lol
                MsgBox(fName & ": " & ex.Message, MsgBoxStyle.Exclamation, "HaloCE Maps Manager")
            End Try
            ' The count goes up whether the move succeeded or failed. For example, with 3 files
            ' selected, ReportProgress is called with 1, 2 and 3 even if the second move fails.
            I = I + 1
            Importer.ReportProgress(I)
        Next
    End Sub


    ''' <summary>
    ''' Runs on the UI thread. When the reported count reaches Maximum (3 of 3 in the example
    ''' above), it resets the status and bar and reloads both lists so the imported maps appear.
    ''' </summary>
    Private Sub OnBackgroundWorkerProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles Importer.ProgressChanged
        tbs_Prog.Value = e.ProgressPercentage
        lbl_Status.Text = "Status: Importing Maps (" & e.ProgressPercentage & " of " & tbs_Prog.Maximum & ")"
        If e.ProgressPercentage >= tbs_Prog.Maximum Then
            lbl_Status.Text = "Status: Sleeping"
            tbs_Prog.Value = 0
            LoadActive()
            LoadInactive()
        End If
    End Sub

    Private Sub ma_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ma_Delete.Click
        If HaloRunning() Then
            MsgBox("You cannot Delete maps while Halo is running!", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If

        ' DefaultButton2 makes No the default answer, so pressing Enter cancels the delete.
        Dim Ask = MsgBox("You are sure you want to DELETE ALL CHECKED MAP(S)?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Me.Text)
        If Ask = MsgBoxResult.Yes Then
            'Do the delete bit here
            If tab_Halo.SelectedIndex = 0 Then
                tbs_Prog.Maximum = lsv_Active.Items.Count
                For i = 0 To lsv_Active.Items.Count - 1
                    lbl_Status.Text = "Status: DELETING Active Maps..."
                    If lsv_Active.Items(i).Checked = True Then
                        Try
                            ' SubItems(2) is the full path stored by LoadActive. Each failing file
                            ' shows its own message and the loop carries on with the rest.
                            IO.File.Delete(lsv_Active.Items(i).SubItems(2).Text)
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
                        End Try
                    End If
                    tbs_Prog.Value = i
                Next
                tbs_Prog.Value = 0
                lbl_Status.Text = "Status: Sleeping"
                ' Both lists are reloaded instead of removing items one by one, so the views match
                ' what is now on disk, including files that failed to delete.
                LoadActive()
                LoadInactive()
            ElseIf tab_Halo.SelectedIndex = 1 Then
                tbs_Prog.Maximum = lsv_Inactive.Items.Count
                For i = 0 To lsv_Inactive.Items.Count - 1
                    lbl_Status.Text = "Status: DELETING Inactive Maps..."
                    If lsv_Inactive.Items(i).Checked = True Then
                        Try
                            IO.File.Delete(lsv_Inactive.Items(i).SubItems(2).Text)
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
                        End Try
                    End If
                    tbs_Prog.Value = i
                Next
                tbs_Prog.Value = 0
                lbl_Status.Text = "Status: Sleeping"
                LoadActive()
                LoadInactive()
            End If
        End If
    End Sub

    Private Sub tbn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbn_Delete.Click
        ma_Delete_Click(tbn_Delete, e)
    End Sub

    ''' <summary>
    ''' Acts only on the list in the selected tab. The Uncheck handler below mirrors this one.
    ''' </summary>
    Private Sub ma_Check_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ma_Check.Click
        If tab_Halo.SelectedIndex = 0 Then
            For i = 0 To lsv_Active.Items.Count - 1
                lsv_Active.Items(i).Checked = True
            Next
        ElseIf tab_Halo.SelectedIndex = 1 Then
            For i = 0 To lsv_Inactive.Items.Count - 1
                lsv_Inactive.Items(i).Checked = True
            Next
        End If
    End Sub

    Private Sub tbn_Check_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbn_Check.Click
        ma_Check_Click(tbn_Check, e)
    End Sub

    Private Sub ma_Uncheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ma_Uncheck.Click
        If tab_Halo.SelectedIndex = 0 Then
            For i = 0 To lsv_Active.Items.Count - 1
                lsv_Active.Items(i).Checked = False
            Next
        ElseIf tab_Halo.SelectedIndex = 1 Then
            For i = 0 To lsv_Inactive.Items.Count - 1
                lsv_Inactive.Items(i).Checked = False
            Next
        End If
    End Sub

    Private Sub tbn_Uncheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbn_Uncheck.Click
        ma_Uncheck_Click(tbn_Uncheck, e)
    End Sub

#End Region

#Region "Help Controls"

    Private Sub mh_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mh_About.Click
        About.ShowDialog()
    End Sub

    Private Sub tbn_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbn_Help.Click
        About.ShowDialog()
    End Sub

    Private Sub mh_CheckLocations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mh_CheckLocations.Click
        CheckHaloCE()
    End Sub

    ''' <summary>
    ''' UseShellExecute False starts haloce.exe directly with the Halo folder as its working
    ''' directory and the text box contents as its arguments.
    ''' </summary>
    Private Sub tbn_RunHalo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbn_RunHalo.Click
        Dim startInfo As New ProcessStartInfo()
        startInfo.WorkingDirectory = HaloCE_Dir
        startInfo.FileName = Haloce_EXE
        startInfo.Arguments = tb_HaloArgs.Text
        startInfo.UseShellExecute = False
        Try
            Dim myProcess As Process = Process.Start(startInfo)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "HaloCE Maps Manager")
            ' After a failed start the button stays disabled until CheckHaloCE runs again (Check
            ' Locations) and finds the exe.
            tbn_RunHalo.Enabled = False
        End Try
    End Sub

    Private Sub tb_HaloArgs_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_HaloArgs.KeyPress
        ' Chr(13) is the Enter key, so pressing Enter in the arguments box launches the game just
        ' as the button does.
        If e.KeyChar = Chr(13) Then tbn_RunHalo_Click(tb_HaloArgs, e)

    End Sub


#End Region

#End Region

#Region "Active/Inactive Buttons"

    ''' <summary>
    ''' Moves each checked active map into the Sleep folder. The destination name is the item text,
    ''' which LoadActive lowercased, so a moved file ends up with a lowercase name. A failed move
    ''' shows its error and the loop goes on to the next item.
    ''' </summary>
    Private Sub But_SetInactive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_SetInactive.Click
        If HaloRunning() Then
            MsgBox("You cannot move maps while Halo is running!", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If

        tbs_Prog.Maximum = lsv_Active.Items.Count
        For i = 0 To lsv_Active.Items.Count - 1
            lbl_Status.Text = "Status: Moving Maps Inctive..."
            If lsv_Active.Items(i).Checked = True Then
                Try
                    ' File.Move does not overwrite, so a name that already exists in Sleep makes
                    ' this map's move fail.
                    IO.File.Move(lsv_Active.Items(i).SubItems(2).Text, HaloCE_Maps_IN & lsv_Active.Items(i).Text)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
                End Try
            End If
            tbs_Prog.Value = i
        Next
        tbs_Prog.Value = 0
        lbl_Status.Text = "Status: Sleeping"
        LoadActive()
        LoadInactive()
    End Sub

    Private Sub But_SetActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_SetActive.Click
        If HaloRunning() Then
            MsgBox("You cannot move maps while Halo is running!", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If

        tbs_Prog.Maximum = lsv_Inactive.Items.Count
        For i = 0 To lsv_Inactive.Items.Count - 1
            lbl_Status.Text = "Status: Moving Maps Active..."
            If lsv_Inactive.Items(i).Checked = True Then
                Try
                    ' As in the reverse move, the item text is the lowercased name set by
                    ' LoadInactive, and an existing file of that name in maps makes the move fail.
                    IO.File.Move(lsv_Inactive.Items(i).SubItems(2).Text, HaloCE_Maps_AC & lsv_Inactive.Items(i).Text)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
                End Try
            End If
            tbs_Prog.Value = i
        Next
        tbs_Prog.Value = 0
        lbl_Status.Text = "Status: Sleeping"
        LoadActive()
        LoadInactive()

    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Rebuilds the active list from every file in the maps folder whose extension is .map,
    ''' compared without regard to case. Each item holds the name, the size in MB and the full path,
    ''' in that order, and the delete and move handlers depend on that order.
    ''' </summary>
    Private Sub LoadActive()
        'List maps in directory
        lsv_Active.Items.Clear()
        For Each A In IO.Directory.GetFiles(HaloCE_Maps_AC)
            If LCase(My.Computer.FileSystem.GetFileInfo(A).Extension) = ".map" Then
                Dim MapName = LCase(My.Computer.FileSystem.GetFileInfo(A).Name)
                ' Size is bytes divided by 1048576. For example, 3,145,728 bytes becomes 3 before
                ' formatting with an MB suffix.
                Dim MapSize = Format((My.Computer.FileSystem.GetFileInfo(A).Length / 1048576), "###,###,###.#0MB")
                ' These four names are compared after lowercasing, so they never appear in the
                ' active list and cannot be moved or deleted from this window.
                If MapName = "ui.map" OrElse MapName = "sounds.map" OrElse MapName = "bitmaps.map" OrElse MapName = "loc.map" Then Continue For
                Dim Maplist As New ListViewItem(MapName.ToString)
                Maplist.SubItems.Add(MapSize)
                Maplist.SubItems.Add(A)
                lsv_Active.Items.Add(Maplist)
            End If
        Next
        lbl_Active.Text = "Total Active Maps: " & lsv_Active.Items.Count
    End Sub

    ''' <summary>
    ''' Same as LoadActive but for the Sleep folder, without skipping any names.
    ''' </summary>
    Private Sub LoadInactive()
        lsv_Inactive.Items.Clear()
        For Each A In IO.Directory.GetFiles(HaloCE_Maps_IN)
            If LCase(My.Computer.FileSystem.GetFileInfo(A).Extension) = ".map" Then
                Dim MapName = LCase(My.Computer.FileSystem.GetFileInfo(A).Name)
                Dim MapSize = Format((My.Computer.FileSystem.GetFileInfo(A).Length / 1048576), "###,###,###.#0MB")
                Dim Maplist As New ListViewItem(MapName.ToString)
                Maplist.SubItems.Add(MapSize)
                Maplist.SubItems.Add(A)
                lsv_Inactive.Items.Add(Maplist)
            End If
        Next
        lbl_Inactive.Text = "Total Inactive Maps: " & lsv_Inactive.Items.Count
    End Sub


    ''' <summary>
    ''' Ends the whole program if the registry value or the maps folder is missing, but creates the
    ''' Sleep folder if only that is absent. A missing haloce.exe only warns the user and disables
    ''' the run button.
    ''' </summary>
    Private Sub CheckHaloCE()
        If HaloCE_Dir Is Nothing Then
            MsgBox("Unable to locate the HaloCE Directory!" & vbNewLine & "HaloCE Maps Manager will now close.", MsgBoxStyle.Critical, Me.Text)
            End
        ElseIf Not IO.Directory.Exists(HaloCE_Maps_AC) Then
            MsgBox("Unable to locate the HaloCE Maps Directory!" & vbNewLine & "HaloCE Maps Manager will now close.", MsgBoxStyle.Critical, Me.Text)
            End
        ElseIf Not IO.Directory.Exists(HaloCE_Maps_IN) Then
            MkDir(HaloCE_Maps_IN)
        End If

        If Not IO.File.Exists(Haloce_EXE) Then
            MsgBox("Unable to locate " & Haloce_EXE & vbNewLine & "You can still use the program; however," & _
                      vbNewLine & " you may want to check the directory for haloce.exe!", MsgBoxStyle.Exclamation, Me.Text)
            tbn_RunHalo.Enabled = False
        Else : tbn_RunHalo.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' GetProcessesByName takes the name without ".exe". Any matching process, in any session,
    ''' counts as running.
    ''' </summary>
    Private Function HaloRunning() As Boolean
        Dim myProcess() As Process = Process.GetProcessesByName("haloce")
        If myProcess.Length > 0 Then
            Return True
        End If
        Return False
    End Function


#End Region

End Class
