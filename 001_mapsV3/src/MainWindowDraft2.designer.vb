Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainWindow
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mapsV3.MainWindow))
        Me.MainMenu = New System.Windows.Forms.MenuStrip
        Me.mFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mf_Open = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mf_Exit = New System.Windows.Forms.ToolStripMenuItem
        Me.mView = New System.Windows.Forms.ToolStripMenuItem
        Me.mv_Toolbar = New System.Windows.Forms.ToolStripMenuItem
        Me.mActions = New System.Windows.Forms.ToolStripMenuItem
        Me.ma_Import = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.ma_Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.ma_Check = New System.Windows.Forms.ToolStripMenuItem
        Me.ma_Uncheck = New System.Windows.Forms.ToolStripMenuItem
        Me.mHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mh_About = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.mh_CheckLocations = New System.Windows.Forms.ToolStripMenuItem
        Me.MainToolbar = New System.Windows.Forms.ToolStrip
        Me.tbn_Open = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tbn_Check = New System.Windows.Forms.ToolStripButton
        Me.tbn_Uncheck = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tbn_Import = New System.Windows.Forms.ToolStripButton
        Me.tbn_Delete = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.lbl_HaloCE = New System.Windows.Forms.ToolStripLabel
        Me.tb_HaloArgs = New System.Windows.Forms.ToolStripComboBox
        Me.tbn_RunHalo = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tbn_Help = New System.Windows.Forms.ToolStripButton
        Me.tab_Halo = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lbl_Active = New System.Windows.Forms.Label
        Me.But_SetInactive = New System.Windows.Forms.Button
        Me.lsv_Active = New System.Windows.Forms.ListView
        Me.col_Act_Name = New System.Windows.Forms.ColumnHeader
        Me.col_Act_Size = New System.Windows.Forms.ColumnHeader
        Me.col_Act_Location = New System.Windows.Forms.ColumnHeader
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lbl_Inactive = New System.Windows.Forms.Label
        Me.But_SetActive = New System.Windows.Forms.Button
        Me.lsv_Inactive = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.MainStatusbar = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tbs_Prog = New System.Windows.Forms.ToolStripProgressBar
        Me.lbl_Status = New System.Windows.Forms.ToolStripStatusLabel
        Me.MainMenu.SuspendLayout()
        Me.MainToolbar.SuspendLayout()
        Me.tab_Halo.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.MainStatusbar.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mFile, Me.mView, Me.mActions, Me.mHelp})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.Size = New System.Drawing.Size(617, 24)
        Me.MainMenu.TabIndex = 4
        Me.MainMenu.Text = "MainMenu"
        '
        'mFile
        '
        Me.mFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mf_Open, Me.ToolStripMenuItem1, Me.mf_Exit})
        Me.mFile.Name = "mFile"
        Me.mFile.Size = New System.Drawing.Size(35, 20)
        Me.mFile.Text = "&File"
        '
        'mf_Open
        '
        Me.mf_Open.Image = CType(resources.GetObject("mf_Open.Image"), System.Drawing.Image)
        Me.mf_Open.Name = "mf_Open"
        Me.mf_Open.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mf_Open.Size = New System.Drawing.Size(200, 22)
        Me.mf_Open.Text = "&Open CE Folder"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(197, 6)
        '
        'mf_Exit
        '
        Me.mf_Exit.Name = "mf_Exit"
        Me.mf_Exit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.mf_Exit.Size = New System.Drawing.Size(200, 22)
        Me.mf_Exit.Text = "E&xit"
        '
        'mView
        '
        Me.mView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mv_Toolbar})
        Me.mView.Name = "mView"
        Me.mView.Size = New System.Drawing.Size(41, 20)
        Me.mView.Text = "&View"
        '
        'mv_Toolbar
        '
        Me.mv_Toolbar.Checked = True
        Me.mv_Toolbar.CheckOnClick = True
        Me.mv_Toolbar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mv_Toolbar.Name = "mv_Toolbar"
        Me.mv_Toolbar.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.mv_Toolbar.Size = New System.Drawing.Size(159, 22)
        Me.mv_Toolbar.Text = "&Toolbar"
        '
        'mActions
        '
        Me.mActions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ma_Import, Me.ToolStripMenuItem2, Me.ma_Delete, Me.ToolStripMenuItem3, Me.ma_Check, Me.ma_Uncheck})
        Me.mActions.Name = "mActions"
        Me.mActions.Size = New System.Drawing.Size(101, 20)
        Me.mActions.Text = "&Halo Map Actions"
        '
        'ma_Import
        '
        Me.ma_Import.Image = CType(resources.GetObject("ma_Import.Image"), System.Drawing.Image)
        Me.ma_Import.Name = "ma_Import"
        Me.ma_Import.ShortcutKeys = System.Windows.Forms.Keys.Insert
        Me.ma_Import.Size = New System.Drawing.Size(210, 22)
        Me.ma_Import.Text = "&Import New Maps"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(207, 6)
        '
        'ma_Delete
        '
        Me.ma_Delete.Image = CType(resources.GetObject("ma_Delete.Image"), System.Drawing.Image)
        Me.ma_Delete.Name = "ma_Delete"
        Me.ma_Delete.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.ma_Delete.Size = New System.Drawing.Size(210, 22)
        Me.ma_Delete.Text = "&Delete Checked Maps"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(207, 6)
        '
        'ma_Check
        '
        Me.ma_Check.Image = CType(resources.GetObject("ma_Check.Image"), System.Drawing.Image)
        Me.ma_Check.Name = "ma_Check"
        Me.ma_Check.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.ma_Check.Size = New System.Drawing.Size(210, 22)
        Me.ma_Check.Text = "&Check All"
        '
        'ma_Uncheck
        '
        Me.ma_Uncheck.Image = CType(resources.GetObject("ma_Uncheck.Image"), System.Drawing.Image)
        Me.ma_Uncheck.Name = "ma_Uncheck"
        Me.ma_Uncheck.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
                    Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.ma_Uncheck.Size = New System.Drawing.Size(210, 22)
        Me.ma_Uncheck.Text = "&Uncheck All"
        '
        'mHelp
        '
        Me.mHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mh_About, Me.ToolStripMenuItem4, Me.mh_CheckLocations})
        Me.mHelp.Name = "mHelp"
        Me.mHelp.Size = New System.Drawing.Size(40, 20)
        Me.mHelp.Text = "&Help"
        '
        'mh_About
        '
        Me.mh_About.Image = CType(resources.GetObject("mh_About.Image"), System.Drawing.Image)
        Me.mh_About.Name = "mh_About"
        Me.mh_About.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mh_About.Size = New System.Drawing.Size(216, 22)
        Me.mh_About.Text = "&About"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(213, 6)
        '
        'mh_CheckLocations
        '
        Me.mh_CheckLocations.Name = "mh_CheckLocations"
        Me.mh_CheckLocations.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mh_CheckLocations.Size = New System.Drawing.Size(216, 22)
        Me.mh_CheckLocations.Text = "&Check File Locations"
        '
        'MainToolbar
        '
        Me.MainToolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbn_Open, Me.ToolStripSeparator1, Me.tbn_Check, Me.tbn_Uncheck, Me.ToolStripSeparator2, Me.tbn_Import, Me.tbn_Delete, Me.ToolStripSeparator3, Me.lbl_HaloCE, Me.tb_HaloArgs, Me.tbn_RunHalo, Me.ToolStripSeparator4, Me.tbn_Help})
        Me.MainToolbar.Location = New System.Drawing.Point(0, 24)
        Me.MainToolbar.Name = "MainToolbar"
        Me.MainToolbar.Size = New System.Drawing.Size(617, 25)
        Me.MainToolbar.TabIndex = 5
        '
        'tbn_Open
        '
        Me.tbn_Open.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbn_Open.Image = CType(resources.GetObject("tbn_Open.Image"), System.Drawing.Image)
        Me.tbn_Open.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbn_Open.Name = "tbn_Open"
        Me.tbn_Open.Size = New System.Drawing.Size(23, 22)
        Me.tbn_Open.Text = "&Open CE Folder"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tbn_Check
        '
        Me.tbn_Check.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbn_Check.Image = CType(resources.GetObject("tbn_Check.Image"), System.Drawing.Image)
        Me.tbn_Check.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbn_Check.Name = "tbn_Check"
        Me.tbn_Check.Size = New System.Drawing.Size(23, 22)
        Me.tbn_Check.Text = "&Check All"
        '
        'tbn_Uncheck
        '
        Me.tbn_Uncheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbn_Uncheck.Image = CType(resources.GetObject("tbn_Uncheck.Image"), System.Drawing.Image)
        Me.tbn_Uncheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbn_Uncheck.Name = "tbn_Uncheck"
        Me.tbn_Uncheck.Size = New System.Drawing.Size(23, 22)
        Me.tbn_Uncheck.Text = "&Uncheck All"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tbn_Import
        '
        Me.tbn_Import.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbn_Import.Image = CType(resources.GetObject("tbn_Import.Image"), System.Drawing.Image)
        Me.tbn_Import.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbn_Import.Name = "tbn_Import"
        Me.tbn_Import.Size = New System.Drawing.Size(23, 22)
        Me.tbn_Import.Text = "&Import Maps"
        '
        'tbn_Delete
        '
        Me.tbn_Delete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbn_Delete.Image = CType(resources.GetObject("tbn_Delete.Image"), System.Drawing.Image)
        Me.tbn_Delete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbn_Delete.Name = "tbn_Delete"
        Me.tbn_Delete.Size = New System.Drawing.Size(23, 22)
        Me.tbn_Delete.Text = "&Delete Maps"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'lbl_HaloCE
        '
        Me.lbl_HaloCE.Name = "lbl_HaloCE"
        Me.lbl_HaloCE.Size = New System.Drawing.Size(99, 22)
        Me.lbl_HaloCE.Text = "&Halo CE Commands"
        '
        'tb_HaloArgs
        '
        Me.tb_HaloArgs.AutoCompleteCustomSource.AddRange(New String() {"-console -devmode", "-console -devmode -screenshot", "-window -vidmode 600,800,30", "-ip 127.0.0.1 -port 2302 -cport 2303", "-screenshot", "", "-nosound", "-novideo", "-nojoystick", "-nogamma", "-useff", "-use11", "-use14", "-use20", "-safemode", " ", "-window", "-width640", "-vidmode 600,800,30", "-adapter 1", " ", "-port 2302", "-cport 2303", "-ip 127.0.0.1", "", "-screenshot", "", "-console", "-devmode", "-?"})
        Me.tb_HaloArgs.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tb_HaloArgs.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.tb_HaloArgs.Items.AddRange(New Object() {"-console -devmode", "-console -devmode -screenshot", "-window -vidmode 600,800,30", "-ip 127.0.0.1 -port 2302 -cport 2303", "-screenshot", "", "-nosound", "-novideo", "-nojoystick", "-nogamma", "-useff", "-use11", "-use14", "-use20", "-safemode", " ", "-window", "-width640", "-vidmode 600,800,30", "-adapter 1", " ", "-port 2302", "-cport 2303", "-ip 127.0.0.1", "", "-screenshot", "", "-console", "-devmode", "-?"})
        Me.tb_HaloArgs.Name = "tb_HaloArgs"
        Me.tb_HaloArgs.Size = New System.Drawing.Size(175, 25)
        '
        'tbn_RunHalo
        '
        Me.tbn_RunHalo.Image = CType(resources.GetObject("tbn_RunHalo.Image"), System.Drawing.Image)
        Me.tbn_RunHalo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbn_RunHalo.Name = "tbn_RunHalo"
        Me.tbn_RunHalo.Size = New System.Drawing.Size(70, 22)
        Me.tbn_RunHalo.Text = "&Run Halo"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'tbn_Help
        '
        Me.tbn_Help.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbn_Help.Image = CType(resources.GetObject("tbn_Help.Image"), System.Drawing.Image)
        Me.tbn_Help.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbn_Help.Name = "tbn_Help"
        Me.tbn_Help.Size = New System.Drawing.Size(23, 22)
        Me.tbn_Help.Text = "&Help"
        '
        'tab_Halo
        '
        Me.tab_Halo.Controls.Add(Me.TabPage1)
        Me.tab_Halo.Controls.Add(Me.TabPage2)
        Me.tab_Halo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Halo.Location = New System.Drawing.Point(0, 49)
        Me.tab_Halo.Name = "tab_Halo"
        Me.tab_Halo.SelectedIndex = 0
        Me.tab_Halo.Size = New System.Drawing.Size(617, 295)
        Me.tab_Halo.TabIndex = 6
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lbl_Active)
        Me.TabPage1.Controls.Add(Me.But_SetInactive)
        Me.TabPage1.Controls.Add(Me.lsv_Active)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(609, 269)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Active Maps"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lbl_Active
        '
        Me.lbl_Active.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_Active.AutoSize = True
        Me.lbl_Active.Location = New System.Drawing.Point(8, 245)
        Me.lbl_Active.Name = "lbl_Active"
        Me.lbl_Active.Size = New System.Drawing.Size(105, 13)
        Me.lbl_Active.TabIndex = 2
        Me.lbl_Active.Text = "Total Active Maps: 0"
        '
        'But_SetInactive
        '
        Me.But_SetInactive.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.But_SetInactive.Location = New System.Drawing.Point(476, 240)
        Me.But_SetInactive.Name = "But_SetInactive"
        Me.But_SetInactive.Size = New System.Drawing.Size(125, 23)
        Me.But_SetInactive.TabIndex = 1
        Me.But_SetInactive.Text = "Set Checked Inactive"
        Me.But_SetInactive.UseVisualStyleBackColor = True
        '
        'lsv_Active
        '
        Me.lsv_Active.AllowDrop = True
        Me.lsv_Active.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsv_Active.CheckBoxes = True
        Me.lsv_Active.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_Act_Name, Me.col_Act_Size, Me.col_Act_Location})
        Me.lsv_Active.FullRowSelect = True
        Me.lsv_Active.GridLines = True
        Me.lsv_Active.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lsv_Active.Location = New System.Drawing.Point(6, 6)
        Me.lsv_Active.MultiSelect = False
        Me.lsv_Active.Name = "lsv_Active"
        Me.lsv_Active.Size = New System.Drawing.Size(595, 228)
        Me.lsv_Active.TabIndex = 0
        Me.lsv_Active.UseCompatibleStateImageBehavior = False
        Me.lsv_Active.View = System.Windows.Forms.View.Details
        '
        'col_Act_Name
        '
        Me.col_Act_Name.Text = "Map Name"
        Me.col_Act_Name.Width = 150
        '
        'col_Act_Size
        '
        Me.col_Act_Size.Text = "Map Size"
        Me.col_Act_Size.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.col_Act_Size.Width = 120
        '
        'col_Act_Location
        '
        Me.col_Act_Location.Text = "Map Location"
        Me.col_Act_Location.Width = 300
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lbl_Inactive)
        Me.TabPage2.Controls.Add(Me.But_SetActive)
        Me.TabPage2.Controls.Add(Me.lsv_Inactive)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(609, 269)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Inactive Maps"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lbl_Inactive
        '
        Me.lbl_Inactive.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_Inactive.AutoSize = True
        Me.lbl_Inactive.Location = New System.Drawing.Point(8, 245)
        Me.lbl_Inactive.Name = "lbl_Inactive"
        Me.lbl_Inactive.Size = New System.Drawing.Size(113, 13)
        Me.lbl_Inactive.TabIndex = 5
        Me.lbl_Inactive.Text = "Total Inactive Maps: 0"
        '
        'But_SetActive
        '
        Me.But_SetActive.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.But_SetActive.Location = New System.Drawing.Point(476, 240)
        Me.But_SetActive.Name = "But_SetActive"
        Me.But_SetActive.Size = New System.Drawing.Size(125, 23)
        Me.But_SetActive.TabIndex = 4
        Me.But_SetActive.Text = "Set Checked Active"
        Me.But_SetActive.UseVisualStyleBackColor = True
        '
        'lsv_Inactive
        '
        Me.lsv_Inactive.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsv_Inactive.CheckBoxes = True
        Me.lsv_Inactive.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lsv_Inactive.FullRowSelect = True
        Me.lsv_Inactive.GridLines = True
        Me.lsv_Inactive.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lsv_Inactive.Location = New System.Drawing.Point(6, 6)
        Me.lsv_Inactive.MultiSelect = False
        Me.lsv_Inactive.Name = "lsv_Inactive"
        Me.lsv_Inactive.Size = New System.Drawing.Size(595, 228)
        Me.lsv_Inactive.TabIndex = 3
        Me.lsv_Inactive.UseCompatibleStateImageBehavior = False
        Me.lsv_Inactive.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Map Name"
        Me.ColumnHeader1.Width = 150
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Map Size"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 120
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Map Location"
        Me.ColumnHeader3.Width = 300
        '
        'MainStatusbar
        '
        Me.MainStatusbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.tbs_Prog, Me.lbl_Status})
        Me.MainStatusbar.Location = New System.Drawing.Point(0, 344)
        Me.MainStatusbar.Name = "MainStatusbar"
        Me.MainStatusbar.Size = New System.Drawing.Size(617, 22)
        Me.MainStatusbar.TabIndex = 7
        Me.MainStatusbar.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(114, 17)
        Me.ToolStripStatusLabel1.Text = "HaloCE Maps Manager"
        '
        'tbs_Prog
        '
        Me.tbs_Prog.Name = "tbs_Prog"
        Me.tbs_Prog.Size = New System.Drawing.Size(150, 16)
        '
        'lbl_Status
        '
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(85, 17)
        Me.lbl_Status.Text = "Status: Sleeping"
        '
        'MainWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(617, 366)
        Me.Controls.Add(Me.tab_Halo)
        Me.Controls.Add(Me.MainToolbar)
        Me.Controls.Add(Me.MainMenu)
        Me.Controls.Add(Me.MainStatusbar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MainWindow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HaloCE Maps Manager V3"
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.MainToolbar.ResumeLayout(False)
        Me.MainToolbar.PerformLayout()
        Me.tab_Halo.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.MainStatusbar.ResumeLayout(False)
        Me.MainStatusbar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mf_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mf_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mv_Toolbar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mActions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ma_Import As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ma_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ma_Check As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ma_Uncheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mh_About As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainToolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents tbn_Open As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbn_Check As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbn_Uncheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbn_Import As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbn_Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lbl_HaloCE As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tb_HaloArgs As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tbn_RunHalo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbn_Help As System.Windows.Forms.ToolStripButton
    Friend WithEvents tab_Halo As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lbl_Active As System.Windows.Forms.Label
    Friend WithEvents But_SetInactive As System.Windows.Forms.Button
    Friend WithEvents lsv_Active As System.Windows.Forms.ListView
    Friend WithEvents col_Act_Name As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_Act_Size As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_Act_Location As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lbl_Inactive As System.Windows.Forms.Label
    Friend WithEvents But_SetActive As System.Windows.Forms.Button
    Friend WithEvents lsv_Inactive As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MainStatusbar As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mh_CheckLocations As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tbs_Prog As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lbl_Status As System.Windows.Forms.ToolStripStatusLabel

End Class
