''' <summary>
''' A Windows Forms user control that shows one index entry of a Map and exports it.
''' PopulateControls fills the labels from map.indexItem for the given ID. It also looks for an XML
''' script named after the entry's tag class in the Scripts folder beside the executable; that check
''' sets checkBox1, textBox4, OwnerButton8 and OwnerButton7. ExportTag asks for a file or folder,
''' marks the map in use, calls map.ExportTag and then repeats the script check. The map's
''' SaveMeta_Status event drives the shared progress bar, and the Extracting flag keeps quick export
''' disabled while an export runs.
''' </summary>
Public Class MapGUI

    ''' <summary>
    ''' WithEvents lets UpdateProgressBar receive the map's SaveMeta_Status event.
    ''' </summary>
    Public WithEvents map As Map

    Public Delegate Sub StringListEventHandler(ByVal sender As Object, ByVal e As StringListEventArgs)

    Public Event SendToStringList As StringListEventHandler
    ''' <summary>
    ''' True only between the start of extraction and the popup step in ExportTag; PopulateControls
    ''' reads it so repopulating mid-export does not re-enable OwnerButton8.
    ''' </summary>
    Private Extracting As Boolean
    ''' <summary>
    ''' Index into map.indexItem used by export, clipboard and stream extraction; PopulateControls
    ''' replaces it whenever another entry is shown.
    ''' </summary>
    Public CurrentID As Int32
    Private popup As XPCommonControls.PopupForm
    Public Event MetaUpdated(ByVal intID As Int32)

    Public Sub New(ByRef m As Map, ByVal intID As Int32)
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        Me.map = m
        ' map must be assigned before PopulateControls, which reads map.indexItem straight away.
        Me.CurrentID = intID
        Me.PopulateControls(intID)

        ' The style has to be set before BackColor becomes Transparent, because Windows Forms
        ' rejects a transparent back colour on a control without it.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)

        Me.BackColor = Color.Transparent
    End Sub

    Private Sub UpdateProgressBar(ByVal intValue As Int32) Handles map.SaveMeta_Status

        ' Setting Value outside Minimum..Maximum throws, so status values are clamped first; with
        ' Maximum 4, a status of 7 becomes 4 and a negative one becomes Minimum.
        If intValue > Me.progressBar1.Maximum Then
            intValue = Me.progressBar1.Maximum
        End If

        If intValue < Me.progressBar1.Minimum Then
            intValue = Me.progressBar1.Minimum
        End If

        Me.progressBar1.Value = intValue
    End Sub

    Public Function CanExport() As Boolean
        ' checkBox1 is set True only when a conversion script exists for the current tag class.
        CanExport = Me.checkBox1.Checked
    End Function

    Public Sub ExportTag(Optional ByVal UseCustomSettings As Boolean = False _
                                , Optional ByVal Recursive As Boolean = False)

        ' OwnerButton8 is disabled when no script exists or an export is running, so external
        ' calls are refused in those cases too.
        If Me.OwnerButton8.Enabled = False Then Exit Sub

        ' 01. Set up variables for both recursive and individual exporting
        Dim currentDir As String
        Dim strDestinationFile As String
        Dim currentTagName As String
        Dim currentToolName As String
        Dim tagConv As TagConversion.TagConversionScriptParser

        ' 02. If a recursive export with custom options is in process, then set up the a folder browser dialog
        If (Me.OwnerCheckbox1.Checked = True) Or (UseCustomSettings And Recursive) Then
            ' If the default tags folder exists, then use it
            If System.IO.Directory.Exists(HTCLib.Globals.DefaultTagsFolder) Then
                Me.folderBrowserDialog1.SelectedPath = HTCLib.Globals.DefaultTagsFolder
            End If

            ' If the user selects to cancel, then just exit the procedure...
            If Me.folderBrowserDialog1.ShowDialog(Me.progressBar1.FindForm) = MsgBoxResult.Cancel Then Exit Sub
        Else
            ' Do the same for a regular save operation
            If System.IO.Directory.Exists(HTCLib.Globals.DefaultTagsFolder) Then
                Me.saveFileDialog.InitialDirectory = HTCLib.Globals.DefaultTagsFolder
            End If

            Me.saveFileDialog.AddExtension = True
            Me.saveFileDialog.DefaultExt = "*." & Me.textBox4.Text

            Me.saveFileDialog.Filter = Me.textBox4.Text & " (*." & Me.textBox4.Text & ")|*." & Me.textBox4.Text & "|All Files (*.*)|*.*"
            ' The suggested name joins getLevel(filePath, 0) with the text in textBox4, which
            ' PopulateControls filled from the script's GetTagName.
            Me.saveFileDialog.FileName = HTCLib.HMTUtility.getLevel(Me.map.indexItem(CurrentID).filePath, 0) & "." & Me.textBox4.Text

            ' If the user presses cancel, then exit the procedure.
            If Me.saveFileDialog.ShowDialog(Me.progressBar1.FindForm) = MsgBoxResult.Cancel Then
                Me.Focus()

                Exit Sub
            End If
        End If

        ' 03.  Begin the extraction process
        Extracting = True

        ' Disable quick extract button
        Me.OwnerButton8.Enabled = False

        ' Show progress bar
        Me.progressBar1.Visible = True
        ' Four fixed steps: dialogs done, map marked in use, export returned, map released.
        Me.progressBar1.Maximum = 4
        Me.progressBar1.Value = 1

        ' Set the destination file
        If ((Me.OwnerCheckbox1.Checked = True) Or (UseCustomSettings And Recursive)) Then
            strDestinationFile = Me.folderBrowserDialog1.SelectedPath
        Else
            strDestinationFile = saveFileDialog.FileName

            ' Reduce this to a directory
            currentDir = strDestinationFile.Remove(strDestinationFile.Length - HTCLib.HMTUtility.getLevel(strDestinationFile, 0).Length, HTCLib.HMTUtility.getLevel(strDestinationFile, 0).Length)
        End If

        ' Mark the map file as in use
        map.bFileInUse = True
        Me.progressBar1.Value = 2

        ' Extract the tag to the specified location
        If ((Me.OwnerCheckbox1.Checked = True) Or (UseCustomSettings And Recursive)) Then
            ' Folder mode passes the folder as the third argument with True; file mode passes the
            ' file path as the second argument with False.
            map.ExportTag(CurrentID, "", strDestinationFile, True, Me.progressBar1, False)
        Else
            ' regular export
            map.ExportTag(CurrentID, strDestinationFile, "", False, Me.progressBar1, False)
        End If

        Me.progressBar1.Value = 3

        ' Release the map file
        map.bFileInUse = False

        Me.progressBar1.Value = 4
        Me.progressBar1.Visible = False

        Extracting = False
        ' When the user has switched away from the owning form, a popup is shown and messages are
        ' pumped until the form is active again or the popup is hidden; the method does not return
        ' before then.
        If (Form.ActiveForm Is Me.progressBar1.FindForm) = False Then
            popup = New XPCommonControls.PopupForm
            popup.ShowAtBottom()
            popup.ActivateForm = Me.progressBar1.FindForm
            Do
                Application.DoEvents()
                If ((Form.ActiveForm Is Me.progressBar1.FindForm) Or (Me.popup.Visible = False)) Then
                    popup.Close()
                    Exit Do
                End If
            Loop
        End If

        ' Set up tag conversion options.
        currentDir = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)
        currentTagName = map.indexItem(CurrentID).tagClass
        If System.IO.File.Exists(currentDir & "\Scripts\" & currentTagName & ".xml") Then
            Me.checkBox1.Checked = True
            Me.OwnerButton8.Enabled = True

            ' Parse the tag name
            tagConv = New ConversionLib.TagConversion.TagConversionScriptParser(Me.map, Me.progressBar1)
            Me.textBox4.Text = tagConv.GetTagName(currentDir & "\Scripts\" & currentTagName & ".xml")

            ' Parse the tool name
            currentToolName = tagConv.GetToolName(currentDir & "\Scripts\" & currentTagName & ".xml")

            ' Set the OwnerButton7 to enabled if the current tag is a string tag of some kind
            If LCase(currentToolName) = "string" Then
                Me.OwnerButton7.Enabled = True
            Else
                Me.OwnerButton7.Enabled = False
            End If

            ' Clean it all up.
            tagConv = Nothing
        Else
            Me.textBox4.Text = ""
            Me.checkBox1.Checked = False
            Me.OwnerButton8.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Quick export uses the default arguments, so it opens the save-file dialog unless
    ''' OwnerCheckbox1 is checked.
    ''' </summary>
    Private Sub ownerButton8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OwnerButton8.Click

        ExportTag()

    End Sub

    Public Sub PopulateControls(ByVal intID As Int32)

        Me.CurrentID = intID
        ' The ID is shown unsigned in decimal and the offset in hex; an offset of 4096 gives "@
        ' 0x1000".
        Me.lblID.Text = CType(HTCLib.HMTUtility.Unsigned(Me.map.indexItem(intID).fileData.id), String) & " @ 0x" & Hex(Me.map.indexItem(intID).offset)
        ' The three boxes receive getTagClass results for indices 3, 2 and 1 in that order.
        Me.cTag1.Text = Me.map.getTagClass(Me.map.indexItem(intID).fileData.tagclass, 3)
        Me.Ctag2.Text = Me.map.getTagClass(Me.map.indexItem(intID).fileData.tagclass, 2)
        Me.cTag3.Text = Me.map.getTagClass(Me.map.indexItem(intID).fileData.tagclass, 1)

        ' Sizes above 5,000,000 show "(error)"; 4800 shows "4800 bytes". IIf evaluates both
        ' branches before choosing.
        Me.lblMetaSize.Text = IIf(HTCLib.HMTUtility.Unsigned(Me.map.indexItem(intID).estimatedMetaSize) <= 5000000, CType(HTCLib.HMTUtility.Unsigned(Me.map.indexItem(intID).estimatedMetaSize), String) & " bytes", "(error)").ToString

        Me.txtFilename.Text = Me.map.indexItem(intID).filePath

        ' Edits cannot make the path longer than the stored one.
        Me.txtFilename.MaxLength = Me.map.indexItem(intID).filePath.Length

        ' Hex is shown here without the "0x" prefix that lblID uses.
        Me.txtMetaOffset.Text = Hex(HTCLib.HMTUtility.Unsigned(Me.map.indexItem(intID).magic_metadata_offset))

        ' Set up tag conversion options.
        Dim currentDir As String = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)
        Dim currentTagName As String = map.indexItem(intID).tagClass
        If System.IO.File.Exists(currentDir & "\Scripts\" & currentTagName & ".xml") Then
            Me.checkBox1.Checked = True
            ' The script exists, but quick export stays off while an extraction is under way.
            If Extracting = False Then
                Me.OwnerButton8.Enabled = True
            Else
                Me.OwnerButton8.Enabled = False
            End If

            ' Parse the tag name
            Dim tagConv As New TagConversion.TagConversionScriptParser(Me.map, Me.progressBar1)
            Me.textBox4.Text = tagConv.GetTagName(currentDir & "\Scripts\" & currentTagName & ".xml")

            ' Parse the tool name
            Dim currentToolName As String = tagConv.GetToolName(currentDir & "\Scripts\" & currentTagName & ".xml")

            ' Set the OwnerButton7 to enabled if the current tag is a string tag of some kind
            If LCase(currentToolName) = "string" Then
                Me.OwnerButton7.Enabled = True
            Else
                Me.OwnerButton7.Enabled = False
            End If

            ' Clean it all up.
            tagConv = Nothing

        Else
            Me.textBox4.Text = ""
            Me.checkBox1.Checked = False
            Me.OwnerButton8.Enabled = False
        End If

    End Sub

    Private Sub TagTypeResize(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Each box gets a third of textBox4's width plus one 8px gap, minus that gap; a width of
        ' 292 gives 92 per box, with lefts 100 apart.
        Me.cTag1.Width = ((Me.textBox4.Width + 8) / 3) - 8
        Me.Ctag2.Left = Me.cTag1.Left + Me.cTag1.Width + 8
        Me.Ctag2.Width = ((Me.textBox4.Width + 8) / 3) - 8
        Me.cTag3.Left = Me.Ctag2.Left + Me.Ctag2.Width + 8
        Me.cTag3.Width = ((Me.textBox4.Width + 8) / 3) - 8
    End Sub

    Private Sub ExtractStringList(ByVal sender As Object, ByVal e As System.EventArgs) Handles OwnerButton7.Click
        Dim args As New StringListEventArgs

        ' The stream from ExtractToStream is handed to SendToStringList handlers, and this class
        ' does not close it.
        args.FileStream = Me.map.ExtractToStream(Me.CurrentID, Me.progressBar1)

        RaiseEvent SendToStringList(Me, args)
    End Sub

    Private Sub OwnerButton5Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Passing True keeps the copied text on the clipboard after the application exits.
        System.Windows.Forms.Clipboard.SetDataObject(Me.txtFilename.Text, True)
    End Sub

    Private Sub OwnerButton3Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Copies the offset in decimal, while lblID displays it in hex.
        System.Windows.Forms.Clipboard.SetDataObject(Me.map.indexItem(CurrentID).offset.ToString, True)
    End Sub

    Private Sub OwnerButton2Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Copies the unsigned metadata offset in decimal, while txtMetaOffset shows it in hex.
        System.Windows.Forms.Clipboard.SetDataObject(HTCLib.HMTUtility.Unsigned(Me.map.indexItem(CurrentID).magic_metadata_offset).ToString, True)
    End Sub

    Public ReadOnly Property ProgressBar() As System.Windows.Forms.ProgressBar
        Get
            ' Exposes the bar so other code can pass it to map operations that report progress.
            Return Me.progressBar1
        End Get
    End Property

    Private Sub OfficePanel1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OfficePanel1.Resize
        ' Resizing the panel reflows the three tag-class boxes to match textBox4's width.
        Me.TagTypeResize(sender, e)
    End Sub
End Class
