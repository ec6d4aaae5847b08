' Hosts a Windows Forms user control that draws structures with bitmaps and exposes each image as
' a designer-visible Appearance property. The constructor enables buffered painting and full
' repaint on resize. Each image setter stores the image and invalidates the control, so the change
' appears on the next paint. Renderer keeps no copy and passes straight through to
' SandBarManager1.
Imports System.ComponentModel

<Designer(GetType(StructDrawDesigner))> _
Partial Public Class StructDraw
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent runs first so designer-created components such as SandBarManager1 exist
    ''' before any styles or properties touch them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' set control styles
        ' turn on double buffering, etc.
        ' DoubleBuffer offers many advantages such as minimized flickering when resizing.
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        ' With AllPaintingInWmPaint, background erasing happens inside the paint message, so
        ' together with DoubleBuffer the whole frame is composed off-screen and shown at once,
        ' which avoids flicker.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)

        'Add any initialization after the InitializeComponent() call

    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call; on the finalizer path only the base
        ' cleanup runs.
        If disposing Then
            ' Components stays Nothing when the designer added no container components, so it is
            ' checked before disposal.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths so the window handle is always released.
        MyBase.Dispose(disposing)
    End Sub

#End Region

    Private ScrollTop As Integer
    Private ScrollHeight As Integer
    Private ControlList As ArrayList
    Private NeedsRecalc As Boolean
    Private HighlightControl As Data
    Private ButtonDown As Boolean
    Private OpenPanel As Boolean
    Private OpenPanelControl As System.Windows.Forms.Panel
    Private UnselectableBounds As Rectangle
    Private CommandSelectionDialog As CommandSelection
    Private AddCommandImg As Image
    Private StructImage As Bitmap
    Private MainStructImage As Bitmap
    Private StructSelImage As Bitmap
    Private MainStructSelImage As Bitmap
    Private StructDownImage As Bitmap
    Private MainStructDownImage As Bitmap
    Private HighlightAddCommand As Boolean
    Private AcceptButton As System.Windows.Forms.Button
    Private MainStruct As Struct
    Private AlternativeScriptList As ArrayList
    Private InternalEdit As Boolean = False
    Public FileOpen As Boolean
    Public Filename As String

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Property Renderer() As TD.SandBar.IToolBarRenderer
        Get
            ' Because there is no backing field, the getter reflects whatever renderer the manager
            ' currently holds.
            Return SandBarManager1.Renderer
        End Get
        Set(ByVal Value As TD.SandBar.IToolBarRenderer)
            SandBarManager1.Renderer = Value
        End Set
    End Property

    <Description("Image to use for adding commands"), Category("Appearance"), Browsable(True)> _
    Public Property AddCommandImage() As Image
        Get
            Return AddCommandImg
        End Get
        Set(ByVal Value As Image)
            ' Unlike the structure images, any Image type is accepted here without a cast.
            AddCommandImg = Value
            ' Invalidate only queues a repaint; the new image is used when the control next
            ' paints.
            Me.Invalidate()
        End Set
    End Property

    <Browsable(True), Description("Image to use for drawing main structures"), Category("Appearance")> _
    Public Property MainStructureImage() As Image
        Get
            Return MainStructImage
        End Get
        Set(ByVal Value As Image)
            ' The cast makes assigning a non-Bitmap image, such as a Metafile, throw
            ' InvalidCastException, while Nothing is accepted and clears the image.
            MainStructImage = CType(Value, Bitmap)
            Me.Invalidate()
        End Set
    End Property

    <Browsable(True), Category("Appearance"), Description("Image to use for drawing structures")> _
    Public Property StructureImage() As Image
        Get
            Return StructImage
        End Get
        Set(ByVal Value As Image)
            StructImage = CType(Value, Bitmap)
            Me.Invalidate()
        End Set
    End Property

    <Description("Image to use for drawing main structures"), Category("Appearance"), Browsable(True)> _
    Public Property MainStructureImageDown() As Image
        Get
            Return MainStructDownImage
        End Get
        Set(ByVal Value As Image)
            MainStructDownImage = CType(Value, Bitmap)
            Me.Invalidate()
        End Set
    End Property

    <Description("Image to use for drawing structures"), Category("Appearance"), Browsable(True)> _
    Public Property StructureImageDown() As Image
        Get
            Return StructDownImage
        End Get
        Set(ByVal Value As Image)
            StructDownImage = CType(Value, Bitmap)
            Me.Invalidate()
        End Set
    End Property

    <Category("Appearance"), Browsable(True), Description("Image to use for drawing main structures")> _
    Public Property MainStructureImageHighlight() As Image
        Get
            Return MainStructSelImage
        End Get
        Set(ByVal Value As Image)
            MainStructSelImage = CType(Value, Bitmap)
            Me.Invalidate()
        End Set
    End Property

    <Category("Appearance"), Browsable(True), Description("Image to use for drawing structures")> _
    Public Property StructureImageHighlight() As Image
        Get
            Return StructSelImage
        End Get
        Set(ByVal Value As Image)
            StructSelImage = CType(Value, Bitmap)
            Me.Invalidate()
        End Set
    End Property

End Class
