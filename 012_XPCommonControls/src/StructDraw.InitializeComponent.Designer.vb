Partial Public Class StructDraw
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents IntSwapPanel As System.Windows.Forms.Panel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As XPTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents IntSwapRange As System.Windows.Forms.Panel
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ToolBar1 As TD.SandBar.ToolBar
    Friend WithEvents ButtonItem1 As TD.SandBar.ButtonItem
    Friend WithEvents ButtonItem2 As TD.SandBar.ButtonItem
    Friend WithEvents ButtonItem3 As TD.SandBar.ButtonItem
    Friend WithEvents DropDownMenuItem1 As TD.SandBar.DropDownMenuItem
    Friend WithEvents MenuButtonItem22 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem1 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem2 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem11 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem12 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem3 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem13 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem14 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem5 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem15 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem16 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem6 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem7 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem17 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem18 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem9 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem19 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem20 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem4 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem10 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem8 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem23 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem43 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem40 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem41 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem42 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem27 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem28 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem29 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem24 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem25 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem26 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem30 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem34 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem35 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem36 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem31 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem32 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem33 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem38 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem37 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem39 As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItem21 As TD.SandBar.MenuButtonItem
    Friend WithEvents ContainerBar1 As TD.SandBar.ContainerBar

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(StructDraw))
        Me.IntSwapPanel = New System.Windows.Forms.Panel
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox1 = New XPTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.IntSwapRange = New System.Windows.Forms.Panel
        Me.TextBox3 = New XPTextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.TextBox2 = New XPTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel3 = New ExPanel
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.StructPanel = New System.Windows.Forms.Panel
        Me.TextBox6 = New XPTextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox4 = New XPTextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.TextBox5 = New XPTextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.MathPanel = New System.Windows.Forms.Panel
        Me.ComboBox2 = New TD.SandBar.FlatComboBox
        Me.TextBox11 = New XPTextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.ComboBox1 = New TD.SandBar.FlatComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button15 = New System.Windows.Forms.Button
        Me.TextBox10 = New XPTextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.RawDataPanel = New System.Windows.Forms.Panel
        Me.ComboBox4 = New TD.SandBar.FlatComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.ComboBox3 = New TD.SandBar.FlatComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.TextBox9 = New XPTextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Button16 = New System.Windows.Forms.Button
        Me.Button18 = New System.Windows.Forms.Button
        Me.Label19 = New System.Windows.Forms.Label
        Me.ReplacePanel = New System.Windows.Forms.Panel
        Me.TextBox14 = New XPTextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.TextBox13 = New XPTextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.TextBox12 = New XPTextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Button19 = New System.Windows.Forms.Button
        Me.ButtonItem31 = New System.Windows.Forms.Button
        Me.Label24 = New System.Windows.Forms.Label
        Me.SandBarManager1 = New TD.SandBar.SandBarManager
        Me.rightSandBarDock = New TD.SandBar.ToolBarContainer
        Me.ToolBar1 = New TD.SandBar.ToolBar
        Me.ButtonItem1 = New TD.SandBar.ButtonItem
        Me.ButtonItem2 = New TD.SandBar.ButtonItem
        Me.ButtonItem3 = New TD.SandBar.ButtonItem
        Me.DropDownMenuItem1 = New TD.SandBar.DropDownMenuItem
        Me.MenuButtonItem22 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem1 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem2 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem11 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem12 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem3 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem13 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem14 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem5 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem15 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem16 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem6 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem7 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem17 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem18 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem9 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem19 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem20 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem4 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem10 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem8 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem23 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem43 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem40 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem41 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem42 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem27 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem28 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem29 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem24 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem25 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem26 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem30 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem34 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem35 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem36 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem31 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem32 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem33 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem38 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem37 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem39 = New TD.SandBar.MenuButtonItem
        Me.ButtonItem4 = New TD.SandBar.ButtonItem
        Me.leftSandBarDock = New TD.SandBar.ToolBarContainer
        Me.bottomSandBarDock = New TD.SandBar.ToolBarContainer
        Me.topSandBarDock = New TD.SandBar.ToolBarContainer
        Me.MenuBar1 = New TD.SandBar.MenuBar
        Me.ContextMenu1 = New TD.SandBar.ContextMenuBarItem
        Me.MenuItem1 = New TD.SandBar.MenuButtonItem
        Me.MenuItem2 = New TD.SandBar.MenuButtonItem
        Me.MenuItem3 = New TD.SandBar.MenuButtonItem
        Me.MenuButtonItem21 = New TD.SandBar.MenuButtonItem
        Me.ContainerBar1 = New TD.SandBar.ContainerBar
        Me.Panel4 = New TD.SandBar.ContainerBarClientPanel
        Me.TextBox8 = New XPTextBox
        Me.TextBox7 = New XPTextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.MenuBarItem1 = New TD.SandBar.MenuBarItem
        Me.MenuBarItem2 = New TD.SandBar.MenuBarItem
        Me.MenuBarItem3 = New TD.SandBar.MenuBarItem
        Me.MenuBarItem4 = New TD.SandBar.MenuBarItem
        Me.MenuBarItem5 = New TD.SandBar.MenuBarItem
        Me.AlternativeScriptPanel = New System.Windows.Forms.Panel
        Me.ComboBox6 = New TD.SandBar.FlatComboBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.TextBox17 = New XPTextBox
        Me.TextBox16 = New XPTextBox
        Me.TextBox15 = New XPTextBox
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.ComboBox5 = New TD.SandBar.FlatComboBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.IntSwapPanel.SuspendLayout()
        Me.IntSwapRange.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.StructPanel.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.MathPanel.SuspendLayout()
        Me.RawDataPanel.SuspendLayout()
        Me.ReplacePanel.SuspendLayout()
        Me.rightSandBarDock.SuspendLayout()
        Me.topSandBarDock.SuspendLayout()
        Me.ContainerBar1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.AlternativeScriptPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'IntSwapPanel
        '
        Me.IntSwapPanel.AutoScroll = True
        Me.IntSwapPanel.BackColor = System.Drawing.SystemColors.Control
        Me.IntSwapPanel.Controls.Add(Me.Button3)
        Me.IntSwapPanel.Controls.Add(Me.Button1)
        Me.IntSwapPanel.Controls.Add(Me.TextBox1)
        Me.IntSwapPanel.Controls.Add(Me.Label2)
        Me.IntSwapPanel.Controls.Add(Me.Label1)
        Me.IntSwapPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.IntSwapPanel.Location = New System.Drawing.Point(0, 424)
        Me.IntSwapPanel.Name = "IntSwapPanel"
        Me.IntSwapPanel.Size = New System.Drawing.Size(432, 72)
        Me.IntSwapPanel.TabIndex = 3
        Me.IntSwapPanel.Visible = False
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Location = New System.Drawing.Point(376, 48)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(56, 24)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Apply"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(416, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(16, 16)
        Me.Button1.TabIndex = 3
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(80, 40)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(104, 20)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(40, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Offset"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Swap"
        '
        'IntSwapRange
        '
        Me.IntSwapRange.AutoScroll = True
        Me.IntSwapRange.BackColor = System.Drawing.SystemColors.Control
        Me.IntSwapRange.Controls.Add(Me.TextBox3)
        Me.IntSwapRange.Controls.Add(Me.Label5)
        Me.IntSwapRange.Controls.Add(Me.Button4)
        Me.IntSwapRange.Controls.Add(Me.Button6)
        Me.IntSwapRange.Controls.Add(Me.TextBox2)
        Me.IntSwapRange.Controls.Add(Me.Label3)
        Me.IntSwapRange.Controls.Add(Me.Label4)
        Me.IntSwapRange.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.IntSwapRange.Location = New System.Drawing.Point(0, 352)
        Me.IntSwapRange.Name = "IntSwapRange"
        Me.IntSwapRange.Size = New System.Drawing.Size(432, 72)
        Me.IntSwapRange.TabIndex = 4
        Me.IntSwapRange.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(248, 40)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(96, 20)
        Me.TextBox3.TabIndex = 7
        Me.TextBox3.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(200, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 16)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "End"
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button4.Location = New System.Drawing.Point(376, 48)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(56, 24)
        Me.Button4.TabIndex = 5
        Me.Button4.Text = "Apply"
        '
        'Button6
        '
        Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(416, 0)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(16, 16)
        Me.Button6.TabIndex = 3
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(88, 40)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(96, 20)
        Me.TextBox2.TabIndex = 2
        Me.TextBox2.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(40, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Start"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "SwapRange"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.HScrollBar1)
        Me.Panel3.Controls.Add(Me.Panel1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 96)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(395, 256)
        Me.Panel3.TabIndex = 6
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HScrollBar1.LargeChange = 4
        Me.HScrollBar1.Location = New System.Drawing.Point(0, 235)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(374, 17)
        Me.HScrollBar1.TabIndex = 3
        Me.HScrollBar1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.VScrollBar1)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(374, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(17, 252)
        Me.Panel1.TabIndex = 4
        Me.Panel1.Visible = False
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.VScrollBar1.LargeChange = 4
        Me.VScrollBar1.Location = New System.Drawing.Point(0, 0)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(17, 235)
        Me.VScrollBar1.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 235)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(17, 17)
        Me.Panel2.TabIndex = 0
        '
        'StructPanel
        '
        Me.StructPanel.AutoScroll = True
        Me.StructPanel.BackColor = System.Drawing.SystemColors.Control
        Me.StructPanel.Controls.Add(Me.TextBox6)
        Me.StructPanel.Controls.Add(Me.Label9)
        Me.StructPanel.Controls.Add(Me.TextBox4)
        Me.StructPanel.Controls.Add(Me.Label6)
        Me.StructPanel.Controls.Add(Me.Button7)
        Me.StructPanel.Controls.Add(Me.Button9)
        Me.StructPanel.Controls.Add(Me.TextBox5)
        Me.StructPanel.Controls.Add(Me.Label7)
        Me.StructPanel.Controls.Add(Me.Label8)
        Me.StructPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StructPanel.Location = New System.Drawing.Point(0, 496)
        Me.StructPanel.Name = "StructPanel"
        Me.StructPanel.Size = New System.Drawing.Size(432, 72)
        Me.StructPanel.TabIndex = 7
        Me.StructPanel.Visible = False
        '
        'TextBox6
        '
        Me.TextBox6.Enabled = False
        Me.TextBox6.Location = New System.Drawing.Point(120, 8)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(224, 20)
        Me.TextBox6.TabIndex = 9
        Me.TextBox6.Text = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(80, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 16)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Name"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(240, 40)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(104, 20)
        Me.TextBox4.TabIndex = 7
        Me.TextBox4.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(200, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 16)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Size"
        '
        'Button7
        '
        Me.Button7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button7.Location = New System.Drawing.Point(376, 48)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(56, 24)
        Me.Button7.TabIndex = 5
        Me.Button7.Text = "Apply"
        '
        'Button9
        '
        Me.Button9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.Location = New System.Drawing.Point(416, 0)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(16, 16)
        Me.Button9.TabIndex = 3
        '
        'TextBox5
        '
        Me.TextBox5.Enabled = False
        Me.TextBox5.Location = New System.Drawing.Point(80, 40)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(104, 20)
        Me.TextBox5.TabIndex = 2
        Me.TextBox5.Text = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(40, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 16)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Offset"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Struct"
        '
        'Panel5
        '
        Me.Panel5.AutoScroll = True
        Me.Panel5.BackColor = System.Drawing.SystemColors.Control
        Me.Panel5.Controls.Add(Me.Button10)
        Me.Panel5.Controls.Add(Me.Button12)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Enabled = False
        Me.Panel5.Location = New System.Drawing.Point(0, 784)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(432, 72)
        Me.Panel5.TabIndex = 9
        Me.Panel5.Visible = False
        '
        'Button10
        '
        Me.Button10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button10.Location = New System.Drawing.Point(376, 48)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(56, 24)
        Me.Button10.TabIndex = 5
        Me.Button10.Text = "Apply"
        '
        'Button12
        '
        Me.Button12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button12.Image = CType(resources.GetObject("Button12.Image"), System.Drawing.Image)
        Me.Button12.Location = New System.Drawing.Point(416, 0)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(16, 16)
        Me.Button12.TabIndex = 3
        '
        'MathPanel
        '
        Me.MathPanel.AutoScroll = True
        Me.MathPanel.BackColor = System.Drawing.SystemColors.Control
        Me.MathPanel.Controls.Add(Me.ComboBox2)
        Me.MathPanel.Controls.Add(Me.TextBox11)
        Me.MathPanel.Controls.Add(Me.Label18)
        Me.MathPanel.Controls.Add(Me.Label15)
        Me.MathPanel.Controls.Add(Me.ComboBox1)
        Me.MathPanel.Controls.Add(Me.Label12)
        Me.MathPanel.Controls.Add(Me.Button13)
        Me.MathPanel.Controls.Add(Me.Button15)
        Me.MathPanel.Controls.Add(Me.TextBox10)
        Me.MathPanel.Controls.Add(Me.Label13)
        Me.MathPanel.Controls.Add(Me.Label14)
        Me.MathPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.MathPanel.Location = New System.Drawing.Point(0, 568)
        Me.MathPanel.Name = "MathPanel"
        Me.MathPanel.Size = New System.Drawing.Size(432, 72)
        Me.MathPanel.TabIndex = 10
        Me.MathPanel.Visible = False
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComboBox2.Items.AddRange(New Object() {"Float"})
        Me.ComboBox2.Location = New System.Drawing.Point(104, 8)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(80, 21)
        Me.ComboBox2.TabIndex = 13
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(240, 8)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(104, 20)
        Me.TextBox11.TabIndex = 12
        Me.TextBox11.Text = ""
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(200, 8)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 16)
        Me.Label18.TabIndex = 11
        Me.Label18.Text = "Value"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(40, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(64, 16)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Data Type"
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComboBox1.Items.AddRange(New Object() {"Multiply", "Divide"})
        Me.ComboBox1.Location = New System.Drawing.Point(232, 40)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(112, 21)
        Me.ComboBox1.TabIndex = 8
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(200, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 16)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Type"
        '
        'Button13
        '
        Me.Button13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button13.Location = New System.Drawing.Point(376, 48)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(56, 24)
        Me.Button13.TabIndex = 5
        Me.Button13.Text = "Apply"
        '
        'Button15
        '
        Me.Button15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button15.Image = CType(resources.GetObject("Button15.Image"), System.Drawing.Image)
        Me.Button15.Location = New System.Drawing.Point(416, 0)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(16, 16)
        Me.Button15.TabIndex = 3
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(80, 40)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(104, 20)
        Me.TextBox10.TabIndex = 2
        Me.TextBox10.Text = ""
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(40, 40)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 16)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Offset"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(0, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(30, 16)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Math"
        '
        'RawDataPanel
        '
        Me.RawDataPanel.AutoScroll = True
        Me.RawDataPanel.BackColor = System.Drawing.SystemColors.Control
        Me.RawDataPanel.Controls.Add(Me.ComboBox4)
        Me.RawDataPanel.Controls.Add(Me.Label20)
        Me.RawDataPanel.Controls.Add(Me.ComboBox3)
        Me.RawDataPanel.Controls.Add(Me.Label17)
        Me.RawDataPanel.Controls.Add(Me.TextBox9)
        Me.RawDataPanel.Controls.Add(Me.Label16)
        Me.RawDataPanel.Controls.Add(Me.Button16)
        Me.RawDataPanel.Controls.Add(Me.Button18)
        Me.RawDataPanel.Controls.Add(Me.Label19)
        Me.RawDataPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RawDataPanel.Location = New System.Drawing.Point(0, 640)
        Me.RawDataPanel.Name = "RawDataPanel"
        Me.RawDataPanel.Size = New System.Drawing.Size(432, 72)
        Me.RawDataPanel.TabIndex = 11
        Me.RawDataPanel.Visible = False
        '
        'ComboBox4
        '
        Me.ComboBox4.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.Enabled = False
        Me.ComboBox4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComboBox4.Items.AddRange(New Object() {"BitmapPixelOffset", "AnimationData"})
        Me.ComboBox4.Location = New System.Drawing.Point(256, 24)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(88, 21)
        Me.ComboBox4.TabIndex = 12
        '
        'Label20
        '
        Me.Label20.Enabled = False
        Me.Label20.Location = New System.Drawing.Point(200, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(48, 32)
        Me.Label20.TabIndex = 11
        Me.Label20.Text = "Attribute Type"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ComboBox3
        '
        Me.ComboBox3.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComboBox3.Items.AddRange(New Object() {"Generic", "Sound", "Bitmap", "GbxModel", "Attribute", "Animationfi", "Animationfd", "Animationdd", "BspVerticesUncompressed", "BspVerticesCompressed", "ScriptSyntax"})
        Me.ComboBox3.Location = New System.Drawing.Point(96, 8)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(88, 21)
        Me.ComboBox3.TabIndex = 10
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(64, 8)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(40, 16)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = "Type"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(80, 40)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(104, 20)
        Me.TextBox9.TabIndex = 7
        Me.TextBox9.Text = ""
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(40, 40)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 16)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Offset"
        '
        'Button16
        '
        Me.Button16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button16.Location = New System.Drawing.Point(376, 48)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(56, 24)
        Me.Button16.TabIndex = 5
        Me.Button16.Text = "Apply"
        '
        'Button18
        '
        Me.Button18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button18.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button18.Image = CType(resources.GetObject("Button18.Image"), System.Drawing.Image)
        Me.Button18.Location = New System.Drawing.Point(416, 0)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(16, 16)
        Me.Button18.TabIndex = 3
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(52, 16)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "RawData"
        '
        'ReplacePanel
        '
        Me.ReplacePanel.AutoScroll = True
        Me.ReplacePanel.BackColor = System.Drawing.SystemColors.Control
        Me.ReplacePanel.Controls.Add(Me.TextBox14)
        Me.ReplacePanel.Controls.Add(Me.Label22)
        Me.ReplacePanel.Controls.Add(Me.TextBox13)
        Me.ReplacePanel.Controls.Add(Me.Label21)
        Me.ReplacePanel.Controls.Add(Me.TextBox12)
        Me.ReplacePanel.Controls.Add(Me.Label23)
        Me.ReplacePanel.Controls.Add(Me.Button19)
        Me.ReplacePanel.Controls.Add(Me.ButtonItem31)
        Me.ReplacePanel.Controls.Add(Me.Label24)
        Me.ReplacePanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ReplacePanel.Location = New System.Drawing.Point(0, 712)
        Me.ReplacePanel.Name = "ReplacePanel"
        Me.ReplacePanel.Size = New System.Drawing.Size(432, 72)
        Me.ReplacePanel.TabIndex = 12
        Me.ReplacePanel.Visible = False
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(256, 40)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(88, 20)
        Me.TextBox14.TabIndex = 11
        Me.TextBox14.Text = ""
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(192, 40)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(64, 16)
        Me.Label22.TabIndex = 10
        Me.Label22.Text = "New Value"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(256, 8)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(88, 20)
        Me.TextBox13.TabIndex = 9
        Me.TextBox13.Text = ""
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(176, 8)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(80, 16)
        Me.Label21.TabIndex = 8
        Me.Label21.Text = "Replace Value"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(80, 40)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(104, 20)
        Me.TextBox12.TabIndex = 7
        Me.TextBox12.Text = ""
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(40, 40)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(40, 16)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Offset"
        '
        'Button19
        '
        Me.Button19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button19.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button19.Location = New System.Drawing.Point(376, 48)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(56, 24)
        Me.Button19.TabIndex = 5
        Me.Button19.Text = "Apply"
        '
        'ButtonItem31
        '
        Me.ButtonItem31.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonItem31.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonItem31.Image = CType(resources.GetObject("ButtonItem31.Image"), System.Drawing.Image)
        Me.ButtonItem31.Location = New System.Drawing.Point(416, 0)
        Me.ButtonItem31.Name = "ButtonItem31"
        Me.ButtonItem31.Size = New System.Drawing.Size(16, 16)
        Me.ButtonItem31.TabIndex = 3
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(0, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(47, 16)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Replace"
        '
        'SandBarManager1
        '
        Me.SandBarManager1.EnableContextMenu = False
        Me.SandBarManager1.OwnerForm = Nothing
        '
        'rightSandBarDock
        '
        Me.rightSandBarDock.Controls.Add(Me.ToolBar1)
        Me.rightSandBarDock.Dock = System.Windows.Forms.DockStyle.Right
        Me.rightSandBarDock.Guid = New System.Guid("a6692129-ab7d-4654-99b9-d9980e935855")
        Me.rightSandBarDock.Location = New System.Drawing.Point(395, 96)
        Me.rightSandBarDock.Manager = Me.SandBarManager1
        Me.rightSandBarDock.Name = "rightSandBarDock"
        Me.rightSandBarDock.Size = New System.Drawing.Size(37, 256)
        Me.rightSandBarDock.TabIndex = 15
        '
        'ToolBar1
        '
        Me.ToolBar1.AddRemoveButtonsVisible = False
        Me.ToolBar1.Closable = False
        Me.ToolBar1.DockLine = 1
        Me.ToolBar1.Guid = New System.Guid("82aaae78-d872-422d-97f1-0810f4ed1f82")
        Me.ToolBar1.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.ButtonItem1, Me.ButtonItem2, Me.ButtonItem3, Me.DropDownMenuItem1, Me.ButtonItem4})
        Me.ToolBar1.Location = New System.Drawing.Point(0, 2)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.Size = New System.Drawing.Size(37, 160)
        Me.ToolBar1.TabIndex = 2
        Me.ToolBar1.Text = "Toolbar"
        '
        'ButtonItem1
        '
        Me.ButtonItem1.Enabled = False
        Me.ButtonItem1.Image = CType(resources.GetObject("ButtonItem1.Image"), System.Drawing.Image)
        Me.ButtonItem1.ToolTipText = "Delete"
        '
        'ButtonItem2
        '
        Me.ButtonItem2.BeginGroup = True
        Me.ButtonItem2.Enabled = False
        Me.ButtonItem2.Image = CType(resources.GetObject("ButtonItem2.Image"), System.Drawing.Image)
        Me.ButtonItem2.ToolTipText = "Move Up"
        '
        'ButtonItem3
        '
        Me.ButtonItem3.Enabled = False
        Me.ButtonItem3.Image = CType(resources.GetObject("ButtonItem3.Image"), System.Drawing.Image)
        Me.ButtonItem3.ToolTipText = "Move Down"
        '
        'DropDownMenuItem1
        '
        Me.DropDownMenuItem1.BeginGroup = True
        Me.DropDownMenuItem1.Image = CType(resources.GetObject("DropDownMenuItem1.Image"), System.Drawing.Image)
        Me.DropDownMenuItem1.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MenuButtonItem22, Me.MenuButtonItem23})
        Me.DropDownMenuItem1.ToolTipText = "Add / Insert Structure / Command"
        '
        'MenuButtonItem22
        '
        Me.MenuButtonItem22.Image = CType(resources.GetObject("MenuButtonItem22.Image"), System.Drawing.Image)
        Me.MenuButtonItem22.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MenuButtonItem1, Me.MenuButtonItem2, Me.MenuButtonItem3, Me.MenuButtonItem5, Me.MenuButtonItem6, Me.MenuButtonItem7, Me.MenuButtonItem9, Me.MenuButtonItem4, Me.MenuButtonItem10, Me.MenuButtonItem8})
        Me.MenuButtonItem22.Text = "Add"
        '
        'MenuButtonItem1
        '
        Me.MenuButtonItem1.Image = CType(resources.GetObject("MenuButtonItem1.Image"), System.Drawing.Image)
        Me.MenuButtonItem1.Text = "Struct"
        '
        'MenuButtonItem2
        '
        Me.MenuButtonItem2.BeginGroup = True
        Me.MenuButtonItem2.Image = CType(resources.GetObject("MenuButtonItem2.Image"), System.Drawing.Image)
        Me.MenuButtonItem2.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MenuButtonItem11, Me.MenuButtonItem12})
        Me.MenuButtonItem2.Text = "Swap"
        '
        'MenuButtonItem11
        '
        Me.MenuButtonItem11.Image = CType(resources.GetObject("MenuButtonItem11.Image"), System.Drawing.Image)
        Me.MenuButtonItem11.Text = "Integer"
        '
        'MenuButtonItem12
        '
        Me.MenuButtonItem12.Image = CType(resources.GetObject("MenuButtonItem12.Image"), System.Drawing.Image)
        Me.MenuButtonItem12.Text = "Short"
        '
        'MenuButtonItem3
        '
        Me.MenuButtonItem3.Image = CType(resources.GetObject("MenuButtonItem3.Image"), System.Drawing.Image)
        Me.MenuButtonItem3.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MenuButtonItem13, Me.MenuButtonItem14})
        Me.MenuButtonItem3.Text = "SwapRange"
        '
        'MenuButtonItem13
        '
        Me.MenuButtonItem13.Image = CType(resources.GetObject("MenuButtonItem13.Image"), System.Drawing.Image)
        Me.MenuButtonItem13.Text = "Integer"
        '
        'MenuButtonItem14
        '
        Me.MenuButtonItem14.Image = CType(resources.GetObject("MenuButtonItem14.Image"), System.Drawing.Image)
        Me.MenuButtonItem14.Text = "Short"
        '
        'MenuButtonItem5
        '
        Me.MenuButtonItem5.BeginGroup = True
        Me.MenuButtonItem5.Image = CType(resources.GetObject("MenuButtonItem5.Image"), System.Drawing.Image)
        Me.MenuButtonItem5.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MenuButtonItem15, Me.MenuButtonItem16})
        Me.MenuButtonItem5.Text = "Clear"
        '
        'MenuButtonItem15
        '
        Me.MenuButtonItem15.Image = CType(resources.GetObject("MenuButtonItem15.Image"), System.Drawing.Image)
        Me.MenuButtonItem15.Text = "Integer"
        '
        'MenuButtonItem16
        '
        Me.MenuButtonItem16.Image = CType(resources.GetObject("MenuButtonItem16.Image"), System.Drawing.Image)
        Me.MenuButtonItem16.Text = "Short"
        '
        'MenuButtonItem6
        '
        Me.MenuButtonItem6.Image = CType(resources.GetObject("MenuButtonItem6.Image"), System.Drawing.Image)
        Me.MenuButtonItem6.Text = "ClearRange"
        '
        'MenuButtonItem7
        '
        Me.MenuButtonItem7.BeginGroup = True
        Me.MenuButtonItem7.Image = CType(resources.GetObject("MenuButtonItem7.Image"), System.Drawing.Image)
        Me.MenuButtonItem7.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MenuButtonItem17, Me.MenuButtonItem18})
        Me.MenuButtonItem7.Text = "Replace"
        '
        'MenuButtonItem17
        '
        Me.MenuButtonItem17.Image = CType(resources.GetObject("MenuButtonItem17.Image"), System.Drawing.Image)
        Me.MenuButtonItem17.Text = "Integer"
        '
        'MenuButtonItem18
        '
        Me.MenuButtonItem18.Image = CType(resources.GetObject("MenuButtonItem18.Image"), System.Drawing.Image)
        Me.MenuButtonItem18.Text = "Short"
        '
        'MenuButtonItem9
        '
        Me.MenuButtonItem9.BeginGroup = True
        Me.MenuButtonItem9.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MenuButtonItem19, Me.MenuButtonItem20})
        Me.MenuButtonItem9.Text = "Switch"
        '
        'MenuButtonItem19
        '
        Me.MenuButtonItem19.Image = CType(resources.GetObject("MenuButtonItem19.Image"), System.Drawing.Image)
        Me.MenuButtonItem19.Text = "Integer"
        '
        'MenuButtonItem20
        '
        Me.MenuButtonItem20.Image = CType(resources.GetObject("MenuButtonItem20.Image"), System.Drawing.Image)
        Me.MenuButtonItem20.Text = "Short"
        '
        'MenuButtonItem4
        '
        Me.MenuButtonItem4.BeginGroup = True
        Me.MenuButtonItem4.Image = CType(resources.GetObject("MenuButtonItem4.Image"), System.Drawing.Image)
        Me.MenuButtonItem4.Text = "TagRef"
        '
        'MenuButtonItem10
        '
        Me.MenuButtonItem10.BeginGroup = True
        Me.MenuButtonItem10.Text = "Math"
        '
        'MenuButtonItem8
        '
        Me.MenuButtonItem8.BeginGroup = True
        Me.MenuButtonItem8.Image = CType(resources.GetObject("MenuButtonItem8.Image"), System.Drawing.Image)
        Me.MenuButtonItem8.Text = "RawData"
        '
        'MenuButtonItem23
        '
        Me.MenuButtonItem23.Image = CType(resources.GetObject("MenuButtonItem23.Image"), System.Drawing.Image)
        Me.MenuButtonItem23.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MenuButtonItem43, Me.MenuButtonItem40, Me.MenuButtonItem27, Me.MenuButtonItem24, Me.MenuButtonItem30, Me.MenuButtonItem34, Me.MenuButtonItem31, Me.MenuButtonItem38, Me.MenuButtonItem37, Me.MenuButtonItem39})
        Me.MenuButtonItem23.Text = "Insert"
        '
        'MenuButtonItem43
        '
        Me.MenuButtonItem43.Image = CType(resources.GetObject("MenuButtonItem43.Image"), System.Drawing.Image)
        Me.MenuButtonItem43.Text = "Struct"
        '
        'MenuButtonItem40
        '
        Me.MenuButtonItem40.BeginGroup = True
        Me.MenuButtonItem40.Image = CType(resources.GetObject("MenuButtonItem40.Image"), System.Drawing.Image)
        Me.MenuButtonItem40.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MenuButtonItem41, Me.MenuButtonItem42})
        Me.MenuButtonItem40.Text = "Swap"
        '
        'MenuButtonItem41
        '
        Me.MenuButtonItem41.Image = CType(resources.GetObject("MenuButtonItem41.Image"), System.Drawing.Image)
        Me.MenuButtonItem41.Text = "Integer"
        '
        'MenuButtonItem42
        '
        Me.MenuButtonItem42.Image = CType(resources.GetObject("MenuButtonItem42.Image"), System.Drawing.Image)
        Me.MenuButtonItem42.Text = "Short"
        '
        'MenuButtonItem27
        '
        Me.MenuButtonItem27.Image = CType(resources.GetObject("MenuButtonItem27.Image"), System.Drawing.Image)
        Me.MenuButtonItem27.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MenuButtonItem28, Me.MenuButtonItem29})
        Me.MenuButtonItem27.Text = "SwapRange"
        '
        'MenuButtonItem28
        '
        Me.MenuButtonItem28.Image = CType(resources.GetObject("MenuButtonItem28.Image"), System.Drawing.Image)
        Me.MenuButtonItem28.Text = "Integer"
        '
        'MenuButtonItem29
        '
        Me.MenuButtonItem29.Image = CType(resources.GetObject("MenuButtonItem29.Image"), System.Drawing.Image)
        Me.MenuButtonItem29.Text = "Short"
        '
        'MenuButtonItem24
        '
        Me.MenuButtonItem24.BeginGroup = True
        Me.MenuButtonItem24.Image = CType(resources.GetObject("MenuButtonItem24.Image"), System.Drawing.Image)
        Me.MenuButtonItem24.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MenuButtonItem25, Me.MenuButtonItem26})
        Me.MenuButtonItem24.Text = "Clear"
        '
        'MenuButtonItem25
        '
        Me.MenuButtonItem25.Image = CType(resources.GetObject("MenuButtonItem25.Image"), System.Drawing.Image)
        Me.MenuButtonItem25.Text = "Integer"
        '
        'MenuButtonItem26
        '
        Me.MenuButtonItem26.Image = CType(resources.GetObject("MenuButtonItem26.Image"), System.Drawing.Image)
        Me.MenuButtonItem26.Text = "Short"
        '
        'MenuButtonItem30
        '
        Me.MenuButtonItem30.Image = CType(resources.GetObject("MenuButtonItem30.Image"), System.Drawing.Image)
        Me.MenuButtonItem30.Text = "ClearRange"
        '
        'MenuButtonItem34
        '
        Me.MenuButtonItem34.BeginGroup = True
        Me.MenuButtonItem34.Image = CType(resources.GetObject("MenuButtonItem34.Image"), System.Drawing.Image)
        Me.MenuButtonItem34.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MenuButtonItem35, Me.MenuButtonItem36})
        Me.MenuButtonItem34.Text = "Replace"
        '
        'MenuButtonItem35
        '
        Me.MenuButtonItem35.Image = CType(resources.GetObject("MenuButtonItem35.Image"), System.Drawing.Image)
        Me.MenuButtonItem35.Text = "Integer"
        '
        'MenuButtonItem36
        '
        Me.MenuButtonItem36.Image = CType(resources.GetObject("MenuButtonItem36.Image"), System.Drawing.Image)
        Me.MenuButtonItem36.Text = "Short"
        '
        'MenuButtonItem31
        '
        Me.MenuButtonItem31.BeginGroup = True
        Me.MenuButtonItem31.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MenuButtonItem32, Me.MenuButtonItem33})
        Me.MenuButtonItem31.Text = "Switch"
        '
        'MenuButtonItem32
        '
        Me.MenuButtonItem32.Image = CType(resources.GetObject("MenuButtonItem32.Image"), System.Drawing.Image)
        Me.MenuButtonItem32.Text = "Integer"
        '
        'MenuButtonItem33
        '
        Me.MenuButtonItem33.Image = CType(resources.GetObject("MenuButtonItem33.Image"), System.Drawing.Image)
        Me.MenuButtonItem33.Text = "Short"
        '
        'MenuButtonItem38
        '
        Me.MenuButtonItem38.BeginGroup = True
        Me.MenuButtonItem38.Image = CType(resources.GetObject("MenuButtonItem38.Image"), System.Drawing.Image)
        Me.MenuButtonItem38.Text = "TagRef"
        '
        'MenuButtonItem37
        '
        Me.MenuButtonItem37.BeginGroup = True
        Me.MenuButtonItem37.Text = "Math"
        '
        'MenuButtonItem39
        '
        Me.MenuButtonItem39.BeginGroup = True
        Me.MenuButtonItem39.Image = CType(resources.GetObject("MenuButtonItem39.Image"), System.Drawing.Image)
        Me.MenuButtonItem39.Text = "RawData"
        '
        'ButtonItem4
        '
        Me.ButtonItem4.BeginGroup = True
        Me.ButtonItem4.Image = CType(resources.GetObject("ButtonItem4.Image"), System.Drawing.Image)
        '
        'leftSandBarDock
        '
        Me.leftSandBarDock.Dock = System.Windows.Forms.DockStyle.Left
        Me.leftSandBarDock.Enabled = False
        Me.leftSandBarDock.Guid = New System.Guid("a0bd6771-4f15-40da-afe8-9ceedfc91ed2")
        Me.leftSandBarDock.Location = New System.Drawing.Point(0, 96)
        Me.leftSandBarDock.Manager = Me.SandBarManager1
        Me.leftSandBarDock.Name = "leftSandBarDock"
        Me.leftSandBarDock.Size = New System.Drawing.Size(0, 256)
        Me.leftSandBarDock.TabIndex = 100
        '
        'bottomSandBarDock
        '
        Me.bottomSandBarDock.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.bottomSandBarDock.Guid = New System.Guid("afb98e5a-8398-4900-9389-d9a7c39ce188")
        Me.bottomSandBarDock.Location = New System.Drawing.Point(0, 856)
        Me.bottomSandBarDock.Manager = Me.SandBarManager1
        Me.bottomSandBarDock.Name = "bottomSandBarDock"
        Me.bottomSandBarDock.Size = New System.Drawing.Size(432, 0)
        Me.bottomSandBarDock.TabIndex = 101
        '
        'topSandBarDock
        '
        Me.topSandBarDock.Controls.Add(Me.MenuBar1)
        Me.topSandBarDock.Controls.Add(Me.ContainerBar1)
        Me.topSandBarDock.Dock = System.Windows.Forms.DockStyle.Top
        Me.topSandBarDock.Guid = New System.Guid("a3cad40e-d8a1-4f05-8923-cc7bede1d4c8")
        Me.topSandBarDock.Location = New System.Drawing.Point(0, 0)
        Me.topSandBarDock.Manager = Me.SandBarManager1
        Me.topSandBarDock.Name = "topSandBarDock"
        Me.topSandBarDock.Size = New System.Drawing.Size(432, 96)
        Me.topSandBarDock.TabIndex = 17
        '
        'MenuBar1
        '
        Me.MenuBar1.AddRemoveButtonsVisible = False
        Me.MenuBar1.Guid = New System.Guid("7a9c71f1-deca-44d9-9aa8-e616a5c45886")
        Me.MenuBar1.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.ContextMenu1})
        Me.MenuBar1.Location = New System.Drawing.Point(2, 0)
        Me.MenuBar1.Name = "MenuBar1"
        Me.MenuBar1.OwnerForm = Nothing
        Me.MenuBar1.Size = New System.Drawing.Size(430, 24)
        Me.MenuBar1.TabIndex = 0
        Me.MenuBar1.Text = "MenuBar1"
        Me.MenuBar1.Visible = False
        '
        'ContextMenu1
        '
        Me.ContextMenu1.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuButtonItem21})
        Me.ContextMenu1.Text = "(ContextMenu1)"
        '
        'MenuItem1
        '
        Me.MenuItem1.Image = CType(resources.GetObject("MenuItem1.Image"), System.Drawing.Image)
        Me.MenuItem1.Text = "Add Control"
        '
        'MenuItem2
        '
        Me.MenuItem2.BeginGroup = True
        Me.MenuItem2.Checked = True
        Me.MenuItem2.Text = "Show"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Collapse"
        '
        'MenuButtonItem21
        '
        Me.MenuButtonItem21.BeginGroup = True
        Me.MenuButtonItem21.Image = CType(resources.GetObject("MenuButtonItem21.Image"), System.Drawing.Image)
        Me.MenuButtonItem21.Text = "Delete Structure"
        '
        'ContainerBar1
        '
        Me.ContainerBar1.AddRemoveButtonsVisible = False
        Me.ContainerBar1.AllowVerticalDock = False
        Me.ContainerBar1.Closable = False
        Me.ContainerBar1.Controls.Add(Me.Panel4)
        Me.ContainerBar1.DockLine = 1
        Me.ContainerBar1.DrawActionsButton = False
        Me.ContainerBar1.Flow = TD.SandBar.ToolBarLayout.Horizontal
        Me.ContainerBar1.Guid = New System.Guid("19e77ae6-5326-4c50-9188-6c2e492567fc")
        Me.ContainerBar1.Location = New System.Drawing.Point(2, 24)
        Me.ContainerBar1.MinimumFloatingSize = New System.Drawing.Size(200, 72)
        Me.ContainerBar1.MinimumSize = New System.Drawing.Size(430, 72)
        Me.ContainerBar1.Name = "ContainerBar1"
        Me.ContainerBar1.Size = New System.Drawing.Size(430, 72)
        Me.ContainerBar1.TabIndex = 1
        Me.ContainerBar1.Text = "Script Properties"
        '
        'Panel4
        '
        Me.Panel4.AutoScroll = True
        Me.Panel4.AutoScrollMinSize = New System.Drawing.Size(426, 0)
        Me.Panel4.Controls.Add(Me.TextBox8)
        Me.Panel4.Controls.Add(Me.TextBox7)
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Enabled = False
        Me.Panel4.Location = New System.Drawing.Point(2, 27)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(426, 43)
        Me.Panel4.TabIndex = 0
        '
        'TextBox8
        '
        Me.TextBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox8.Location = New System.Drawing.Point(79, 12)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(112, 20)
        Me.TextBox8.TabIndex = 11
        Me.TextBox8.Text = ""
        '
        'TextBox7
        '
        Me.TextBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox7.Location = New System.Drawing.Point(303, 11)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(112, 20)
        Me.TextBox7.TabIndex = 10
        Me.TextBox7.Text = ""
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(199, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(94, 16)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Revision Number"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Tag Name"
        '
        'MenuBarItem1
        '
        Me.MenuBarItem1.Text = "&File"
        '
        'MenuBarItem2
        '
        Me.MenuBarItem2.Text = "&Edit"
        '
        'MenuBarItem3
        '
        Me.MenuBarItem3.Text = "&View"
        '
        'MenuBarItem4
        '
        Me.MenuBarItem4.MdiWindowList = True
        Me.MenuBarItem4.Text = "&Window"
        '
        'MenuBarItem5
        '
        Me.MenuBarItem5.Text = "&Help"
        '
        'AlternativeScriptPanel
        '
        Me.AlternativeScriptPanel.AutoScroll = True
        Me.AlternativeScriptPanel.BackColor = System.Drawing.SystemColors.Control
        Me.AlternativeScriptPanel.Controls.Add(Me.ComboBox6)
        Me.AlternativeScriptPanel.Controls.Add(Me.Label26)
        Me.AlternativeScriptPanel.Controls.Add(Me.TextBox17)
        Me.AlternativeScriptPanel.Controls.Add(Me.TextBox16)
        Me.AlternativeScriptPanel.Controls.Add(Me.TextBox15)
        Me.AlternativeScriptPanel.Controls.Add(Me.Button11)
        Me.AlternativeScriptPanel.Controls.Add(Me.Button8)
        Me.AlternativeScriptPanel.Controls.Add(Me.ComboBox5)
        Me.AlternativeScriptPanel.Controls.Add(Me.Label25)
        Me.AlternativeScriptPanel.Controls.Add(Me.Button5)
        Me.AlternativeScriptPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.AlternativeScriptPanel.Location = New System.Drawing.Point(0, 856)
        Me.AlternativeScriptPanel.Name = "AlternativeScriptPanel"
        Me.AlternativeScriptPanel.Size = New System.Drawing.Size(432, 104)
        Me.AlternativeScriptPanel.TabIndex = 102
        Me.AlternativeScriptPanel.Visible = False
        '
        'ComboBox6
        '
        Me.ComboBox6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ComboBox6.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComboBox6.Items.AddRange(New Object() {"(none)", "String"})
        Me.ComboBox6.Location = New System.Drawing.Point(40, 72)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(96, 21)
        Me.ComboBox6.TabIndex = 14
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(0, 72)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(27, 16)
        Me.Label26.TabIndex = 13
        Me.Label26.Text = "Tool"
        '
        'TextBox17
        '
        Me.TextBox17.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TextBox17.Location = New System.Drawing.Point(8, 48)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(96, 20)
        Me.TextBox17.TabIndex = 12
        Me.TextBox17.Text = ""
        '
        'TextBox16
        '
        Me.TextBox16.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TextBox16.Location = New System.Drawing.Point(112, 8)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(104, 20)
        Me.TextBox16.TabIndex = 11
        Me.TextBox16.Text = ""
        '
        'TextBox15
        '
        Me.TextBox15.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox15.AutoSize = False
        Me.TextBox15.Location = New System.Drawing.Point(224, 8)
        Me.TextBox15.Multiline = True
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox15.Size = New System.Drawing.Size(184, 56)
        Me.TextBox15.TabIndex = 10
        Me.TextBox15.Text = ""
        '
        'Button11
        '
        Me.Button11.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button11.Location = New System.Drawing.Point(168, 40)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(48, 24)
        Me.Button11.TabIndex = 9
        Me.Button11.Text = "Delete"
        '
        'Button8
        '
        Me.Button8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button8.Location = New System.Drawing.Point(112, 40)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(48, 24)
        Me.Button8.TabIndex = 8
        Me.Button8.Text = "Add"
        '
        'ComboBox5
        '
        Me.ComboBox5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ComboBox5.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComboBox5.Location = New System.Drawing.Point(8, 24)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(96, 21)
        Me.ComboBox5.TabIndex = 7
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(0, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.TabIndex = 6
        Me.Label25.Text = "Alternative Scripts"
        '
        'Button5
        '
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(416, 0)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(16, 16)
        Me.Button5.TabIndex = 3
        '
        'StructDraw
        '
        Me.AutoScroll = True
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.leftSandBarDock)
        Me.Controls.Add(Me.rightSandBarDock)
        Me.Controls.Add(Me.topSandBarDock)
        Me.Controls.Add(Me.IntSwapRange)
        Me.Controls.Add(Me.IntSwapPanel)
        Me.Controls.Add(Me.StructPanel)
        Me.Controls.Add(Me.MathPanel)
        Me.Controls.Add(Me.RawDataPanel)
        Me.Controls.Add(Me.ReplacePanel)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.bottomSandBarDock)
        Me.Controls.Add(Me.AlternativeScriptPanel)
        Me.Name = "StructDraw"
        Me.Size = New System.Drawing.Size(432, 960)
        Me.IntSwapPanel.ResumeLayout(False)
        Me.IntSwapRange.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.StructPanel.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.MathPanel.ResumeLayout(False)
        Me.RawDataPanel.ResumeLayout(False)
        Me.ReplacePanel.ResumeLayout(False)
        Me.rightSandBarDock.ResumeLayout(False)
        Me.topSandBarDock.ResumeLayout(False)
        Me.ContainerBar1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.AlternativeScriptPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
