' Opens map files into numbered slots, shows each one as an MDI child window holding a tag tree,
' and cleans up when a window or the main form closes. Parallel arrays indexed by the slot number
' hold each map's window (treeView1), parsed data (MapArray), path (MapFilenames) and toolbar
' button (ToolbarButtons). CurrentFileIndex selects the slot that most handlers work on, and
' MainFormMdiChildActivate resets it when another child window becomes active. OpenFiles fills a
' slot, opens and reads the file, builds the tree through PopulateNodes and records the path as a
' recent file; TreeView1Closed and Form_OnClose undo that work. The tool windows are switched on
' and off through menu check marks, and their Closing handlers clear those marks and their toolbar
' buttons.
#Region "Options"

Option Strict Off
Option Explicit On
Option Compare Binary


#End Region

#Region "Imports"

Imports System.IO
Imports System.Drawing.Imaging
Imports System.Runtime.CompilerServices
Imports Microsoft.Win32
Imports System.ComponentModel
Imports TD.SandBar
Imports System.Collections
Imports HTCLib
Imports HTCLib.Globals
Imports ConversionLib
Imports HaloTagConverter.HaloTagConverter

#End Region

Namespace DefaultNamespace

	Partial Public Class MainForm
		Inherits System.Windows.Forms.Form

#Region "Variables"




