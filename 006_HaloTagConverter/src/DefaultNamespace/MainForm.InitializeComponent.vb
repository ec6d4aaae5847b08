Namespace DefaultNamespace
    Partial Public Class MainForm
        Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

        Private Sub InitializeComponent()
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
            Me.menuButtonItem8 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem9 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem2 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem3 = New TD.SandBar.MenuButtonItem
            Me.buttonItem8 = New TD.SandBar.ButtonItem
            Me.menuButtonItem1 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem6 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem7 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem5 = New TD.SandBar.MenuButtonItem
            Me.StringListEditorMenuItem = New TD.SandBar.MenuButtonItem
            Me.buttonItem7 = New TD.SandBar.ButtonItem
            Me.buttonItem6 = New TD.SandBar.ButtonItem
            Me.toolBar1 = New TD.SandBar.ToolBar
            Me.bottomSandBarDock = New TD.SandBar.ToolBarContainer
            Me.sandBarManager1 = New TD.SandBar.SandBarManager
            Me.openFileDialog2 = New System.Windows.Forms.OpenFileDialog
            Me.MDIHorizontalAlign = New TD.SandBar.MenuButtonItem
            Me.rightSandBarDock = New TD.SandBar.ToolBarContainer
            Me.menuButtonItem33 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem32 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem28 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem29 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem20 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem24 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem25 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem26 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem27 = New TD.SandBar.MenuButtonItem
            Me.MDIArrangeIcons = New TD.SandBar.MenuButtonItem
            Me.leftSandBarDock = New TD.SandBar.ToolBarContainer
            Me.ContainerBar1 = New QUAVEFEN.SandBar.TaskPane
            Me.TaskPaneClientPanel1 = New QUAVEFEN.SandBar.TaskPaneClientPanel
            Me.TaskPage1 = New QUAVEFEN.SandBar.TaskPage
            Me.Panel5 = New XPCommonControls.ScrollPanel
            Me.label3 = New System.Windows.Forms.Panel
            Me.Label10 = New System.Windows.Forms.Label
            Me.OfficePanel3 = New XPCommonControls.OfficePanel
            Me.PictureBox4 = New System.Windows.Forms.PictureBox
            Me.PictureBox3 = New System.Windows.Forms.PictureBox
            Me.PictureBox2 = New System.Windows.Forms.PictureBox
            Me.Label13 = New System.Windows.Forms.Label
            Me.Label12 = New System.Windows.Forms.Label
            Me.Label11 = New System.Windows.Forms.Label
            Me.TaskPage3 = New QUAVEFEN.SandBar.TaskPage
            Me.ScrollPanel2 = New XPCommonControls.ScrollPanel
            Me.PictureBox1 = New System.Windows.Forms.PictureBox
            Me.OfficePanel2 = New XPCommonControls.OfficePanel
            Me.PictureBox7 = New System.Windows.Forms.PictureBox
            Me.PictureBox6 = New System.Windows.Forms.PictureBox
            Me.PictureBox5 = New System.Windows.Forms.PictureBox
            Me.OwnerButton13 = New XPCommonControls.OwnerButton
            Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
            Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
            Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
            Me.TaskPage2 = New QUAVEFEN.SandBar.TaskPage
            Me.ScrollPanel1 = New XPCommonControls.ScrollPanel
            Me.Panel3 = New System.Windows.Forms.Panel
            Me.ListBox1 = New QUAVEFEN.ToolTipListBox
            Me.OwnerButton12 = New XPCommonControls.OwnerButton
            Me.OwnerButton11 = New XPCommonControls.OwnerButton
            Me.OfficePanel1 = New XPCommonControls.OfficePanel
            Me.XpTextBox3 = New XPCommonControls.XPTextBox
            Me.Label14 = New System.Windows.Forms.Label
            Me.OwnerCheckbox1 = New XPCommonControls.OwnerCheckbox
            Me.XpTextBox2 = New XPCommonControls.XPTextBox
            Me.Label9 = New System.Windows.Forms.Label
            Me.XpTextBox1 = New XPCommonControls.XPTextBox
            Me.Label8 = New System.Windows.Forms.Label
            Me.OwnerButton10 = New XPCommonControls.OwnerButton
            Me.OwnerButton9 = New XPCommonControls.OwnerButton
            Me.topSandBarDock = New TD.SandBar.ToolBarContainer
            Me.menuBar1 = New TD.SandBar.MenuBar
            Me.FileMenu = New TD.SandBar.MenuBarItem
            Me.RecentFileMenuList = New TD.SandBar.MenuButtonItem
            Me.ClearRecentFileList = New TD.SandBar.MenuButtonItem
            Me.menuBarItem2 = New TD.SandBar.MenuBarItem
            Me.menuItem10 = New TD.SandBar.MenuButtonItem
            Me.MenuButtonItem4 = New TD.SandBar.MenuButtonItem
            Me.menuBarItem3 = New TD.SandBar.MenuBarItem
            Me.menuButtonItem21 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem22 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem23 = New TD.SandBar.MenuButtonItem
            Me.MenuButtonItem16 = New TD.SandBar.MenuButtonItem
            Me.MenuButtonItem14 = New TD.SandBar.MenuButtonItem
            Me.MenuButtonItem13 = New TD.SandBar.MenuButtonItem
            Me.MenuButtonItem15 = New TD.SandBar.MenuButtonItem
            Me.menuBarItem4 = New TD.SandBar.MenuBarItem
            Me.MDIVerticalAlign = New TD.SandBar.MenuButtonItem
            Me.MDICascade = New TD.SandBar.MenuButtonItem
            Me.menuBarItem5 = New TD.SandBar.MenuBarItem
            Me.menuButtonItem11 = New TD.SandBar.MenuButtonItem
            Me.menuButtonItem12 = New TD.SandBar.MenuButtonItem
            Me.ContextMenuBarItem1 = New TD.SandBar.ContextMenuBarItem
            Me.toolBar2 = New TD.SandBar.ToolBar
            Me.buttonItem9 = New TD.SandBar.ButtonItem
            Me.buttonItem10 = New TD.SandBar.ButtonItem
            Me.ContainerBar2 = New TD.SandBar.ContainerBar
            Me.ContainerBarClientPanel2 = New TD.SandBar.ContainerBarClientPanel
            Me.panel2 = New System.Windows.Forms.Panel
            Me.textBox1 = New XPCommonControls.XPTextBox
            Me.label2 = New System.Windows.Forms.Label
            Me.label1 = New System.Windows.Forms.Label
            Me.textBox2 = New XPCommonControls.XPTextBox
            Me.panel1 = New System.Windows.Forms.Panel
            Me.OwnerButton8 = New XPCommonControls.OwnerButton
            Me.OwnerButton7 = New XPCommonControls.OwnerButton
            Me.OwnerButton6 = New XPCommonControls.OwnerButton
            Me.OwnerButton3 = New XPCommonControls.OwnerButton
            Me.textBox5 = New XPCommonControls.XPTextBox
            Me.label6 = New System.Windows.Forms.Label
            Me.textBox4 = New XPCommonControls.XPTextBox
            Me.textBox3 = New XPCommonControls.XPTextBox
            Me.label5 = New System.Windows.Forms.Label
            Me.label4 = New System.Windows.Forms.Label
            Me.ButtonItem4 = New TD.SandBar.ButtonItem
            Me.ButtonItem5 = New TD.SandBar.ButtonItem
            Me.saveFileDialog1 = New System.Windows.Forms.SaveFileDialog
            Me.label7 = New System.Windows.Forms.Label
            Me.openFileDialog1 = New System.Windows.Forms.OpenFileDialog
            Me.VisualStyleProvider1 = New Skybound.VisualStyles.VisualStyleProvider
            Me.XpStatusPanel1 = New XPCommonControls.XPStatusPanel
            Me.MenuButtonItem17 = New TD.SandBar.MenuButtonItem
            Me.MenuButtonItem18 = New TD.SandBar.MenuButtonItem
            Me.bottomSandBarDock.SuspendLayout()
            Me.leftSandBarDock.SuspendLayout()
            Me.ContainerBar1.SuspendLayout()
            CType(Me.TaskPaneClientPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.TaskPaneClientPanel1.SuspendLayout()
            Me.TaskPage1.SuspendLayout()
            Me.Panel5.SuspendLayout()
            Me.label3.SuspendLayout()
            Me.OfficePanel3.SuspendLayout()
            Me.TaskPage3.SuspendLayout()
            Me.ScrollPanel2.SuspendLayout()
            Me.OfficePanel2.SuspendLayout()
            Me.TaskPage2.SuspendLayout()
            Me.ScrollPanel1.SuspendLayout()
            Me.Panel3.SuspendLayout()
            Me.OfficePanel1.SuspendLayout()
            Me.topSandBarDock.SuspendLayout()
            Me.ContainerBar2.SuspendLayout()
            Me.ContainerBarClientPanel2.SuspendLayout()
            Me.panel2.SuspendLayout()
            Me.panel1.SuspendLayout()
            Me.XpStatusPanel1.SuspendLayout()
            Me.SuspendLayout()
            '
            'menuButtonItem8
            '
            Me.menuButtonItem8.Image = CType(resources.GetObject("menuButtonItem8.Image"), System.Drawing.Image)
            Me.menuButtonItem8.Text = "&Archive Tags"
            '
            'menuButtonItem9
            '
            Me.menuButtonItem9.Image = CType(resources.GetObject("menuButtonItem9.Image"), System.Drawing.Image)
            Me.menuButtonItem9.Text = "&Delete Tag List"
            '
            'menuButtonItem2
            '
            Me.menuButtonItem2.Text = "&Close"
            '
            'menuButtonItem3
            '
            Me.menuButtonItem3.BeginGroup = True
            Me.menuButtonItem3.Text = "&Exit"
            '
            'buttonItem8
            '
            Me.buttonItem8.BeginGroup = True
            Me.buttonItem8.Image = CType(resources.GetObject("buttonItem8.Image"), System.Drawing.Image)
            Me.buttonItem8.ToolTipText = "String List Editor"
            '
            'menuButtonItem1
            '
            Me.menuButtonItem1.Image = CType(resources.GetObject("menuButtonItem1.Image"), System.Drawing.Image)
            Me.menuButtonItem1.Text = "&Open"
            '
            'menuButtonItem6
            '
            Me.menuButtonItem6.Text = "&Options"
            '
            'menuButtonItem7
            '
            Me.menuButtonItem7.Image = CType(resources.GetObject("menuButtonItem7.Image"), System.Drawing.Image)
            Me.menuButtonItem7.Text = "&Bitmap To Tiff"
            '
            'menuButtonItem5
            '
            Me.menuButtonItem5.BeginGroup = True
            Me.menuButtonItem5.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.menuButtonItem7, Me.menuButtonItem8, Me.menuButtonItem9, Me.StringListEditorMenuItem})
            Me.menuButtonItem5.Text = "&Utilities"
            '
            'StringListEditorMenuItem
            '
            Me.StringListEditorMenuItem.BeginGroup = True
            Me.StringListEditorMenuItem.Image = CType(resources.GetObject("StringListEditorMenuItem.Image"), System.Drawing.Image)
            Me.StringListEditorMenuItem.Text = "&String List Editor"
            '
            'buttonItem7
            '
            Me.buttonItem7.BeginGroup = True
            Me.buttonItem7.Icon = CType(resources.GetObject("buttonItem7.Icon"), System.Drawing.Icon)
            Me.buttonItem7.ToolTipText = "Archive Tags"
            '
            'buttonItem6
            '
            Me.buttonItem6.Image = CType(resources.GetObject("buttonItem6.Image"), System.Drawing.Image)
            Me.buttonItem6.ToolTipText = "Bitmap To Tiff"
            '
            'toolBar1
            '
            Me.toolBar1.DockLine = 3
            Me.toolBar1.Guid = New System.Guid("90a7c92e-34e2-46d6-9af0-a2566274dcb0")
            Me.toolBar1.Location = New System.Drawing.Point(2, 0)
            Me.toolBar1.Name = "toolBar1"
            Me.toolBar1.Size = New System.Drawing.Size(24, 18)
            Me.toolBar1.TabIndex = 2
            Me.toolBar1.Text = "Window List"
            '
            'bottomSandBarDock
            '
            Me.bottomSandBarDock.Controls.Add(Me.toolBar1)
            Me.bottomSandBarDock.Dock = System.Windows.Forms.DockStyle.Bottom
            Me.bottomSandBarDock.Guid = New System.Guid("993e9727-5ed6-4503-86c1-0ed4dd70869c")
            Me.bottomSandBarDock.Location = New System.Drawing.Point(0, 566)
            Me.bottomSandBarDock.Manager = Me.sandBarManager1
            Me.bottomSandBarDock.Name = "bottomSandBarDock"
            Me.bottomSandBarDock.Size = New System.Drawing.Size(896, 18)
            Me.bottomSandBarDock.TabIndex = 28
            '
            'sandBarManager1
            '
            Me.sandBarManager1.OwnerForm = Me
            '
            'openFileDialog2
            '
            Me.openFileDialog2.Filter = "All Files (*.*)|*.*"
            '
            'MDIHorizontalAlign
            '
            Me.MDIHorizontalAlign.Text = "Tile &Horizontally"
            '
            'rightSandBarDock
            '
            Me.rightSandBarDock.Dock = System.Windows.Forms.DockStyle.Right
            Me.rightSandBarDock.Guid = New System.Guid("8ad12233-44ad-4849-9d50-78cc2f0d9ab2")
            Me.rightSandBarDock.Location = New System.Drawing.Point(896, 170)
            Me.rightSandBarDock.Manager = Me.sandBarManager1
            Me.rightSandBarDock.Name = "rightSandBarDock"
            Me.rightSandBarDock.Size = New System.Drawing.Size(0, 396)
            Me.rightSandBarDock.TabIndex = 27
            '
            'menuButtonItem33
            '
            Me.menuButtonItem33.Checked = True
            Me.menuButtonItem33.Text = "&Window List"
            '
            'menuButtonItem32
            '
            Me.menuButtonItem32.Checked = True
            Me.menuButtonItem32.Text = "T&oolbar"
            '
            'menuButtonItem28
            '
            Me.menuButtonItem28.Text = "&Single"
            '
            'menuButtonItem29
            '
            Me.menuButtonItem29.Text = "&Recursive"
            '
            'menuButtonItem20
            '
            Me.menuButtonItem20.Text = "Close &All"
            '
            'menuButtonItem24
            '
            Me.menuButtonItem24.Text = "&VS.NET 2005"
            '
            'menuButtonItem25
            '
            Me.menuButtonItem25.BeginGroup = True
            Me.menuButtonItem25.Checked = True
            Me.menuButtonItem25.Text = "Task &Pane"
            '
            'menuButtonItem26
            '
            Me.menuButtonItem26.Checked = True
            Me.menuButtonItem26.Text = "&Map Properties"
            '
            'menuButtonItem27
            '
            Me.menuButtonItem27.BeginGroup = True
            Me.menuButtonItem27.Enabled = False
            Me.menuButtonItem27.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.menuButtonItem28, Me.menuButtonItem29})
            Me.menuButtonItem27.Text = "&Extract Tag"
            '
            'MDIArrangeIcons
            '
            Me.MDIArrangeIcons.Text = "&Arrange Icons"
            '
            'leftSandBarDock
            '
            Me.leftSandBarDock.Controls.Add(Me.ContainerBar1)
            Me.leftSandBarDock.Dock = System.Windows.Forms.DockStyle.Left
            Me.leftSandBarDock.Guid = New System.Guid("20f34515-43f8-418f-8cba-cc812381e40f")
            Me.leftSandBarDock.Location = New System.Drawing.Point(0, 170)
            Me.leftSandBarDock.Manager = Me.sandBarManager1
            Me.leftSandBarDock.Name = "leftSandBarDock"
            Me.leftSandBarDock.Size = New System.Drawing.Size(220, 396)
            Me.leftSandBarDock.TabIndex = 26
            '
            'ContainerBar1
            '
            Me.ContainerBar1.BackwardButtonImage = CType(resources.GetObject("ContainerBar1.BackwardButtonImage"), System.Drawing.Image)
            Me.ContainerBar1.Controls.Add(Me.TaskPaneClientPanel1)
            Me.ContainerBar1.Cursor = System.Windows.Forms.Cursors.Default
            Me.ContainerBar1.Flow = TD.SandBar.ToolBarLayout.Horizontal
            Me.ContainerBar1.ForwardButtonImage = CType(resources.GetObject("ContainerBar1.ForwardButtonImage"), System.Drawing.Image)
            Me.ContainerBar1.Guid = New System.Guid("7fd29238-0e0d-4d0d-a765-8ac17c5ef37d")
            Me.ContainerBar1.HomeButtonImage = CType(resources.GetObject("ContainerBar1.HomeButtonImage"), System.Drawing.Image)
            Me.ContainerBar1.HomePage = Me.TaskPage3
            Me.ContainerBar1.Location = New System.Drawing.Point(0, 2)
            Me.ContainerBar1.MinimumFloatingSize = New System.Drawing.Size(220, 30)
            Me.ContainerBar1.MinimumSize = New System.Drawing.Size(220, 284)
            Me.ContainerBar1.Name = "ContainerBar1"
            Me.ContainerBar1.Size = New System.Drawing.Size(220, 394)
            Me.ContainerBar1.TabIndex = 41
            Me.ContainerBar1.Text = "Task Pane"
            '
            'TaskPaneClientPanel1
            '
            Me.TaskPaneClientPanel1.Location = New System.Drawing.Point(2, 47)
            Me.TaskPaneClientPanel1.Name = "TaskPaneClientPanel1"
            Me.TaskPaneClientPanel1.SelectedPage = Me.TaskPage3
            Me.TaskPaneClientPanel1.Size = New System.Drawing.Size(216, 345)
            Me.TaskPaneClientPanel1.TabIndex = 0
            Me.TaskPaneClientPanel1.TaskPages.Add(Me.TaskPage3)
            Me.TaskPaneClientPanel1.TaskPages.Add(Me.TaskPage1)
            Me.TaskPaneClientPanel1.TaskPages.Add(Me.TaskPage2)
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TaskPaneClientPanel1, True)
            '
            'TaskPage1
            '
            Me.TaskPage1.BeginGroup = True
            Me.TaskPage1.Controls.Add(Me.Panel5)
            Me.TaskPage1.Location = New System.Drawing.Point(0, 0)
            Me.TaskPage1.Name = "TaskPage1"
            Me.TaskPage1.Size = New System.Drawing.Size(216, 345)
            Me.TaskPage1.TabIndex = 0
            Me.TaskPage1.Text = "Tag Properties"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TaskPage1, False)
            '
            'Panel5
            '
            Me.Panel5.BackColor = System.Drawing.Color.Transparent
            Me.Panel5.Controls.Add(Me.label3)
            Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
            Me.Panel5.Location = New System.Drawing.Point(0, 0)
            Me.Panel5.Name = "Panel5"
            Me.Panel5.Size = New System.Drawing.Size(216, 345)
            Me.Panel5.TabIndex = 0
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Panel5, True)
            '
            'label3
            '
            Me.label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.label3.BackColor = System.Drawing.Color.Transparent
            Me.label3.Controls.Add(Me.Label10)
            Me.label3.Controls.Add(Me.OfficePanel3)
            Me.label3.Location = New System.Drawing.Point(0, 24)
            Me.label3.Name = "label3"
            Me.label3.Size = New System.Drawing.Size(216, 208)
            Me.label3.TabIndex = 4
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.label3, False)
            '
            'Label10
            '
            Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label10.Location = New System.Drawing.Point(8, 8)
            Me.Label10.Name = "Label10"
            Me.Label10.Size = New System.Drawing.Size(200, 16)
            Me.Label10.TabIndex = 0
            Me.Label10.Text = "You must first select a tag"
            Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Label10, True)
            '
            'OfficePanel3
            '
            Me.OfficePanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.OfficePanel3.Controls.Add(Me.PictureBox4)
            Me.OfficePanel3.Controls.Add(Me.PictureBox3)
            Me.OfficePanel3.Controls.Add(Me.PictureBox2)
            Me.OfficePanel3.Controls.Add(Me.Label13)
            Me.OfficePanel3.Controls.Add(Me.Label12)
            Me.OfficePanel3.Controls.Add(Me.Label11)
            Me.OfficePanel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.OfficePanel3.Location = New System.Drawing.Point(8, 48)
            Me.OfficePanel3.Name = "OfficePanel3"
            Me.OfficePanel3.Size = New System.Drawing.Size(208, 152)
            Me.OfficePanel3.TabIndex = 1
            Me.OfficePanel3.Title = "Selecting a Tag:"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OfficePanel3, True)
            '
            'PictureBox4
            '
            Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
            Me.PictureBox4.Location = New System.Drawing.Point(8, 108)
            Me.PictureBox4.Name = "PictureBox4"
            Me.PictureBox4.Size = New System.Drawing.Size(5, 5)
            Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.PictureBox4.TabIndex = 5
            Me.PictureBox4.TabStop = False
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PictureBox4, True)
            '
            'PictureBox3
            '
            Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
            Me.PictureBox3.Location = New System.Drawing.Point(8, 68)
            Me.PictureBox3.Name = "PictureBox3"
            Me.PictureBox3.Size = New System.Drawing.Size(5, 5)
            Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.PictureBox3.TabIndex = 4
            Me.PictureBox3.TabStop = False
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PictureBox3, True)
            '
            'PictureBox2
            '
            Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
            Me.PictureBox2.Location = New System.Drawing.Point(8, 36)
            Me.PictureBox2.Name = "PictureBox2"
            Me.PictureBox2.Size = New System.Drawing.Size(5, 5)
            Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.PictureBox2.TabIndex = 3
            Me.PictureBox2.TabStop = False
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PictureBox2, True)
            '
            'Label13
            '
            Me.Label13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label13.Location = New System.Drawing.Point(24, 104)
            Me.Label13.Name = "Label13"
            Me.Label13.Size = New System.Drawing.Size(176, 32)
            Me.Label13.TabIndex = 2
            Me.Label13.Text = "Expand a tag class, and choose a tag to view"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Label13, True)
            '
            'Label12
            '
            Me.Label12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label12.Location = New System.Drawing.Point(24, 64)
            Me.Label12.Name = "Label12"
            Me.Label12.Size = New System.Drawing.Size(176, 32)
            Me.Label12.TabIndex = 1
            Me.Label12.Text = "You will be presented with a list of tag classes"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Label12, True)
            '
            'Label11
            '
            Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label11.Location = New System.Drawing.Point(24, 32)
            Me.Label11.Name = "Label11"
            Me.Label11.Size = New System.Drawing.Size(176, 16)
            Me.Label11.TabIndex = 0
            Me.Label11.Text = "Select an opened map"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Label11, True)
            '
            'TaskPage3
            '
            Me.TaskPage3.Controls.Add(Me.ScrollPanel2)
            Me.TaskPage3.Location = New System.Drawing.Point(0, 0)
            Me.TaskPage3.Name = "TaskPage3"
            Me.TaskPage3.Size = New System.Drawing.Size(216, 345)
            Me.TaskPage3.TabIndex = 2
            Me.TaskPage3.Text = "Getting Started"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TaskPage3, True)
            '
            'ScrollPanel2
            '
            Me.ScrollPanel2.BackColor = System.Drawing.Color.Transparent
            Me.ScrollPanel2.Controls.Add(Me.PictureBox1)
            Me.ScrollPanel2.Controls.Add(Me.OfficePanel2)
            Me.ScrollPanel2.Dock = System.Windows.Forms.DockStyle.Fill
            Me.ScrollPanel2.Location = New System.Drawing.Point(0, 0)
            Me.ScrollPanel2.Name = "ScrollPanel2"
            Me.ScrollPanel2.Size = New System.Drawing.Size(216, 345)
            Me.ScrollPanel2.TabIndex = 0
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ScrollPanel2, True)
            '
            'PictureBox1
            '
            Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
            Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
            Me.PictureBox1.Location = New System.Drawing.Point(8, 16)
            Me.PictureBox1.Name = "PictureBox1"
            Me.PictureBox1.Size = New System.Drawing.Size(200, 120)
            Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.PictureBox1.TabIndex = 3
            Me.PictureBox1.TabStop = False
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PictureBox1, True)
            '
            'OfficePanel2
            '
            Me.OfficePanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.OfficePanel2.Controls.Add(Me.PictureBox7)
            Me.OfficePanel2.Controls.Add(Me.PictureBox6)
            Me.OfficePanel2.Controls.Add(Me.PictureBox5)
            Me.OfficePanel2.Controls.Add(Me.OwnerButton13)
            Me.OfficePanel2.Controls.Add(Me.LinkLabel3)
            Me.OfficePanel2.Controls.Add(Me.LinkLabel2)
            Me.OfficePanel2.Controls.Add(Me.LinkLabel1)
            Me.OfficePanel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.OfficePanel2.Location = New System.Drawing.Point(8, 136)
            Me.OfficePanel2.Name = "OfficePanel2"
            Me.OfficePanel2.Size = New System.Drawing.Size(208, 112)
            Me.OfficePanel2.TabIndex = 2
            Me.OfficePanel2.Title = "What would you like to do?"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OfficePanel2, True)
            '
            'PictureBox7
            '
            Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
            Me.PictureBox7.Location = New System.Drawing.Point(16, 84)
            Me.PictureBox7.Name = "PictureBox7"
            Me.PictureBox7.Size = New System.Drawing.Size(5, 5)
            Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.PictureBox7.TabIndex = 6
            Me.PictureBox7.TabStop = False
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PictureBox7, True)
            '
            'PictureBox6
            '
            Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
            Me.PictureBox6.Location = New System.Drawing.Point(16, 60)
            Me.PictureBox6.Name = "PictureBox6"
            Me.PictureBox6.Size = New System.Drawing.Size(5, 5)
            Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.PictureBox6.TabIndex = 5
            Me.PictureBox6.TabStop = False
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PictureBox6, True)
            '
            'PictureBox5
            '
            Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
            Me.PictureBox5.Location = New System.Drawing.Point(16, 36)
            Me.PictureBox5.Name = "PictureBox5"
            Me.PictureBox5.Size = New System.Drawing.Size(5, 5)
            Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.PictureBox5.TabIndex = 4
            Me.PictureBox5.TabStop = False
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PictureBox5, True)
            '
            'OwnerButton13
            '
            Me.OwnerButton13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.OwnerButton13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.OwnerButton13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.OwnerButton13.ForeColor = System.Drawing.Color.Blue
            Me.OwnerButton13.HighlightWhenPressed = True
            Me.OwnerButton13.Location = New System.Drawing.Point(120, 32)
            Me.OwnerButton13.Name = "OwnerButton13"
            Me.OwnerButton13.Pressed = False
            Me.OwnerButton13.Renderer = New TD.SandBar.Office2003Renderer
            Me.OwnerButton13.Size = New System.Drawing.Size(88, 16)
            Me.OwnerButton13.TabIndex = 3
            Me.OwnerButton13.Text = "Recent Files..."
            Me.OwnerButton13.UsesSandbar = True
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OwnerButton13, False)
            '
            'LinkLabel3
            '
            Me.LinkLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.LinkLabel3.Location = New System.Drawing.Point(32, 80)
            Me.LinkLabel3.Name = "LinkLabel3"
            Me.LinkLabel3.Size = New System.Drawing.Size(128, 16)
            Me.LinkLabel3.TabIndex = 2
            Me.LinkLabel3.TabStop = True
            Me.LinkLabel3.Text = "Make a Tag zip archive"
            '
            'LinkLabel2
            '
            Me.LinkLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.LinkLabel2.Location = New System.Drawing.Point(32, 56)
            Me.LinkLabel2.Name = "LinkLabel2"
            Me.LinkLabel2.Size = New System.Drawing.Size(88, 16)
            Me.LinkLabel2.TabIndex = 1
            Me.LinkLabel2.TabStop = True
            Me.LinkLabel2.Text = "Edit a String List"
            '
            'LinkLabel1
            '
            Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.LinkLabel1.Location = New System.Drawing.Point(32, 32)
            Me.LinkLabel1.Name = "LinkLabel1"
            Me.LinkLabel1.Size = New System.Drawing.Size(64, 16)
            Me.LinkLabel1.TabIndex = 0
            Me.LinkLabel1.TabStop = True
            Me.LinkLabel1.Text = "Open Map"
            '
            'TaskPage2
            '
            Me.TaskPage2.Controls.Add(Me.ScrollPanel1)
            Me.TaskPage2.Location = New System.Drawing.Point(0, 0)
            Me.TaskPage2.Name = "TaskPage2"
            Me.TaskPage2.Size = New System.Drawing.Size(216, 345)
            Me.TaskPage2.TabIndex = 1
            Me.TaskPage2.Text = "Tag Extraction Queue"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TaskPage2, False)
            '
            'ScrollPanel1
            '
            Me.ScrollPanel1.BackColor = System.Drawing.Color.Transparent
            Me.ScrollPanel1.Controls.Add(Me.Panel3)
            Me.ScrollPanel1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.ScrollPanel1.Location = New System.Drawing.Point(0, 0)
            Me.ScrollPanel1.Name = "ScrollPanel1"
            Me.ScrollPanel1.Size = New System.Drawing.Size(216, 345)
            Me.ScrollPanel1.TabIndex = 6
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ScrollPanel1, False)
            '
            'Panel3
            '
            Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.Panel3.Controls.Add(Me.ListBox1)
            Me.Panel3.Controls.Add(Me.OwnerButton12)
            Me.Panel3.Controls.Add(Me.OwnerButton11)
            Me.Panel3.Controls.Add(Me.OfficePanel1)
            Me.Panel3.Controls.Add(Me.OwnerButton10)
            Me.Panel3.Controls.Add(Me.OwnerButton9)
            Me.Panel3.Location = New System.Drawing.Point(0, 16)
            Me.Panel3.Name = "Panel3"
            Me.Panel3.Size = New System.Drawing.Size(217, 312)
            Me.Panel3.TabIndex = 6
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Panel3, True)
            '
            'ListBox1
            '
            Me.ListBox1.AllowDrop = True
            Me.ListBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.ListBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
            Me.ListBox1.IntegralHeight = False
            Me.ListBox1.ItemHeight = 16
            Me.ListBox1.Location = New System.Drawing.Point(8, 8)
            Me.ListBox1.Name = "ListBox1"
            Me.ListBox1.Size = New System.Drawing.Size(169, 112)
            Me.ListBox1.TabIndex = 3
            '
            'OwnerButton12
            '
            Me.OwnerButton12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.OwnerButton12.BackColor = System.Drawing.Color.Transparent
            Me.OwnerButton12.DrawBorder = True
            Me.OwnerButton12.Enabled = False
            Me.OwnerButton12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.OwnerButton12.Image = CType(resources.GetObject("OwnerButton12.Image"), System.Drawing.Image)
            Me.OwnerButton12.Location = New System.Drawing.Point(185, 40)
            Me.OwnerButton12.Name = "OwnerButton12"
            Me.OwnerButton12.Pressed = False
            Me.OwnerButton12.Renderer = New TD.SandBar.Office2003Renderer
            Me.OwnerButton12.Size = New System.Drawing.Size(24, 24)
            Me.OwnerButton12.TabIndex = 5
            Me.OwnerButton12.UsesSandbar = True
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OwnerButton12, False)
            '
            'OwnerButton11
            '
            Me.OwnerButton11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.OwnerButton11.BackColor = System.Drawing.Color.Transparent
            Me.OwnerButton11.DrawBorder = True
            Me.OwnerButton11.Enabled = False
            Me.OwnerButton11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.OwnerButton11.Image = CType(resources.GetObject("OwnerButton11.Image"), System.Drawing.Image)
            Me.OwnerButton11.Location = New System.Drawing.Point(185, 8)
            Me.OwnerButton11.Name = "OwnerButton11"
            Me.OwnerButton11.Pressed = False
            Me.OwnerButton11.Renderer = New TD.SandBar.Office2003Renderer
            Me.OwnerButton11.Size = New System.Drawing.Size(24, 24)
            Me.OwnerButton11.TabIndex = 4
            Me.OwnerButton11.UsesSandbar = True
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OwnerButton11, False)
            '
            'OfficePanel1
            '
            Me.OfficePanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.OfficePanel1.Controls.Add(Me.XpTextBox3)
            Me.OfficePanel1.Controls.Add(Me.Label14)
            Me.OfficePanel1.Controls.Add(Me.OwnerCheckbox1)
            Me.OfficePanel1.Controls.Add(Me.XpTextBox2)
            Me.OfficePanel1.Controls.Add(Me.Label9)
            Me.OfficePanel1.Controls.Add(Me.XpTextBox1)
            Me.OfficePanel1.Controls.Add(Me.Label8)
            Me.OfficePanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.OfficePanel1.Location = New System.Drawing.Point(8, 128)
            Me.OfficePanel1.Name = "OfficePanel1"
            Me.OfficePanel1.Size = New System.Drawing.Size(209, 144)
            Me.OfficePanel1.TabIndex = 2
            Me.OfficePanel1.Title = "Tag Extraction Properties"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OfficePanel1, False)
            '
            'XpTextBox3
            '
            Me.XpTextBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.XpTextBox3.BackColor = System.Drawing.SystemColors.Window
            Me.XpTextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.XpTextBox3.Location = New System.Drawing.Point(72, 56)
            Me.XpTextBox3.Name = "XpTextBox3"
            Me.XpTextBox3.ReadOnly = True
            Me.XpTextBox3.Size = New System.Drawing.Size(129, 20)
            Me.XpTextBox3.TabIndex = 6
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.XpTextBox3, False)
            '
            'Label14
            '
            Me.Label14.BackColor = System.Drawing.Color.Transparent
            Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label14.Location = New System.Drawing.Point(8, 56)
            Me.Label14.Name = "Label14"
            Me.Label14.Size = New System.Drawing.Size(64, 16)
            Me.Label14.TabIndex = 5
            Me.Label14.Text = "Tag Class"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Label14, True)
            '
            'OwnerCheckbox1
            '
            Me.OwnerCheckbox1.BackColor = System.Drawing.Color.Transparent
            Me.OwnerCheckbox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.OwnerCheckbox1.Location = New System.Drawing.Point(8, 120)
            Me.OwnerCheckbox1.Name = "OwnerCheckbox1"
            Me.OwnerCheckbox1.Size = New System.Drawing.Size(120, 16)
            Me.OwnerCheckbox1.TabIndex = 4
            Me.OwnerCheckbox1.Text = "Recursive Extract"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OwnerCheckbox1, False)
            '
            'XpTextBox2
            '
            Me.XpTextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.XpTextBox2.BackColor = System.Drawing.SystemColors.Window
            Me.XpTextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.XpTextBox2.Location = New System.Drawing.Point(72, 88)
            Me.XpTextBox2.Name = "XpTextBox2"
            Me.XpTextBox2.ReadOnly = True
            Me.XpTextBox2.Size = New System.Drawing.Size(129, 20)
            Me.XpTextBox2.TabIndex = 3
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.XpTextBox2, False)
            '
            'Label9
            '
            Me.Label9.BackColor = System.Drawing.Color.Transparent
            Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label9.Location = New System.Drawing.Point(8, 88)
            Me.Label9.Name = "Label9"
            Me.Label9.Size = New System.Drawing.Size(64, 16)
            Me.Label9.TabIndex = 2
            Me.Label9.Text = "From Map"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Label9, True)
            '
            'XpTextBox1
            '
            Me.XpTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.XpTextBox1.BackColor = System.Drawing.SystemColors.Window
            Me.XpTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.XpTextBox1.Location = New System.Drawing.Point(72, 24)
            Me.XpTextBox1.Name = "XpTextBox1"
            Me.XpTextBox1.ReadOnly = True
            Me.XpTextBox1.Size = New System.Drawing.Size(129, 20)
            Me.XpTextBox1.TabIndex = 1
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.XpTextBox1, False)
            '
            'Label8
            '
            Me.Label8.BackColor = System.Drawing.Color.Transparent
            Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label8.Location = New System.Drawing.Point(8, 24)
            Me.Label8.Name = "Label8"
            Me.Label8.Size = New System.Drawing.Size(64, 16)
            Me.Label8.TabIndex = 0
            Me.Label8.Text = "Tag Name"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Label8, True)
            '
            'OwnerButton10
            '
            Me.OwnerButton10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            Me.OwnerButton10.BackColor = System.Drawing.Color.Transparent
            Me.OwnerButton10.DrawBorder = True
            Me.OwnerButton10.Enabled = False
            Me.OwnerButton10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.OwnerButton10.Location = New System.Drawing.Point(112, 280)
            Me.OwnerButton10.Name = "OwnerButton10"
            Me.OwnerButton10.Pressed = False
            Me.OwnerButton10.Renderer = New TD.SandBar.Office2003Renderer
            Me.OwnerButton10.Size = New System.Drawing.Size(96, 23)
            Me.OwnerButton10.TabIndex = 1
            Me.OwnerButton10.Text = "Clear List"
            Me.OwnerButton10.UsesSandbar = True
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OwnerButton10, False)
            '
            'OwnerButton9
            '
            Me.OwnerButton9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            Me.OwnerButton9.BackColor = System.Drawing.Color.Transparent
            Me.OwnerButton9.DrawBorder = True
            Me.OwnerButton9.Enabled = False
            Me.OwnerButton9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.OwnerButton9.Location = New System.Drawing.Point(8, 280)
            Me.OwnerButton9.Name = "OwnerButton9"
            Me.OwnerButton9.Pressed = False
            Me.OwnerButton9.Renderer = New TD.SandBar.Office2003Renderer
            Me.OwnerButton9.Size = New System.Drawing.Size(96, 23)
            Me.OwnerButton9.TabIndex = 0
            Me.OwnerButton9.Text = "Start Extraction"
            Me.OwnerButton9.UsesSandbar = True
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OwnerButton9, False)
            '
            'topSandBarDock
            '
            Me.topSandBarDock.Controls.Add(Me.menuBar1)
            Me.topSandBarDock.Controls.Add(Me.toolBar2)
            Me.topSandBarDock.Controls.Add(Me.ContainerBar2)
            Me.topSandBarDock.Dock = System.Windows.Forms.DockStyle.Top
            Me.topSandBarDock.Guid = New System.Guid("404addf3-60c1-4e90-acd7-ea28ef973c06")
            Me.topSandBarDock.Location = New System.Drawing.Point(0, 0)
            Me.topSandBarDock.Manager = Me.sandBarManager1
            Me.topSandBarDock.Name = "topSandBarDock"
            Me.topSandBarDock.Size = New System.Drawing.Size(896, 170)
            Me.topSandBarDock.TabIndex = 29
            '
            'menuBar1
            '
            Me.menuBar1.Guid = New System.Guid("61fab341-77fa-480c-8e93-87c0ff540e8b")
            Me.menuBar1.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.FileMenu, Me.menuBarItem2, Me.menuBarItem3, Me.menuBarItem4, Me.menuBarItem5, Me.ContextMenuBarItem1})
            Me.menuBar1.Location = New System.Drawing.Point(2, 0)
            Me.menuBar1.Name = "menuBar1"
            Me.menuBar1.OwnerForm = Me
            Me.menuBar1.Size = New System.Drawing.Size(894, 24)
            Me.menuBar1.TabIndex = 0
            '
            'FileMenu
            '
            Me.FileMenu.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.menuButtonItem1, Me.menuButtonItem2, Me.menuButtonItem20, Me.menuButtonItem3, Me.RecentFileMenuList})
            Me.FileMenu.Text = "&File"
            '
            'RecentFileMenuList
            '
            Me.RecentFileMenuList.BeginGroup = True
            Me.RecentFileMenuList.Enabled = False
            Me.RecentFileMenuList.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.ClearRecentFileList})
            Me.RecentFileMenuList.Text = "Recent &Files"
            '
            'ClearRecentFileList
            '
            Me.ClearRecentFileList.BeginGroup = True
            Me.ClearRecentFileList.Text = "&Clear List"
            '
            'menuBarItem2
            '
            Me.menuBarItem2.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.menuButtonItem6, Me.menuItem10, Me.menuButtonItem5, Me.menuButtonItem27, Me.MenuButtonItem4})
            Me.menuBarItem2.Text = "&Tools"
            '
            'menuItem10
            '
            Me.menuItem10.Text = "&Reverse Tag Names"
            '
            'MenuButtonItem4
            '
            Me.MenuButtonItem4.BeginGroup = True
            Me.MenuButtonItem4.Text = "&Conversion Script Editor"
            '
            'menuBarItem3
            '
            Me.menuBarItem3.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.menuButtonItem21, Me.menuButtonItem25, Me.menuButtonItem26, Me.menuButtonItem32, Me.menuButtonItem33, Me.MenuButtonItem16, Me.MenuButtonItem14, Me.MenuButtonItem13, Me.MenuButtonItem15})
            Me.menuBarItem3.Text = "&View"
            '
            'menuButtonItem21
            '
            Me.menuButtonItem21.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.menuButtonItem22, Me.menuButtonItem23, Me.menuButtonItem24})
            Me.menuButtonItem21.Text = "&Theme"
            '
            'menuButtonItem22
            '
            Me.menuButtonItem22.Text = "Office &XP"
            '
            'menuButtonItem23
            '
            Me.menuButtonItem23.Checked = True
            Me.menuButtonItem23.Text = "&Office 2003"
            '
            'MenuButtonItem16
            '
            Me.MenuButtonItem16.BeginGroup = True
            Me.MenuButtonItem16.Checked = True
            Me.MenuButtonItem16.Text = "&Home"
            '
            'MenuButtonItem14
            '
            Me.MenuButtonItem14.Text = "T&ag Properties"
            '
            'MenuButtonItem13
            '
            Me.MenuButtonItem13.Text = "Tag &Extraction Queue"
            '
            'MenuButtonItem15
            '
            Me.MenuButtonItem15.BeginGroup = True
            Me.MenuButtonItem15.Text = "&Reset Layout"
            '
            'menuBarItem4
            '
            Me.menuBarItem4.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.MDIHorizontalAlign, Me.MDIVerticalAlign, Me.MDICascade, Me.MDIArrangeIcons})
            Me.menuBarItem4.MdiWindowList = True
            Me.menuBarItem4.ShowIconsOnMdiWindowList = True
            Me.menuBarItem4.Text = "&Window"
            '
            'MDIVerticalAlign
            '
            Me.MDIVerticalAlign.Text = "Tile &Vertically"
            '
            'MDICascade
            '
            Me.MDICascade.Text = "&Cascade"
            '
            'menuBarItem5
            '
            Me.menuBarItem5.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.menuButtonItem11, Me.menuButtonItem12})
            Me.menuBarItem5.Text = "&Help"
            '
            'menuButtonItem11
            '
            Me.menuButtonItem11.Text = "&Help Topics"
            '
            'menuButtonItem12
            '
            Me.menuButtonItem12.BeginGroup = True
            Me.menuButtonItem12.Text = "&About"
            '
            'ContextMenuBarItem1
            '
            Me.ContextMenuBarItem1.Enabled = False
            Me.ContextMenuBarItem1.Text = "(Context Menu - Recently Opened)"
            '
            'toolBar2
            '
            Me.toolBar2.DockLine = 1
            Me.toolBar2.Guid = New System.Guid("2a3a2b2f-644c-409a-b7ef-85101834b36a")
            Me.toolBar2.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.buttonItem9, Me.buttonItem7, Me.buttonItem6, Me.buttonItem10, Me.buttonItem8})
            Me.toolBar2.Location = New System.Drawing.Point(2, 24)
            Me.toolBar2.Name = "toolBar2"
            Me.toolBar2.Size = New System.Drawing.Size(153, 26)
            Me.toolBar2.TabIndex = 3
            Me.toolBar2.Text = "Toolbar"
            '
            'buttonItem9
            '
            Me.buttonItem9.Image = CType(resources.GetObject("buttonItem9.Image"), System.Drawing.Image)
            Me.buttonItem9.ToolTipText = "Open Map"
            '
            'buttonItem10
            '
            Me.buttonItem10.Image = CType(resources.GetObject("buttonItem10.Image"), System.Drawing.Image)
            Me.buttonItem10.ToolTipText = "Delete Tag List"
            '
            'ContainerBar2
            '
            Me.ContainerBar2.AllowVerticalDock = False
            Me.ContainerBar2.Controls.Add(Me.ContainerBarClientPanel2)
            Me.ContainerBar2.DockLine = 2
            Me.ContainerBar2.Flow = TD.SandBar.ToolBarLayout.Horizontal
            Me.ContainerBar2.Guid = New System.Guid("03b2ee07-cead-4f29-92ea-5581f6e3d4e6")
            Me.ContainerBar2.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.ButtonItem4, Me.ButtonItem5})
            Me.ContainerBar2.Location = New System.Drawing.Point(2, 50)
            Me.ContainerBar2.MinimumSize = New System.Drawing.Size(200, 120)
            Me.ContainerBar2.Name = "ContainerBar2"
            Me.ContainerBar2.Size = New System.Drawing.Size(894, 120)
            Me.ContainerBar2.TabIndex = 4
            Me.ContainerBar2.Text = "Map Properties"
            '
            'ContainerBarClientPanel2
            '
            Me.ContainerBarClientPanel2.AutoScroll = True
            Me.ContainerBarClientPanel2.AutoScrollMinSize = New System.Drawing.Size(200, 60)
            Me.ContainerBarClientPanel2.Controls.Add(Me.panel2)
            Me.ContainerBarClientPanel2.Controls.Add(Me.panel1)
            Me.ContainerBarClientPanel2.Location = New System.Drawing.Point(2, 47)
            Me.ContainerBarClientPanel2.Name = "ContainerBarClientPanel2"
            Me.ContainerBarClientPanel2.Size = New System.Drawing.Size(890, 71)
            Me.ContainerBarClientPanel2.TabIndex = 0
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ContainerBarClientPanel2, True)
            '
            'panel2
            '
            Me.panel2.BackColor = System.Drawing.Color.Transparent
            Me.panel2.Controls.Add(Me.textBox1)
            Me.panel2.Controls.Add(Me.label2)
            Me.panel2.Controls.Add(Me.label1)
            Me.panel2.Controls.Add(Me.textBox2)
            Me.panel2.Dock = System.Windows.Forms.DockStyle.Fill
            Me.panel2.Location = New System.Drawing.Point(0, 0)
            Me.panel2.Name = "panel2"
            Me.panel2.Size = New System.Drawing.Size(890, 71)
            Me.panel2.TabIndex = 31
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.panel2, False)
            '
            'textBox1
            '
            Me.textBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.textBox1.BackColor = System.Drawing.SystemColors.Window
            Me.textBox1.Location = New System.Drawing.Point(88, 8)
            Me.textBox1.Name = "textBox1"
            Me.textBox1.ReadOnly = True
            Me.textBox1.Size = New System.Drawing.Size(794, 20)
            Me.textBox1.TabIndex = 28
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.textBox1, False)
            '
            'label2
            '
            Me.label2.BackColor = System.Drawing.Color.Transparent
            Me.label2.Location = New System.Drawing.Point(8, 40)
            Me.label2.Name = "label2"
            Me.label2.Size = New System.Drawing.Size(80, 16)
            Me.label2.TabIndex = 27
            Me.label2.Text = "Build Version:"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.label2, True)
            '
            'label1
            '
            Me.label1.BackColor = System.Drawing.Color.Transparent
            Me.label1.Location = New System.Drawing.Point(8, 8)
            Me.label1.Name = "label1"
            Me.label1.Size = New System.Drawing.Size(72, 16)
            Me.label1.TabIndex = 26
            Me.label1.Text = "Map Name:"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.label1, True)
            '
            'textBox2
            '
            Me.textBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.textBox2.BackColor = System.Drawing.SystemColors.Window
            Me.textBox2.Location = New System.Drawing.Point(88, 40)
            Me.textBox2.Name = "textBox2"
            Me.textBox2.ReadOnly = True
            Me.textBox2.Size = New System.Drawing.Size(794, 20)
            Me.textBox2.TabIndex = 25
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.textBox2, False)
            '
            'panel1
            '
            Me.panel1.BackColor = System.Drawing.Color.Transparent
            Me.panel1.Controls.Add(Me.OwnerButton8)
            Me.panel1.Controls.Add(Me.OwnerButton7)
            Me.panel1.Controls.Add(Me.OwnerButton6)
            Me.panel1.Controls.Add(Me.OwnerButton3)
            Me.panel1.Controls.Add(Me.textBox5)
            Me.panel1.Controls.Add(Me.label6)
            Me.panel1.Controls.Add(Me.textBox4)
            Me.panel1.Controls.Add(Me.textBox3)
            Me.panel1.Controls.Add(Me.label5)
            Me.panel1.Controls.Add(Me.label4)
            Me.panel1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.panel1.Location = New System.Drawing.Point(0, 0)
            Me.panel1.Name = "panel1"
            Me.panel1.Size = New System.Drawing.Size(890, 71)
            Me.panel1.TabIndex = 30
            Me.panel1.Visible = False
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.panel1, False)
            '
            'OwnerButton8
            '
            Me.OwnerButton8.Anchor = System.Windows.Forms.AnchorStyles.Right
            Me.OwnerButton8.BackColor = System.Drawing.Color.Transparent
            Me.OwnerButton8.DrawBorder = True
            Me.OwnerButton8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.OwnerButton8.Location = New System.Drawing.Point(808, 40)
            Me.OwnerButton8.Name = "OwnerButton8"
            Me.OwnerButton8.Pressed = False
            Me.OwnerButton8.Renderer = New TD.SandBar.Office2003Renderer
            Me.OwnerButton8.Size = New System.Drawing.Size(72, 20)
            Me.OwnerButton8.TabIndex = 44
            Me.OwnerButton8.Text = "- Magic"
            Me.OwnerButton8.UsesSandbar = True
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OwnerButton8, False)
            '
            'OwnerButton7
            '
            Me.OwnerButton7.Anchor = System.Windows.Forms.AnchorStyles.Right
            Me.OwnerButton7.BackColor = System.Drawing.Color.Transparent
            Me.OwnerButton7.DrawBorder = True
            Me.OwnerButton7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.OwnerButton7.Location = New System.Drawing.Point(720, 40)
            Me.OwnerButton7.Name = "OwnerButton7"
            Me.OwnerButton7.Pressed = False
            Me.OwnerButton7.Renderer = New TD.SandBar.Office2003Renderer
            Me.OwnerButton7.Size = New System.Drawing.Size(72, 20)
            Me.OwnerButton7.TabIndex = 43
            Me.OwnerButton7.Text = "+ Magic"
            Me.OwnerButton7.UsesSandbar = True
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OwnerButton7, False)
            '
            'OwnerButton6
            '
            Me.OwnerButton6.Anchor = System.Windows.Forms.AnchorStyles.Right
            Me.OwnerButton6.BackColor = System.Drawing.Color.Transparent
            Me.OwnerButton6.DrawBorder = True
            Me.OwnerButton6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.OwnerButton6.Image = CType(resources.GetObject("OwnerButton6.Image"), System.Drawing.Image)
            Me.OwnerButton6.Location = New System.Drawing.Point(858, 8)
            Me.OwnerButton6.Name = "OwnerButton6"
            Me.OwnerButton6.Pressed = False
            Me.OwnerButton6.Renderer = New TD.SandBar.Office2003Renderer
            Me.OwnerButton6.Size = New System.Drawing.Size(20, 20)
            Me.OwnerButton6.TabIndex = 42
            Me.OwnerButton6.UsesSandbar = True
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OwnerButton6, False)
            '
            'OwnerButton3
            '
            Me.OwnerButton3.Anchor = System.Windows.Forms.AnchorStyles.Right
            Me.OwnerButton3.BackColor = System.Drawing.Color.Transparent
            Me.OwnerButton3.DrawBorder = True
            Me.OwnerButton3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.OwnerButton3.Image = CType(resources.GetObject("OwnerButton3.Image"), System.Drawing.Image)
            Me.OwnerButton3.Location = New System.Drawing.Point(674, 40)
            Me.OwnerButton3.Name = "OwnerButton3"
            Me.OwnerButton3.Pressed = False
            Me.OwnerButton3.Renderer = New TD.SandBar.Office2003Renderer
            Me.OwnerButton3.Size = New System.Drawing.Size(20, 20)
            Me.OwnerButton3.TabIndex = 41
            Me.OwnerButton3.UsesSandbar = True
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OwnerButton3, False)
            '
            'textBox5
            '
            Me.textBox5.Anchor = System.Windows.Forms.AnchorStyles.Right
            Me.textBox5.BackColor = System.Drawing.SystemColors.Window
            Me.textBox5.Location = New System.Drawing.Point(762, 8)
            Me.textBox5.Name = "textBox5"
            Me.textBox5.ReadOnly = True
            Me.textBox5.Size = New System.Drawing.Size(96, 20)
            Me.textBox5.TabIndex = 40
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.textBox5, False)
            '
            'label6
            '
            Me.label6.Anchor = System.Windows.Forms.AnchorStyles.Right
            Me.label6.BackColor = System.Drawing.Color.Transparent
            Me.label6.Location = New System.Drawing.Point(714, 8)
            Me.label6.Name = "label6"
            Me.label6.Size = New System.Drawing.Size(34, 16)
            Me.label6.TabIndex = 39
            Me.label6.Text = "Magic:"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.label6, True)
            '
            'textBox4
            '
            Me.textBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.textBox4.BackColor = System.Drawing.SystemColors.Window
            Me.textBox4.Location = New System.Drawing.Point(104, 40)
            Me.textBox4.Name = "textBox4"
            Me.textBox4.ReadOnly = True
            Me.textBox4.Size = New System.Drawing.Size(570, 20)
            Me.textBox4.TabIndex = 38
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.textBox4, False)
            '
            'textBox3
            '
            Me.textBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.textBox3.BackColor = System.Drawing.SystemColors.Window
            Me.textBox3.Location = New System.Drawing.Point(104, 8)
            Me.textBox3.Name = "textBox3"
            Me.textBox3.Size = New System.Drawing.Size(594, 20)
            Me.textBox3.TabIndex = 37
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.textBox3, False)
            '
            'label5
            '
            Me.label5.Anchor = System.Windows.Forms.AnchorStyles.Left
            Me.label5.BackColor = System.Drawing.Color.Transparent
            Me.label5.Location = New System.Drawing.Point(8, 40)
            Me.label5.Name = "label5"
            Me.label5.Size = New System.Drawing.Size(76, 16)
            Me.label5.TabIndex = 36
            Me.label5.Text = "New Offset:"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.label5, True)
            '
            'label4
            '
            Me.label4.Anchor = System.Windows.Forms.AnchorStyles.Left
            Me.label4.BackColor = System.Drawing.Color.Transparent
            Me.label4.Location = New System.Drawing.Point(8, 8)
            Me.label4.Name = "label4"
            Me.label4.Size = New System.Drawing.Size(92, 16)
            Me.label4.TabIndex = 35
            Me.label4.Text = "Offset (Original):"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.label4, True)
            '
            'ButtonItem4
            '
            Me.ButtonItem4.Checked = True
            Me.ButtonItem4.Text = "Properties"
            '
            'ButtonItem5
            '
            Me.ButtonItem5.BeginGroup = True
            Me.ButtonItem5.Text = "Utilities"
            '
            'saveFileDialog1
            '
            Me.saveFileDialog1.Filter = "All Files (*.*)|*.*"
            '
            'label7
            '
            Me.label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            Me.label7.BackColor = System.Drawing.SystemColors.Control
            Me.label7.Location = New System.Drawing.Point(2, 4)
            Me.label7.Name = "label7"
            Me.label7.Size = New System.Drawing.Size(112, 16)
            Me.label7.TabIndex = 35
            Me.label7.Text = "Ready"
            Me.VisualStyleProvider1.SetVisualStyleSupport(Me.label7, True)
            '
            'openFileDialog1
            '
            Me.openFileDialog1.Filter = "Map Files (*.map)|*.map"
            Me.openFileDialog1.Multiselect = True
            '
            'XpStatusPanel1
            '
            Me.XpStatusPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.XpStatusPanel1.Controls.Add(Me.label7)
            Me.XpStatusPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
            Me.XpStatusPanel1.Location = New System.Drawing.Point(0, 584)
            Me.XpStatusPanel1.Name = "XpStatusPanel1"
            Me.XpStatusPanel1.Size = New System.Drawing.Size(896, 22)
            Me.XpStatusPanel1.TabIndex = 39
            Me.XpStatusPanel1.UseTheme = True
            '
            'MenuButtonItem17
            '
            Me.MenuButtonItem17.Text = "Single"
            '
            'MenuButtonItem18
            '
            Me.MenuButtonItem18.Text = "Recursive"
            '
            'MainForm
            '
            Me.AllowDrop = True
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            Me.BackColor = System.Drawing.SystemColors.Control
            Me.ClientSize = New System.Drawing.Size(896, 606)
            Me.Controls.Add(Me.leftSandBarDock)
            Me.Controls.Add(Me.rightSandBarDock)
            Me.Controls.Add(Me.bottomSandBarDock)
            Me.Controls.Add(Me.topSandBarDock)
            Me.Controls.Add(Me.XpStatusPanel1)
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.IsMdiContainer = True
            Me.MinimumSize = New System.Drawing.Size(368, 360)
            Me.Name = "MainForm"
            Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Halo Tag Converter"
            Me.bottomSandBarDock.ResumeLayout(False)
            Me.leftSandBarDock.ResumeLayout(False)
            Me.ContainerBar1.ResumeLayout(False)
            CType(Me.TaskPaneClientPanel1, System.ComponentModel.ISupportInitialize).EndInit()
            Me.TaskPaneClientPanel1.ResumeLayout(False)
            Me.TaskPage1.ResumeLayout(False)
            Me.Panel5.ResumeLayout(False)
            Me.label3.ResumeLayout(False)
            Me.OfficePanel3.ResumeLayout(False)
            Me.TaskPage3.ResumeLayout(False)
            Me.ScrollPanel2.ResumeLayout(False)
            Me.OfficePanel2.ResumeLayout(False)
            Me.TaskPage2.ResumeLayout(False)
            Me.ScrollPanel1.ResumeLayout(False)
            Me.Panel3.ResumeLayout(False)
            Me.OfficePanel1.ResumeLayout(False)
            Me.topSandBarDock.ResumeLayout(False)
            Me.ContainerBar2.ResumeLayout(False)
            Me.ContainerBarClientPanel2.ResumeLayout(False)
            Me.panel2.ResumeLayout(False)
            Me.panel1.ResumeLayout(False)
            Me.XpStatusPanel1.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub

#End Region

    End Class

End Namespace
