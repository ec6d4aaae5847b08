' Sets up the main window and its slot bookkeeping: the entry point shows the form modally, and
' the constructor creates parallel arrays that share one index per slot. GetNewOpenID hands out
' that index, reusing an empty treeView1 entry before growing all four arrays by one.
Imports ConversionLib
Imports HaloTagConverter.HaloTagConverter.HCT_Tag_Database
Imports HaloTagConverter.HaloTagConverter.ScriptDefinitionFiles
Imports ScriptEditor
Imports HaloTagConverter.HaloTagConverter.TagList
Imports HaloTagConverter.HaloTagConverter
Imports HaloTagConverter.HaloTagConverter.HCTProjectFile
Imports HaloTagConverter.DefaultNamespace

Namespace DefaultNamespace
''' <summary>
''' The main window of the application.
''' </summary>
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' A slot counts as free when its treeView1 entry is Nothing; the other arrays at that index
    ''' are not checked.
    ''' </summary>
    Function GetNewOpenID() As Integer
        For A As Integer = 0 To Me.treeView1.GetUpperBound(0)
            If Me.treeView1(A) Is Nothing Then
                Return A
            End If
        Next
        ' treeView1 grows first because the next lines size the other arrays from its new bound;
        ' e.g. bound 0 with slot 0 taken becomes 1 everywhere, and 1 is returned.
        ReDim Preserve Me.treeView1(Me.treeView1.GetUpperBound(0) + 1)
        ReDim Preserve MapArray(Me.treeView1.GetUpperBound(0))
        ReDim Preserve MapFilenames(Me.treeView1.GetUpperBound(0))
        ReDim Preserve ToolbarButtons(Me.treeView1.GetUpperBound(0))
        Return treeView1.GetUpperBound(0)
    End Function
    ''' <summary>
    ''' The main entry point for the application.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Skybound.VisualStyles.VisualStyleProvider.EnableVisualStyles()
        Dim a As New MainForm()
        a.ShowDialog()
    End Sub
    Public Sub New()
        ' Each array starts with one empty entry, so the first GetNewOpenID call returns 0.
        treeView1 = New TagList(0) {}
        MapArray = New ConversionLib.Map(0) {}
        MapFilenames = New String(0) {}
        ToolbarButtons = New TD.SandBar.ButtonItem(0) {}
        bFileLoaded = False
        LastOpenedFileMenuItem = New TD.SandBar.MenuButtonItem(9) {}
        LastOpenedFileMenuItemContext = New TD.SandBar.MenuButtonItem(9) {}
        '
        ' The Me.InitializeComponent call is required for Windows Forms designer support.
        '
        Me.InitializeComponent()

    End Sub
End Class
End Namespace