#End Region

		Public Sub OpenFiles(ByVal filenames As String())
			For Each Filename As String In filenames
				' A slot counts as open only while its tree window is set, so a slot cleared after
				' a failed open is not mistaken for a duplicate. Exit Sub leaves the whole method,
				' so file names after a match in the array are not processed.
				For I As Integer = 0 To MapFilenames.GetUpperBound(0)
					If Not treeView1(I) Is Nothing AndAlso MapFilenames(I) = Filename Then
						treeView1(I).Activate()
						Exit Sub
					End If
				Next

				' The new slot index becomes CurrentFileIndex before anything else is built,
				' because every later step and PopulateNodes read the slot through it.
				CurrentFileIndex = GetNewOpenID()
				treeView1(CurrentFileIndex) = New TagList()
				treeView1(CurrentFileIndex).MyMapID = CurrentFileIndex
				MapArray(CurrentFileIndex) = New Map()
				treeView1(CurrentFileIndex).MdiParent = Me
				ToolbarButtons(CurrentFileIndex) = New ButtonItem()

				' Tree events (selection, close, extract, tag selected, map-info removed) are
				' routed to this form's handlers, which act on CurrentFileIndex.
				AddHandler treeView1(CurrentFileIndex).AfterSelect, AddressOf Me.TreeView1AfterSelect

				AddHandler treeView1(CurrentFileIndex).Closed, AddressOf Me.TreeView1Closed
				AddHandler treeView1(CurrentFileIndex).TagExtract, AddressOf Me.TreeView1DoubleClick
				AddHandler treeView1(CurrentFileIndex).TagSelected, AddressOf Me.SetMapInfo
				AddHandler treeView1(CurrentFileIndex).MapInfoRemoved, AddressOf Me.MapInfoRemove
				' The path is stored before the file is opened; each failure branch below clears
				' the window and map references, so the duplicate check then skips this slot.
				MapFilenames(CurrentFileIndex) = Filename
				If Filename = "" Then Exit Sub


				Dim objResults As Map.eOpenFile
				objResults = MapArray(CurrentFileIndex).OpenFile(Filename)

				' OpenFile returns bit flags tested with And. The error tests run in order (not
				' found, not a map, in use) and the first one set decides the message.
				If objResults And Map.eOpenFile.FileI_notFound Then
					MsgBox("File not found.", MsgBoxStyle.Critical)
					MapArray(CurrentFileIndex) = Nothing
					treeView1(CurrentFileIndex) = Nothing
					Exit Sub
				ElseIf objResults And Map.eOpenFile.FileI_notHaloFile Then
					MsgBox("Not a valid Halo map file.", MsgBoxStyle.Critical)
					MapArray(CurrentFileIndex) = Nothing
					treeView1(CurrentFileIndex) = Nothing
					Exit Sub
				ElseIf objResults And Map.eOpenFile.FileI_InUse Then
					MsgBox("The file you seletced is in use by another process.", MsgBoxStyle.Critical)
					MapArray(CurrentFileIndex) = Nothing
					treeView1(CurrentFileIndex) = Nothing
					Exit Sub
				End If

				Dim mapResults As Map.eReadFile
				Dim readFlags As Map.eOpenFile
				' Later tests overwrite earlier ones, so when several version bits are set the
				' last one wins. For example, V7 and Trial together give Trial. If none is set,
				' readFlags keeps its default of zero.
				If objResults And Map.eOpenFile.FileI_V6 Then
					readFlags = Map.eOpenFile.FileI_V6
				End If
				If objResults And Map.eOpenFile.FileI_V7 Then
					readFlags = Map.eOpenFile.FileI_V7
				End If
				If objResults And Map.eOpenFile.FileI_V8 Then
					readFlags = Map.eOpenFile.FileI_V8
				End If
				If objResults And Map.eOpenFile.FileI_Trial Then
					readFlags = Map.eOpenFile.FileI_Trial
				End If
				mapResults = MapArray(CurrentFileIndex).ReadFile(readFlags)
				' Only Error_badFile stops the open; any other ReadFile result goes on to build
				' the window.
				If mapResults = Map.eReadFile.Error_badFile Then
					MsgBox("Error reading map file.", MsgBoxStyle.Critical)
					MapArray(CurrentFileIndex) = Nothing
					treeView1(CurrentFileIndex) = Nothing
					Exit Sub
				End If


				If MapArray(CurrentFileIndex).fileHeader.hasInfo Then
					treeView1(CurrentFileIndex).MapInfoID = MapArray(CurrentFileIndex).fileHeader.mapinfoTagID
					' ExtractToStream is given a progress bar. When none exists, a hidden one is
					' created and marked with the text "FAKE" so that only this temporary bar is
					' disposed afterwards.
					If pBar Is Nothing Then
						pBar = New System.Windows.Forms.ProgressBar()
						pBar.Visible = False
						Me.Controls.Add(pBar)
						pBar.Text = "FAKE"
					End If
					LoadMapInfoFromStream(MapArray(CurrentFileIndex).ExtractToStream(treeView1(CurrentFileIndex).MapInfoID, pBar))
					If pBar.Text = "FAKE" Then
						pBar.Dispose()
						pBar = Nothing
					End If
					' UseNewName is set only for maps whose header reports map info, after that
					' info has been loaded.
					MapArray(CurrentFileIndex).UseNewName = True
				End If

				textBox1.Text = MapArray(CurrentFileIndex).MapName
				textBox2.Text = MapArray(CurrentFileIndex).fileHeader.builddate
				textBox5.Text = MapArray(CurrentFileIndex).intMagic.ToString




				' Sorting is switched on before the nodes are added, so the tag types appear in
				' sorted order.
				treeView1(CurrentFileIndex).Sorted = True
				PopulateNodes(treeView1(CurrentFileIndex).GetTreeView())
				treeView1(CurrentFileIndex).Text = MapArray(CurrentFileIndex).MapName
				treeView1(CurrentFileIndex).Show()

				ToolbarButtons(CurrentFileIndex).BeginGroup = True
				ToolbarButtons(CurrentFileIndex).Text = MapArray(CurrentFileIndex).MapName
				ToolbarButtons(CurrentFileIndex).Checked = True
				' The button's Tag holds the slot plus one, so slot 0 is stored as 1.
				ToolbarButtons(CurrentFileIndex).Tag = CurrentFileIndex + 1
				ToolbarButtons(CurrentFileIndex).Icon = treeView1(CurrentFileIndex).Icon

				toolBar1.Items.Add(ToolbarButtons(CurrentFileIndex))

				' Only a file that opened and read without error reaches the recent-file list.
				AddRecentFile(Filename)
				RefreshRecentFile()

			Next Filename
		End Sub

		Private Sub OpenMap(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuButtonItem1.Activate, buttonItem9.Activate
			' The dialog starts in the default maps folder when that folder exists; every file the
			' user selects is passed on to OpenFiles.
			If Directory.Exists(DefaultMapsFolder) Then
				openFileDialog1.InitialDirectory = DefaultMapsFolder
			End If
			If openFileDialog1.ShowDialog(Me) = DialogResult.Cancel Then Exit Sub
			OpenFiles(openFileDialog1.FileNames)
		End Sub

		Private Sub Button2Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
			If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then


			End If
		End Sub

		''' <summary>
		''' Rebuilds either the context menu or the recent-file menu from RecentFileFilenames. It
		''' does nothing when the list is empty.
		''' </summary>
		Private Sub RefreshRecentFile(Optional ByVal AddToContext As Boolean = False)


			If RecentFileListCount > 0 Then
				Dim workMenu As MenuItemBase
				If AddToContext Then
					workMenu = Me.ContextMenuBarItem1
				Else
					workMenu = Me.RecentFileMenuList
				End If
				' The menu starts disabled and is enabled as soon as one listed file still exists
				' on disk.
				workMenu.Enabled = False
				workMenu.Items.Clear()
				' Starts at -1 so the first existing file goes to index 0. Numbers follow the
				' files found, not their place in the list: if entries 1 and 3 exist and 2 is
				' missing, they are shown as "&1" and "&2".
				Dim NumberOfActualRecentFiles As Integer = -1
				Dim I As Integer
				For I = 1 To RecentFileListCount
					If File.Exists(RecentFileFilenames(I - 1)) Then
						NumberOfActualRecentFiles += 1
						LastOpenedFileMenuItem(NumberOfActualRecentFiles) = New MenuButtonItem()
						LastOpenedFileMenuItem(NumberOfActualRecentFiles).Text = "&" & (NumberOfActualRecentFiles + 1).ToString() & " " & RecentFileFilenames(I - 1)
						AddHandler LastOpenedFileMenuItem(NumberOfActualRecentFiles).Activate, AddressOf Me.RecentFileItem_Activate
						workMenu.Items.Add(LastOpenedFileMenuItem(NumberOfActualRecentFiles))
						workMenu.Enabled = True
					End If
				Next
				' The clear item is appended after the loop, even when no listed file exists and
				' the menu stays disabled.
				workMenu.Items.Add(ClearRecentFileList)
			End If
		End Sub

		Private Sub MainFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			LoadGlobals()
			RefreshRecentFile()
			' Only the length is compared, so the saved layout is skipped for any four-character
			' string, not just "NULL".
			If Not (LayoutString.Length = "NULL".Length) Then
				sandBarManager1.SetLayout(LayoutString)
			End If
			XPCommonControls.SandBarSupport.Renderer = sandBarManager1.Renderer

		End Sub

		Private Sub Form_OnClose(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

			' Each open map is closed and its slot cleared before the layout and globals are
			' saved.
			For I As Integer = 0 To MapArray.GetUpperBound(0)
				If Not MapArray(I) Is Nothing Then

					MapArray(I).CloseFile()
					MapArray(I) = Nothing
				End If

			Next
			LayoutString = sandBarManager1.GetLayout(True)
			SaveGlobals(False)


		End Sub

		''' <summary>
		''' Only the window is closed here; the file is closed and the slot cleared by
		''' TreeView1Closed through the Closed handler.
		''' </summary>
		Private Sub CloseMap(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuButtonItem2.Activate
			If Not treeView1(CurrentFileIndex) Is Nothing Then
				treeView1(CurrentFileIndex).Close()
			End If

		End Sub

		Private Sub MainFormClose(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuButtonItem3.Activate
			Me.Close()
		End Sub

		''' <summary>
		''' Reads the map in slot CurrentFileIndex, so that slot must be the one that owns tv. Index
		''' items are read from 1 to tagcount.
		''' </summary>
		Private Function PopulateNodes(ByRef tv As TreeViewEX) As Integer


			tv.Nodes.Clear()
			Dim tempnode As TreeViewEX.TreeNode


			Dim I, I2, count As Integer


			' Each tag type becomes a parent node whose children are the index items with the same
			' tagClass; children show the file path and carry the item id as key and value.
			For Each tStruct As Map.TAG_STRUCT In MapArray(CurrentFileIndex).cTagTypes
				Dim tmp As New TreeViewEX.TreeNode
				Dim tmp2 As New TreeViewEX.TreeNode
				tmp.NodeKey = tStruct.tag
				tmp.NodeValue = tStruct.name
				count = 0

				For I2 = 1 To MapArray(CurrentFileIndex).indexHeader.tagcount
					If MapArray(CurrentFileIndex).indexItem(I2).tagClass = tStruct.tag Then
						tmp2 = New TreeViewEX.TreeNode
						tmp2.Text = MapArray(CurrentFileIndex).indexItem(I2).filePath
						tmp2.NodeKey = MapArray(CurrentFileIndex).indexItem(I2).fileData.id
						tmp2.NodeValue = MapArray(CurrentFileIndex).indexItem(I2).fileData.id
						tmp.Nodes.Add(tmp2)
						count += 1

					End If
				Next
				' With type "abcd", name "thing" and 3 items, the label is "[abcd] thing (3
				' items)", or "thing [abcd] (3 items)" when reversed.
				If Not tv.IsReversed Then
					tmp.Text = "[" & tStruct.tag & "] " & tStruct.name & " (" & count & " items)"
				Else
					tmp.Text = tStruct.name & " [" & tStruct.tag & "]" & " (" & count & " items)"
				End If
				' Tag types with no matching items get no node.
				If count > 0 Then
					tv.Nodes.Add(tmp)
				End If

			Next

		End Function

		Private Sub SelectNodeByID(ByVal intID As Integer)
			Dim parentNode As HTCLib.TreeViewEX.TreeNode
			Dim childNode As HTCLib.TreeViewEX.TreeNode
			For Each parentNode In treeView1(CurrentFileIndex).Nodes
				For Each childNode In parentNode.Nodes
					' Str puts a leading space before a non-negative number (Str(5) gives " 5"),
					' and LocateByID's result is compared with that text. Every matching child is
					' selected in turn, so the last match stays selected.
					If MapArray(CurrentFileIndex).LocateByID(CInt(childNode.NodeValue)) = Str(intID) Then
						parentNode.Expand()
						treeView1(CurrentFileIndex).SelectedNode = childNode
					End If
				Next
			Next
		End Sub

		Private Sub SelectNodeByMetaOffset(ByVal intOffset As Integer)
			Dim found As Boolean = False
			Dim ID As Integer

			' The whole index is scanned, so if several items share the offset the last one's id
			' is used.
			For I As Integer = 1 To MapArray(CurrentFileIndex).indexHeader.tagcount
				If MapArray(CurrentFileIndex).indexItem(I).magic_metadata_offset = intOffset Then
					found = True
					ID = MapArray(CurrentFileIndex).indexItem(I).fileData.id
				End If
			Next
			If Not found Then
				' The offset is compared directly with magic_metadata_offset, so the caller must
				' pass it with magic already subtracted.
				MsgBox("Tag not found.  Make sure you have subtracted magic!")
				Exit Sub
			End If
			SelectNodeByID(MapArray(CurrentFileIndex).LocateByID(ID))
		End Sub

		''' <summary>
		''' Toggles the menu check, passes it to the tree, rebuilds the nodes, and then reselects
		''' the node that was selected before.
		''' </summary>
		Private Sub ReverseTagNames(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem10.Activate
			If Not treeView1(CurrentFileIndex) Is Nothing Then
				menuItem10.Checked = Not menuItem10.Checked
				treeView1(CurrentFileIndex).ReversedTagNames = menuItem10.Checked
				Dim tempval As Integer
				Dim temp As TreeViewEX.TreeNode
				temp = treeView1(CurrentFileIndex).SelectedNode
				tempval = 0
				' A value of 0 means nothing is selected, so a node whose value reads as 0 is not
				' reselected after the rebuild.
				If Not temp Is Nothing Then
					tempval = Val(temp.NodeValue)
				End If

				PopulateNodes(treeView1(CurrentFileIndex).GetTreeView())

				If Not tempval = 0 Then
					SelectNodeByID(MapArray(CurrentFileIndex).LocateByID(tempval))
				End If
			End If

		End Sub

		Private Sub TreeView1AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
			RefreshTagProperties()
		End Sub

		Private Sub OnPbarVisible(ByVal sender As Object, ByVal e As System.EventArgs)
			' The status label follows the progress bar's visibility.
			If pBar.Visible = True Then
				label7.Text = "Extracting..."
			Else
				label7.Text = "Ready"
			End If
		End Sub

		Private Sub ShowAboutForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuButtonItem12.Activate

			Dim AboutForm1 As New AboutDialog
			Me.AddOwnedForm(AboutForm1)
			AboutForm1.ShowDialog()
			AboutForm1 = Nothing

		End Sub
		''' <summary>
		''' The menu check mark records whether the tool window is open. Closing the window raises
		''' Closing, and BitmapToTiffClose then clears the mark.
		''' </summary>
		Private Sub MenuItem12Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonItem6.Activate, menuButtonItem7.Activate
			If menuButtonItem7.Checked = False Then
				UtilA = New BitmapToTiff
				AddHandler UtilA.Closing, AddressOf Me.BitmapToTiffClose
				UtilA.MdiParent = Me
				UtilA.Show()
				menuButtonItem7.Checked = True

			Else
				' If the mark is set but the window reference is gone, only the mark is cleared.
				If Not UtilA Is Nothing Then
					UtilA.Close()
					UtilA = Nothing
				Else
					menuButtonItem7.Checked = False
				End If
			End If
		End Sub

		Private Sub BitmapToTiffClose(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
			menuButtonItem7.Checked = False
		End Sub

		Private Sub OpenHelpFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuButtonItem11.Activate
			Dim goofhack As String
			goofhack = "HTC.HLP"
			Dim filepath As String

			' The help file is looked for in the folder of the running executable.
			filepath = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\" & goofhack
			Help.ShowHelpIndex(New Control, filepath)

		End Sub
		Private Sub ShowArchiveWindow(ByVal sender As System.Object, ByVal e As System.EventArgs)
		End Sub
		Private Sub MenuItem18Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuButtonItem6.Activate
			Dim Options1 As New Options()
			Me.AddOwnedForm(Options1)
			Options1.ShowDialog()
			Options1 = Nothing
		End Sub


		''' <summary>
		''' Opening the archive also adds its own toolbar button. Closing it goes through
		''' TagArchiveClose, which removes the button and clears the references; when the window is
		''' already gone, the check marks are simply cleared.
		''' </summary>
		Private Sub ArchiveTags(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonItem7.Activate, menuButtonItem8.Activate

			If menuButtonItem8.Checked = False Then
				frmArchive = New TagArchive
				AddHandler frmArchive.Closing, AddressOf Me.TagArchiveClose
				buttonItem1 = New ButtonItem()
				buttonItem1.BeginGroup = True
				buttonItem1.Text = "Tag Archive"
				buttonItem1.Icon = frmArchive.Icon
				AddHandler buttonItem1.Activate, AddressOf Me.ButtonItem1Activate
				toolBar1.Items.Add(buttonItem1)
				Me.frmArchive.MdiParent = Me
				frmArchive.Show()
				menuButtonItem8.Checked = True
				buttonItem7.Checked = True
			Else
				If Not frmArchive Is Nothing Then
					frmArchive.Close()
				Else
					menuButtonItem8.Checked = False
					buttonItem7.Checked = False
				End If

			End If
		End Sub

		''' <summary>
		''' Reads a list of paths from the chosen file, then deletes each listed file.
		''' </summary>
		Private Sub MenuItem20Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuButtonItem9.Activate, buttonItem10.Activate
			If openFileDialog2.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
				Dim tempreader As New System.IO.StreamReader(System.IO.File.Open(openFileDialog2.FileName, IO.FileMode.Open))
				Dim temparray(0) As String
				Dim counter As Integer = 0
				Dim stop_reading As Boolean = False
				Do
					temparray(counter) = tempreader.ReadLine()
					' A String compared with Nothing in VB also matches "", so reading stops at
					' the end of the file or at the first blank line. The last array entry is then
					' empty and is skipped in the delete loop.
					If temparray(counter) = Nothing Then

						Exit Do
					End If
					counter += 1
					ReDim Preserve temparray(counter)
				Loop Until stop_reading = True
				' The list file is closed before any deletion starts.
				tempreader.Close()
				For Each filepath As String In temparray
					If Not filepath = "" Then
						System.IO.File.Delete(filepath)
					End If

				Next
			End If

		End Sub

		''' <summary>
		''' Works like ArchiveTags for the string list editor, with StringEditClose undoing the
		''' toolbar button and references.
		''' </summary>
		Private Sub OpenStringListEditor(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonItem8.Activate, StringListEditorMenuItem.Activate
			If StringListEditorMenuItem.Checked = False Then
				frmStringEdit = New StringListEditor
				AddHandler frmStringEdit.Closing, AddressOf Me.StringEditClose
				Me.buttonItem2 = New ButtonItem()
				buttonItem2.BeginGroup = True
				buttonItem2.Text = "String List Editor"
				buttonItem2.Icon = frmStringEdit.Icon
				AddHandler buttonItem2.Activate, AddressOf Me.ButtonItem2Activate
				toolBar1.Items.Add(buttonItem2)
				Me.frmStringEdit.MdiParent = Me
				frmStringEdit.Show()
				StringListEditorMenuItem.Checked = True
			Else
				If Not frmStringEdit Is Nothing Then
					frmStringEdit.Close()
				Else
					StringListEditorMenuItem.Checked = False

				End If

			End If


		End Sub


		''' <summary>
		''' Runs on Closing, so the check marks, toolbar button and references are cleared however
		''' the archive window is closed.
		''' </summary>
		Private Sub TagArchiveClose(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
			menuButtonItem8.Checked = False
			buttonItem7.Checked = False
			toolBar1.Items.Remove(buttonItem1)
			buttonItem1 = Nothing
			frmArchive = Nothing
		End Sub
		Private Sub StringEditClose(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
			StringListEditorMenuItem.Checked = False
			toolBar1.Items.Remove(buttonItem2)
			buttonItem2 = Nothing
			frmStringEdit = Nothing
		End Sub
		''' <summary>
		''' Bound to the tree's TagExtract event; nothing happens unless a tag view (mGUI) is
		''' present.
		''' </summary>
		Private Sub TreeView1DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
			If mGUI Is Nothing Then Exit Sub
			mGUI.ExportTag(False, False)
		End Sub

		Private Sub TreeView1Closed(ByVal sender As System.Object, ByVal e As System.EventArgs)
			' When the main window closes, Form_OnClose has already closed every map.
			If MapArray(CurrentFileIndex) Is Nothing Then Exit Sub
			' ListBox1 rows match TagQueueItems by index, so the row is removed at the item's
			' index before the item itself is removed. Changing a collection during For Each is
			' not allowed, so the loop restarts from the top after each removal.
			If Not TagQueueItems Is Nothing AndAlso TagQueueItems.Count > 0 Then
startfind:
				For Each C As TagQueueItem In TagQueueItems
					If C.MapIndex = CurrentFileIndex Then
						ListBox1.Items.RemoveAt(TagQueueItems.IndexOf(C))
						TagQueueItems.Remove(C)
						GoTo startfind
					End If
				Next
				If ListBox1.Items.Count = 0 Then
					OwnerButton9.Enabled = False
					OwnerButton10.Enabled = False
				End If
			End If


			textBox1.Text = ""
			textBox2.Text = ""
			textBox5.Text = ""
			' Relies on CurrentFileIndex being the slot of the window that is closing.
			MapArray(CurrentFileIndex).CloseFile()

			toolBar1.Items.Remove(ToolbarButtons(CurrentFileIndex))
			ToolbarButtons(CurrentFileIndex) = Nothing
			' The progress bar is handed back to the tag view's controls before the form drops its
			' references.
			If Not mGUI Is Nothing Then
				mGUI.Controls.Add(pBar)
				pBar = Nothing
			End If
			mGUI = Nothing
			Me.Panel5.Controls.Clear()

			Me.Panel5.Controls.Add(label3)

			' Clearing both references frees the slot for the duplicate check in OpenFiles.
			MapArray(CurrentFileIndex) = Nothing
			treeView1(CurrentFileIndex) = Nothing

		End Sub
		''' <summary>
		''' Each of the four layout handlers passes its matching MdiLayout value to arrange the
		''' child windows.
		''' </summary>
		Private Sub MDIHorizontalAlignActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MDIHorizontalAlign.Activate
			LayoutMdi(MdiLayout.TileHorizontal)
		End Sub
		Private Sub MDIVerticalAlignActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MDIVerticalAlign.Activate
			LayoutMdi(MdiLayout.TileVertical)
		End Sub
		Private Sub MDICascadeActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MDICascade.Activate
			LayoutMdi(MdiLayout.Cascade)
		End Sub
		Private Sub MDIArrangeIconsActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MDIArrangeIcons.Activate
			LayoutMdi(MdiLayout.ArrangeIcons)
		End Sub

		Private Sub ContainerBar1ButtonClick(ByVal sender As System.Object, ByVal e As TD.SandBar.ToolBarItemEventArgs)

		End Sub

		Private Sub MainFormMdiChildActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate

			textBox1.Text = ""
			textBox2.Text = ""
			textBox5.Text = ""
			' Windows are matched by comparing handles. When the archive or the string editor is
			' active, its button alone is checked, the tag view panel is reset, and the map slot
			' is left unchanged.
			If Not frmArchive Is Nothing Then
				If ActiveMdiChild.Handle.ToInt32 = frmArchive.Handle.ToInt32 Then
					Dim temp As ButtonItem
					For Each temp In toolBar1.Items
						temp.Checked = False
					Next
					buttonItem1.Checked = True
					mGUI = Nothing
					Me.Panel5.Controls.Clear()
					Me.Panel5.Controls.Add(label3)

					Exit Sub
				End If
			End If

			If Not frmStringEdit Is Nothing Then
				If ActiveMdiChild.Handle.ToInt32 = frmStringEdit.Handle.ToInt32 Then
					Dim temp As ButtonItem
					For Each temp In toolBar1.Items
						temp.Checked = False
					Next
					buttonItem2.Checked = True
					mGUI = Nothing
					Me.Panel5.Controls.Clear()
					Me.Panel5.Controls.Add(label3)

					Exit Sub
				End If
			End If
			Dim I As Integer
			' Finds the slot whose tree window is the active child. If none matches,
			' CurrentFileIndex keeps its previous value.
			For I = 0 To treeView1.GetUpperBound(0)
				If Not treeView1(I) Is Nothing Then
					If treeView1(I).Handle.ToInt32 = ActiveMdiChild.Handle.ToInt32 Then
						CurrentFileIndex = I
					End If
				End If
			Next

			Me.OwnerButton11.Enabled = False


			' The map fields and tag properties are shown again only if the selected slot still
			' has a window.
			If Not treeView1(CurrentFileIndex) Is Nothing Then

				textBox1.Text = MapArray(CurrentFileIndex).MapName
				textBox2.Text = MapArray(CurrentFileIndex).fileHeader.builddate
				textBox5.Text = MapArray(CurrentFileIndex).intMagic.ToString

				Dim temp As ButtonItem
				For Each temp In toolBar1.Items
					temp.Checked = False
				Next
				ToolbarButtons(CurrentFileIndex).Checked = True


				RefreshTagProperties()
			End If


		End Sub

	End Class
End Namespace
