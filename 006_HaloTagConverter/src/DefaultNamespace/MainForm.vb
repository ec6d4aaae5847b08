' Declares the state of the main application window: toolbar, menu, dialog and control fields,
' plus arrays and flags for loaded maps, their file names, toolbar buttons, recent-file menu
' entries and a queue list. The WithEvents fields let handlers attach with Handles clauses. The
' Private fields without WithEvents need AddHandler instead. Every array here starts as Nothing
' and has to be sized with ReDim or assigned before any element is read or written.
Imports System
Imports System.Security.Cryptography
Imports System.Collections
Imports System.Drawing
Imports System.Drawing.Bitmap
Imports System.Drawing.Printing
Imports System.Drawing.Graphics
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Forms
Imports System.Diagnostics
Imports QUAVEFEN.SandBar
Imports Microsoft.Win32
Imports TD.SandBar
Imports ICSharpCode.SharpZipLib.Zip
Imports Skybound.VisualStyles
Imports HTCLib
Imports XPCommonControls
Imports ScriptEditor
Imports System.Threading.Thread
Imports System.Security.Permissions

Namespace DefaultNamespace

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
#Region " Windows Forms Designer Generated Code "
    ''' <summary>
    ''' Declaring these controls WithEvents means that when a new instance is assigned, any
    ''' Handles-bound handlers move to it, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents textBox4 As XPCommonControls.XPTextBox
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents textBox5 As XPCommonControls.XPTextBox
    Friend WithEvents OwnerButton3 As XPCommonControls.OwnerButton
    Friend WithEvents OwnerButton6 As XPCommonControls.OwnerButton
    Friend WithEvents OwnerButton7 As XPCommonControls.OwnerButton
    Friend WithEvents OwnerButton8 As XPCommonControls.OwnerButton
    Friend WithEvents panel1 As System.Windows.Forms.Panel
    Friend WithEvents ContainerBarClientPanel2 As TD.SandBar.ContainerBarClientPanel
    Friend WithEvents ContainerBar2 As TD.SandBar.ContainerBar
    Friend WithEvents MenuButtonItem4 As TD.SandBar.MenuButtonItem
    Friend WithEvents pBar As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' When any of these four window or helper objects is replaced, its handlers re-bind
    ''' automatically because the field is WithEvents, so event wiring needs no manual setup.
    ''' </summary>
    Friend WithEvents frmScriptEditor As ScriptEditor.ScriptEditor
    Friend WithEvents frmArchive As TagArchive
    Friend WithEvents frmStringEdit As StringListEditor
    Friend WithEvents UtilA As BitmapToTiff
    Friend WithEvents menuButtonItem8 As TD.SandBar.MenuButtonItem
    Friend WithEvents menuButtonItem9 As TD.SandBar.MenuButtonItem
    Friend WithEvents menuButtonItem2 As TD.SandBar.MenuButtonItem
    Friend WithEvents menuButtonItem3 As TD.SandBar.MenuButtonItem
    Friend WithEvents buttonItem8 As TD.SandBar.ButtonItem
    Friend WithEvents menuButtonItem1 As TD.SandBar.MenuButtonItem
    Friend WithEvents menuButtonItem6 As TD.SandBar.MenuButtonItem
    Friend WithEvents menuButtonItem7 As TD.SandBar.MenuButtonItem
    Friend WithEvents menuButtonItem5 As TD.SandBar.MenuButtonItem
    Friend WithEvents buttonItem7 As TD.SandBar.ButtonItem
    Friend WithEvents buttonItem6 As TD.SandBar.ButtonItem
    Friend WithEvents toolBar1 As TD.SandBar.ToolBar
    Friend WithEvents bottomSandBarDock As TD.SandBar.ToolBarContainer
    Friend WithEvents openFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents XpTextBox3 As XPCommonControls.XPTextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents MDIHorizontalAlign As TD.SandBar.MenuButtonItem
    Friend WithEvents rightSandBarDock As TD.SandBar.ToolBarContainer
    Friend WithEvents menuButtonItem33 As TD.SandBar.MenuButtonItem
    Friend WithEvents menuButtonItem32 As TD.SandBar.MenuButtonItem
    Friend WithEvents ownerButton1 As XPCommonControls.OwnerButton
    Friend WithEvents menuButtonItem28 As TD.SandBar.MenuButtonItem
    Friend WithEvents toolBar2 As TD.SandBar.ToolBar
    Friend WithEvents menuButtonItem12 As TD.SandBar.MenuButtonItem
    Friend WithEvents menuButtonItem29 As TD.SandBar.MenuButtonItem
    Friend WithEvents menuBarItem2 As TD.SandBar.MenuBarItem
    Friend WithEvents menuItem10 As TD.SandBar.MenuButtonItem
    Friend WithEvents menuButtonItem20 As TD.SandBar.MenuButtonItem
    Friend WithEvents menuButtonItem24 As TD.SandBar.MenuButtonItem
    Friend WithEvents openFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents menuButtonItem23 As TD.SandBar.MenuButtonItem
    Friend WithEvents menuButtonItem22 As TD.SandBar.MenuButtonItem
    Friend WithEvents menuButtonItem21 As TD.SandBar.MenuButtonItem
    Friend WithEvents buttonItem9 As TD.SandBar.ButtonItem
    Friend WithEvents ownerButton2 As XPCommonControls.OwnerButton
    Friend WithEvents ownerButton4 As XPCommonControls.OwnerButton
    Friend WithEvents menuButtonItem25 As TD.SandBar.MenuButtonItem
    Friend WithEvents ownerButton5 As XPCommonControls.OwnerButton
    Friend WithEvents xPStatusBar1 As XPCommonControls.XPStatusBar
    Friend WithEvents MDICascade As TD.SandBar.MenuButtonItem
    Friend WithEvents label7 As System.Windows.Forms.Label
    Friend WithEvents menuButtonItem26 As TD.SandBar.MenuButtonItem
    Friend WithEvents buttonItem10 As TD.SandBar.ButtonItem
    Friend WithEvents menuButtonItem27 As TD.SandBar.MenuButtonItem
    Friend WithEvents MDIVerticalAlign As TD.SandBar.MenuButtonItem
    Friend WithEvents MDIArrangeIcons As TD.SandBar.MenuButtonItem
    Friend WithEvents saveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents menuBarItem3 As TD.SandBar.MenuBarItem
    Friend WithEvents leftSandBarDock As TD.SandBar.ToolBarContainer
    Friend WithEvents menuBarItem4 As TD.SandBar.MenuBarItem
    Friend WithEvents menuBarItem5 As TD.SandBar.MenuBarItem
    Friend WithEvents sandBarManager1 As TD.SandBar.SandBarManager
    Friend WithEvents topSandBarDock As TD.SandBar.ToolBarContainer
    Friend WithEvents menuButtonItem11 As TD.SandBar.MenuButtonItem
    Friend WithEvents menuBar1 As TD.SandBar.MenuBar

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

    ''' <summary>
    ''' Holds an array of TagList objects, not a single control, and stays Nothing until sized.
    ''' </summary>
    Private treeView1() As Global.HaloTagConverter.HaloTagConverter.TagList

    ''' <summary>
    ''' Being Public, this array can be replaced or cleared from outside the form, so readers should
    ''' check it for Nothing before indexing.
    ''' </summary>
    Public MapArray() As ConversionLib.Map
    ''' <summary>
    ''' The declarations do not link this array to MapArray, so any code that uses one index for
    ''' both arrays must keep their lengths in step.
    ''' </summary>
    Private MapFilenames() As String
    Private ToolbarButtons() As TD.SandBar.ButtonItem
    ''' <summary>
    ''' Defaults to False until explicitly set.
    ''' </summary>
    Public bFileLoaded As Boolean

    ''' <summary>
    ''' Public like MapArray, so other classes can read or swap this object while the form is open.
    ''' </summary>
    Public mGUI As ConversionLib.MapGUI

    ''' <summary>
    ''' These buttons, like popup below, are not WithEvents, so Handles clauses cannot bind to them
    ''' and their events only fire into handlers added with AddHandler.
    ''' </summary>
    Private buttonItem11 As TD.SandBar.ButtonItem
    Private buttonItem2 As TD.SandBar.ButtonItem
    Private buttonItem3 As TD.SandBar.ButtonItem
    Private buttonItem1 As TD.SandBar.ButtonItem
    Private popup As XPCommonControls.PopupForm
    ''' <summary>
    ''' Starts at 0, which is also a valid array index, so a zero value alone does not show that any
    ''' map is loaded.
    ''' </summary>
    Private CurrentFileIndex As Integer
    ''' <summary>
    ''' This array and the one below are declared separately, and nothing keeps their lengths or
    ''' order matched, so code filling one must fill the other to the same size.
    ''' </summary>
    Private LastOpenedFileMenuItem() As TD.SandBar.MenuButtonItem
    Private LastOpenedFileMenuItemContext() As TD.SandBar.MenuButtonItem
    ''' <summary>
    ''' An untyped ArrayList stores entries as Object, so they need casting when read, and the list
    ''' is Nothing until created with New.
    ''' </summary>
    Private TagQueueItems As ArrayList

End Class

End Namespace
