<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class BitmapViewerFrm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
                components.Dispose()
            End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents ValueList As System.Windows.Forms.ListBox
    Public WithEvents BitmapNumber As System.Windows.Forms.ComboBox
    Public WithEvents v16u16Flag As System.Windows.Forms.CheckBox
    Public WithEvents LinearFlag As System.Windows.Forms.CheckBox
    Public WithEvents SwizzledFlag As System.Windows.Forms.CheckBox
    Public WithEvents PalletizedFlag As System.Windows.Forms.CheckBox
    Public WithEvents CompressedFlag As System.Windows.Forms.CheckBox
    Public WithEvents PwrOfTwoFlag As System.Windows.Forms.CheckBox
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public BitmapDialogOpen As System.Windows.Forms.OpenFileDialog
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents File As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents OpenBitmapMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Exit_Renamed As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _File_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AboutMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BitmapViewerFrm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PixelDataTxt = New System.Windows.Forms.TextBox
        Me.ValueList = New System.Windows.Forms.ListBox
        Me.BitmapNumber = New System.Windows.Forms.ComboBox
        Me.PixelOffTextBox = New System.Windows.Forms.TextBox
        Me.MipmapTextBox = New System.Windows.Forms.TextBox
        Me.RegPYTextBox = New System.Windows.Forms.TextBox
        Me.RegPXTextBox = New System.Windows.Forms.TextBox
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.v16u16Flag = New System.Windows.Forms.CheckBox
        Me.LinearFlag = New System.Windows.Forms.CheckBox
        Me.SwizzledFlag = New System.Windows.Forms.CheckBox
        Me.PalletizedFlag = New System.Windows.Forms.CheckBox
        Me.CompressedFlag = New System.Windows.Forms.CheckBox
        Me.PwrOfTwoFlag = New System.Windows.Forms.CheckBox
        Me.FormatTypeListBox = New System.Windows.Forms.ComboBox
        Me.BitmTypeListBox = New System.Windows.Forms.ComboBox
        Me.BitmapDepth = New System.Windows.Forms.TextBox
        Me.HeightTextBox = New System.Windows.Forms.TextBox
        Me.WidthTextBox = New System.Windows.Forms.TextBox
        Me.BitmapDialogOpen = New System.Windows.Forms.OpenFileDialog
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.File = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me._File_0 = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenBitmapMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuExtract = New System.Windows.Forms.ToolStripMenuItem
        Me.Exit_Renamed = New System.Windows.Forms.ToolStripMenuItem
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.AboutMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.CurrentBitmapLbl = New System.Windows.Forms.Label
        Me.ExtractBtn = New System.Windows.Forms.Button
        Me.BitmapDialogSave = New System.Windows.Forms.SaveFileDialog
        Me.Label16 = New System.Windows.Forms.Label
        Me.BitmapSizeText = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Picture1.SuspendLayout()
        CType(Me.File, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainMenu1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PixelDataTxt
        '
        Me.PixelDataTxt.AcceptsReturn = True
        Me.PixelDataTxt.BackColor = System.Drawing.SystemColors.Window
        Me.PixelDataTxt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.PixelDataTxt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PixelDataTxt.Location = New System.Drawing.Point(125, 424)
        Me.PixelDataTxt.MaxLength = 0
        Me.PixelDataTxt.Name = "PixelDataTxt"
        Me.PixelDataTxt.ReadOnly = True
        Me.PixelDataTxt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PixelDataTxt.Size = New System.Drawing.Size(105, 20)
        Me.PixelDataTxt.TabIndex = 11
        '
        'ValueList
        '
        Me.ValueList.BackColor = System.Drawing.SystemColors.Window
        Me.ValueList.Cursor = System.Windows.Forms.Cursors.Default
        Me.ValueList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValueList.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ValueList.FormattingEnabled = True
        Me.ValueList.Location = New System.Drawing.Point(236, 316)
        Me.ValueList.Name = "ValueList"
        Me.ValueList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValueList.Size = New System.Drawing.Size(17, 17)
        Me.ValueList.TabIndex = 30
        Me.ValueList.Visible = False
        '
        'BitmapNumber
        '
        Me.BitmapNumber.BackColor = System.Drawing.SystemColors.Window
        Me.BitmapNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.BitmapNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BitmapNumber.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BitmapNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BitmapNumber.FormattingEnabled = True
        Me.BitmapNumber.Location = New System.Drawing.Point(124, 60)
        Me.BitmapNumber.Name = "BitmapNumber"
        Me.BitmapNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BitmapNumber.Size = New System.Drawing.Size(201, 21)
        Me.BitmapNumber.TabIndex = 0
        '
        'PixelOffTextBox
        '
        Me.PixelOffTextBox.AcceptsReturn = True
        Me.PixelOffTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.PixelOffTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.PixelOffTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PixelOffTextBox.Location = New System.Drawing.Point(124, 372)
        Me.PixelOffTextBox.MaxLength = 0
        Me.PixelOffTextBox.Name = "PixelOffTextBox"
        Me.PixelOffTextBox.ReadOnly = True
        Me.PixelOffTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PixelOffTextBox.Size = New System.Drawing.Size(105, 20)
        Me.PixelOffTextBox.TabIndex = 10
        '
        'MipmapTextBox
        '
        Me.MipmapTextBox.AcceptsReturn = True
        Me.MipmapTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.MipmapTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MipmapTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MipmapTextBox.Location = New System.Drawing.Point(124, 346)
        Me.MipmapTextBox.MaxLength = 0
        Me.MipmapTextBox.Name = "MipmapTextBox"
        Me.MipmapTextBox.ReadOnly = True
        Me.MipmapTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MipmapTextBox.Size = New System.Drawing.Size(105, 20)
        Me.MipmapTextBox.TabIndex = 9
        '
        'RegPYTextBox
        '
        Me.RegPYTextBox.AcceptsReturn = True
        Me.RegPYTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.RegPYTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.RegPYTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RegPYTextBox.Location = New System.Drawing.Point(189, 315)
        Me.RegPYTextBox.MaxLength = 0
        Me.RegPYTextBox.Name = "RegPYTextBox"
        Me.RegPYTextBox.ReadOnly = True
        Me.RegPYTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RegPYTextBox.Size = New System.Drawing.Size(41, 20)
        Me.RegPYTextBox.TabIndex = 8
        '
        'RegPXTextBox
        '
        Me.RegPXTextBox.AcceptsReturn = True
        Me.RegPXTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.RegPXTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.RegPXTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RegPXTextBox.Location = New System.Drawing.Point(124, 315)
        Me.RegPXTextBox.MaxLength = 0
        Me.RegPXTextBox.Name = "RegPXTextBox"
        Me.RegPXTextBox.ReadOnly = True
        Me.RegPXTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RegPXTextBox.Size = New System.Drawing.Size(39, 20)
        Me.RegPXTextBox.TabIndex = 7
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.HighlightText
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.v16u16Flag)
        Me.Picture1.Controls.Add(Me.LinearFlag)
        Me.Picture1.Controls.Add(Me.SwizzledFlag)
        Me.Picture1.Controls.Add(Me.PalletizedFlag)
        Me.Picture1.Controls.Add(Me.CompressedFlag)
        Me.Picture1.Controls.Add(Me.PwrOfTwoFlag)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(124, 212)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(201, 97)
        Me.Picture1.TabIndex = 16
        Me.Picture1.TabStop = True
        '
        'v16u16Flag
        '
        Me.v16u16Flag.BackColor = System.Drawing.SystemColors.HighlightText
        Me.v16u16Flag.Cursor = System.Windows.Forms.Cursors.Default
        Me.v16u16Flag.Enabled = False
        Me.v16u16Flag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.v16u16Flag.Location = New System.Drawing.Point(0, 80)
        Me.v16u16Flag.Name = "v16u16Flag"
        Me.v16u16Flag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.v16u16Flag.Size = New System.Drawing.Size(201, 17)
        Me.v16u16Flag.TabIndex = 22
        Me.v16u16Flag.Text = "v16u16"
        Me.v16u16Flag.UseVisualStyleBackColor = False
        '
        'LinearFlag
        '
        Me.LinearFlag.BackColor = System.Drawing.SystemColors.HighlightText
        Me.LinearFlag.Cursor = System.Windows.Forms.Cursors.Default
        Me.LinearFlag.Enabled = False
        Me.LinearFlag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LinearFlag.Location = New System.Drawing.Point(0, 64)
        Me.LinearFlag.Name = "LinearFlag"
        Me.LinearFlag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LinearFlag.Size = New System.Drawing.Size(201, 17)
        Me.LinearFlag.TabIndex = 21
        Me.LinearFlag.Text = "Linear"
        Me.LinearFlag.UseVisualStyleBackColor = False
        '
        'SwizzledFlag
        '
        Me.SwizzledFlag.BackColor = System.Drawing.SystemColors.HighlightText
        Me.SwizzledFlag.Cursor = System.Windows.Forms.Cursors.Default
        Me.SwizzledFlag.Enabled = False
        Me.SwizzledFlag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SwizzledFlag.Location = New System.Drawing.Point(0, 48)
        Me.SwizzledFlag.Name = "SwizzledFlag"
        Me.SwizzledFlag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SwizzledFlag.Size = New System.Drawing.Size(201, 17)
        Me.SwizzledFlag.TabIndex = 20
        Me.SwizzledFlag.Text = "Swizzled"
        Me.SwizzledFlag.UseVisualStyleBackColor = False
        '
        'PalletizedFlag
        '
        Me.PalletizedFlag.BackColor = System.Drawing.SystemColors.HighlightText
        Me.PalletizedFlag.Cursor = System.Windows.Forms.Cursors.Default
        Me.PalletizedFlag.Enabled = False
        Me.PalletizedFlag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PalletizedFlag.Location = New System.Drawing.Point(0, 32)
        Me.PalletizedFlag.Name = "PalletizedFlag"
        Me.PalletizedFlag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PalletizedFlag.Size = New System.Drawing.Size(201, 17)
        Me.PalletizedFlag.TabIndex = 19
        Me.PalletizedFlag.Text = "Palletised"
        Me.PalletizedFlag.UseVisualStyleBackColor = False
        '
        'CompressedFlag
        '
        Me.CompressedFlag.BackColor = System.Drawing.SystemColors.HighlightText
        Me.CompressedFlag.Cursor = System.Windows.Forms.Cursors.Default
        Me.CompressedFlag.Enabled = False
        Me.CompressedFlag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CompressedFlag.Location = New System.Drawing.Point(0, 16)
        Me.CompressedFlag.Name = "CompressedFlag"
        Me.CompressedFlag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CompressedFlag.Size = New System.Drawing.Size(201, 17)
        Me.CompressedFlag.TabIndex = 18
        Me.CompressedFlag.Text = "Compressed"
        Me.CompressedFlag.UseVisualStyleBackColor = False
        '
        'PwrOfTwoFlag
        '
        Me.PwrOfTwoFlag.BackColor = System.Drawing.SystemColors.HighlightText
        Me.PwrOfTwoFlag.Cursor = System.Windows.Forms.Cursors.Default
        Me.PwrOfTwoFlag.Enabled = False
        Me.PwrOfTwoFlag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PwrOfTwoFlag.Location = New System.Drawing.Point(0, 0)
        Me.PwrOfTwoFlag.Name = "PwrOfTwoFlag"
        Me.PwrOfTwoFlag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PwrOfTwoFlag.Size = New System.Drawing.Size(201, 17)
        Me.PwrOfTwoFlag.TabIndex = 17
        Me.PwrOfTwoFlag.Text = "Power of Two Dimensions"
        Me.PwrOfTwoFlag.UseVisualStyleBackColor = False
        '
        'FormatTypeListBox
        '
        Me.FormatTypeListBox.BackColor = System.Drawing.SystemColors.Window
        Me.FormatTypeListBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormatTypeListBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.FormatTypeListBox.Enabled = False
        Me.FormatTypeListBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormatTypeListBox.FormattingEnabled = True
        Me.FormatTypeListBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.FormatTypeListBox.Items.AddRange(New Object() {"a8", "y8", "ay8", "a8y8", "unused1", "unused2", "r5g6b5", "unused3", "a1r5g5b5", "a4r4g4b4", "x8r8g8b8", "a8r8g8b8", "unused4", "unused5", "dxt1", "dxt3", "dxt5", "p8-bump"})
        Me.FormatTypeListBox.Location = New System.Drawing.Point(124, 188)
        Me.FormatTypeListBox.Name = "FormatTypeListBox"
        Me.FormatTypeListBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FormatTypeListBox.Size = New System.Drawing.Size(201, 21)
        Me.FormatTypeListBox.TabIndex = 6
        '
        'BitmTypeListBox
        '
        Me.BitmTypeListBox.BackColor = System.Drawing.SystemColors.Window
        Me.BitmTypeListBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.BitmTypeListBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.BitmTypeListBox.Enabled = False
        Me.BitmTypeListBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BitmTypeListBox.FormattingEnabled = True
        Me.BitmTypeListBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.BitmTypeListBox.Items.AddRange(New Object() {"2D texture", "3D texture", "Cube Map", "White"})
        Me.BitmTypeListBox.Location = New System.Drawing.Point(124, 164)
        Me.BitmTypeListBox.Name = "BitmTypeListBox"
        Me.BitmTypeListBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BitmTypeListBox.Size = New System.Drawing.Size(201, 21)
        Me.BitmTypeListBox.TabIndex = 5
        '
        'BitmapDepth
        '
        Me.BitmapDepth.AcceptsReturn = True
        Me.BitmapDepth.BackColor = System.Drawing.SystemColors.Window
        Me.BitmapDepth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.BitmapDepth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BitmapDepth.Location = New System.Drawing.Point(124, 140)
        Me.BitmapDepth.MaxLength = 0
        Me.BitmapDepth.Name = "BitmapDepth"
        Me.BitmapDepth.ReadOnly = True
        Me.BitmapDepth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BitmapDepth.Size = New System.Drawing.Size(41, 20)
        Me.BitmapDepth.TabIndex = 4
        '
        'HeightTextBox
        '
        Me.HeightTextBox.AcceptsReturn = True
        Me.HeightTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.HeightTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.HeightTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HeightTextBox.Location = New System.Drawing.Point(124, 113)
        Me.HeightTextBox.MaxLength = 0
        Me.HeightTextBox.Name = "HeightTextBox"
        Me.HeightTextBox.ReadOnly = True
        Me.HeightTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HeightTextBox.Size = New System.Drawing.Size(41, 20)
        Me.HeightTextBox.TabIndex = 3
        '
        'WidthTextBox
        '
        Me.WidthTextBox.AcceptsReturn = True
        Me.WidthTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.WidthTextBox.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.WidthTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.WidthTextBox.Location = New System.Drawing.Point(124, 87)
        Me.WidthTextBox.MaxLength = 0
        Me.WidthTextBox.Name = "WidthTextBox"
        Me.WidthTextBox.ReadOnly = True
        Me.WidthTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WidthTextBox.Size = New System.Drawing.Size(41, 20)
        Me.WidthTextBox.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(13, 425)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(113, 33)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "Processed Pixel Data"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(12, 60)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(105, 17)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "Bitmap No."
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(11, 372)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(113, 17)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "Pixels Offset"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(12, 346)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(113, 17)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "Mipmap Count"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(169, 318)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(19, 15)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = " Y"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(108, 318)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(17, 17)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "X"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(12, 314)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(105, 19)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Registration"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(12, 212)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(89, 17)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "Flags"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(12, 188)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(78, 17)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Format"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(12, 164)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(65, 17)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Type"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(12, 140)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(41, 17)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Depth"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(12, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(65, 17)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Height"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(12, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Width"
        '
        '_File_0
        '
        Me._File_0.BackColor = System.Drawing.Color.Black
        Me._File_0.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenBitmapMenu, Me.ToolStripMenuExtract, Me.Exit_Renamed})
        Me._File_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.File.SetIndex(Me._File_0, CType(0, Short))
        Me._File_0.Name = "_File_0"
        Me._File_0.Size = New System.Drawing.Size(35, 20)
        Me._File_0.Text = "File"
        '
        'OpenBitmapMenu
        '
        Me.OpenBitmapMenu.BackgroundImage = My.Resources.Resources.Button
        Me.OpenBitmapMenu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.OpenBitmapMenu.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OpenBitmapMenu.Name = "OpenBitmapMenu"
        Me.OpenBitmapMenu.Size = New System.Drawing.Size(158, 22)
        Me.OpenBitmapMenu.Text = "Open Bitmap..."
        '
        'ToolStripMenuExtract
        '
        Me.ToolStripMenuExtract.BackgroundImage = My.Resources.Resources.Button
        Me.ToolStripMenuExtract.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStripMenuExtract.Enabled = False
        Me.ToolStripMenuExtract.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolStripMenuExtract.Name = "ToolStripMenuExtract"
        Me.ToolStripMenuExtract.Size = New System.Drawing.Size(158, 22)
        Me.ToolStripMenuExtract.Text = "Save Bitmap..."
        '
        'Exit_Renamed
        '
        Me.Exit_Renamed.BackgroundImage = My.Resources.Resources.Button
        Me.Exit_Renamed.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Exit_Renamed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Exit_Renamed.Name = "Exit_Renamed"
        Me.Exit_Renamed.Size = New System.Drawing.Size(158, 22)
        Me.Exit_Renamed.Text = "Exit"
        '
        'MainMenu1
        '
        Me.MainMenu1.BackgroundImage = My.Resources.Resources.menubar
        Me.MainMenu1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._File_0, Me.AboutMenu})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.MaximumSize = New System.Drawing.Size(351, 24)
        Me.MainMenu1.MinimumSize = New System.Drawing.Size(351, 24)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MainMenu1.Size = New System.Drawing.Size(351, 24)
        Me.MainMenu1.TabIndex = 34
        '
        'AboutMenu
        '
        Me.AboutMenu.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AboutMenu.Name = "AboutMenu"
        Me.AboutMenu.Size = New System.Drawing.Size(56, 20)
        Me.AboutMenu.Text = "About.."
        '
        'CurrentBitmapLbl
        '
        Me.CurrentBitmapLbl.AutoSize = True
        Me.CurrentBitmapLbl.BackColor = System.Drawing.Color.Transparent
        Me.CurrentBitmapLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CurrentBitmapLbl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CurrentBitmapLbl.Location = New System.Drawing.Point(12, 34)
        Me.CurrentBitmapLbl.Name = "CurrentBitmapLbl"
        Me.CurrentBitmapLbl.Size = New System.Drawing.Size(128, 13)
        Me.CurrentBitmapLbl.TabIndex = 35
        Me.CurrentBitmapLbl.Text = "Current Bitmap: None"
        '
        'ExtractBtn
        '
        Me.ExtractBtn.BackColor = System.Drawing.Color.Transparent
        Me.ExtractBtn.BackgroundImage = My.Resources.Resources.Button
        Me.ExtractBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ExtractBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExtractBtn.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExtractBtn.Location = New System.Drawing.Point(125, 459)
        Me.ExtractBtn.Name = "ExtractBtn"
        Me.ExtractBtn.Size = New System.Drawing.Size(106, 22)
        Me.ExtractBtn.TabIndex = 36
        Me.ExtractBtn.Text = "Extract"
        Me.ExtractBtn.UseVisualStyleBackColor = False
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(12, 327)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(89, 19)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "Point"
        '
        'BitmapSizeText
        '
        Me.BitmapSizeText.AcceptsReturn = True
        Me.BitmapSizeText.BackColor = System.Drawing.SystemColors.Window
        Me.BitmapSizeText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.BitmapSizeText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BitmapSizeText.Location = New System.Drawing.Point(124, 398)
        Me.BitmapSizeText.MaxLength = 0
        Me.BitmapSizeText.Name = "BitmapSizeText"
        Me.BitmapSizeText.ReadOnly = True
        Me.BitmapSizeText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BitmapSizeText.Size = New System.Drawing.Size(105, 20)
        Me.BitmapSizeText.TabIndex = 43
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(12, 399)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(113, 19)
        Me.Label14.TabIndex = 44
        Me.Label14.Text = "Bitmap Pixel Size"
        '
        'BitmapViewerFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = My.Resources.Resources.formbackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(352, 486)
        Me.Controls.Add(Me.BitmapSizeText)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.ExtractBtn)
        Me.Controls.Add(Me.CurrentBitmapLbl)
        Me.Controls.Add(Me.PixelDataTxt)
        Me.Controls.Add(Me.ValueList)
        Me.Controls.Add(Me.BitmapNumber)
        Me.Controls.Add(Me.PixelOffTextBox)
        Me.Controls.Add(Me.MipmapTextBox)
        Me.Controls.Add(Me.RegPYTextBox)
        Me.Controls.Add(Me.RegPXTextBox)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.FormatTypeListBox)
        Me.Controls.Add(Me.BitmTypeListBox)
        Me.Controls.Add(Me.BitmapDepth)
        Me.Controls.Add(Me.HeightTextBox)
        Me.Controls.Add(Me.WidthTextBox)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Katakana
        Me.Location = New System.Drawing.Point(11, 57)
        Me.MaximumSize = New System.Drawing.Size(360, 520)
        Me.MinimumSize = New System.Drawing.Size(360, 520)
        Me.Name = "BitmapViewerFrm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Bitmap Viewer/Extractor"
        Me.Picture1.ResumeLayout(False)
        CType(Me.File, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CurrentBitmapLbl As System.Windows.Forms.Label
    Friend WithEvents ExtractBtn As System.Windows.Forms.Button
    Friend WithEvents BitmapDialogSave As System.Windows.Forms.SaveFileDialog
    Protected WithEvents WidthTextBox As System.Windows.Forms.TextBox
    Protected WithEvents PixelDataTxt As System.Windows.Forms.TextBox
    Protected WithEvents PixelOffTextBox As System.Windows.Forms.TextBox
    Protected WithEvents MipmapTextBox As System.Windows.Forms.TextBox
    Protected WithEvents RegPYTextBox As System.Windows.Forms.TextBox
    Protected WithEvents RegPXTextBox As System.Windows.Forms.TextBox
    Protected WithEvents BitmapDepth As System.Windows.Forms.TextBox
    Protected WithEvents HeightTextBox As System.Windows.Forms.TextBox
    Protected Friend WithEvents FormatTypeListBox As System.Windows.Forms.ComboBox
    Protected Friend WithEvents BitmTypeListBox As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuExtract As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents BitmapSizeText As System.Windows.Forms.TextBox
    Public WithEvents Label14 As System.Windows.Forms.Label
#End Region
End Class
