namespace HaloMapsManager {
    partial class mainWindow {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(mainWindow));
            this.mainMenu = new System.Windows.Forms.MenuStrip();
            this.mnu100_File = new System.Windows.Forms.ToolStripMenuItem();
            this.mnu101_Open = new System.Windows.Forms.ToolStripMenuItem();
            this.mnu102_Break = new System.Windows.Forms.ToolStripSeparator();
            this.mnu103_Exit = new System.Windows.Forms.ToolStripMenuItem();
            this.mnu200_View = new System.Windows.Forms.ToolStripMenuItem();
            this.mnu201_Toolbar = new System.Windows.Forms.ToolStripMenuItem();
            this.mnu300_HaloMapActions = new System.Windows.Forms.ToolStripMenuItem();
            this.mnu301_ImportMaps = new System.Windows.Forms.ToolStripMenuItem();
            this.mnu302_Break = new System.Windows.Forms.ToolStripSeparator();
            this.mnu303_DeleteMaps = new System.Windows.Forms.ToolStripMenuItem();
            this.mnu304_Break = new System.Windows.Forms.ToolStripSeparator();
            this.mnu305_CheckAll = new System.Windows.Forms.ToolStripMenuItem();
            this.mnu306_UncheckAll = new System.Windows.Forms.ToolStripMenuItem();
            this.mnu307_Break = new System.Windows.Forms.ToolStripSeparator();
            this.mnu308_Refresh = new System.Windows.Forms.ToolStripMenuItem();
            this.mnu400_Help = new System.Windows.Forms.ToolStripMenuItem();
            this.mnu401_About = new System.Windows.Forms.ToolStripMenuItem();
            this.mnu402_Break = new System.Windows.Forms.ToolStripSeparator();
            this.mnu403_MyKeyIs = new System.Windows.Forms.ToolStripMenuItem();
            this.mainToolstrip = new System.Windows.Forms.ToolStrip();
            this.stripOpenMaps = new System.Windows.Forms.ToolStripButton();
            this.stripBreak1 = new System.Windows.Forms.ToolStripSeparator();
            this.stripCheckAll = new System.Windows.Forms.ToolStripButton();
            this.stripUncheckAll = new System.Windows.Forms.ToolStripButton();
            this.stripBreak2 = new System.Windows.Forms.ToolStripSeparator();
            this.stripImport = new System.Windows.Forms.ToolStripButton();
            this.stripDelete = new System.Windows.Forms.ToolStripButton();
            this.stripBreak3 = new System.Windows.Forms.ToolStripSeparator();
            this.stripLabel = new System.Windows.Forms.ToolStripLabel();
            this.stripCommands = new System.Windows.Forms.ToolStripComboBox();
            this.stripLaunch = new System.Windows.Forms.ToolStripButton();
            this.stripBreak4 = new System.Windows.Forms.ToolStripSeparator();
            this.stripHelp = new System.Windows.Forms.ToolStripButton();
            this.mainStatusbar = new System.Windows.Forms.StatusStrip();
            this.statusLable = new System.Windows.Forms.ToolStripStatusLabel();
            this.statusProgress = new System.Windows.Forms.ToolStripProgressBar();
            this.statusStatus = new System.Windows.Forms.ToolStripStatusLabel();
            this.mapCenter = new System.Windows.Forms.TabControl();
            this.pageActiveMaps = new System.Windows.Forms.TabPage();
            this.bnMoveInactive = new System.Windows.Forms.Button();
            this.lblTotalActive = new System.Windows.Forms.Label();
            this.lsvActiveMaps = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.pageInactiveMaps = new System.Windows.Forms.TabPage();
            this.bnMoveActive = new System.Windows.Forms.Button();
            this.lblTotalInactive = new System.Windows.Forms.Label();
            this.lsvInactiveMaps = new System.Windows.Forms.ListView();
            this.columnHeader4 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader5 = new System.Windows.Forms.ColumnHeader();
            this.mainMenu.SuspendLayout();
            this.mainToolstrip.SuspendLayout();
            this.mainStatusbar.SuspendLayout();
            this.mapCenter.SuspendLayout();
            this.pageActiveMaps.SuspendLayout();
            this.pageInactiveMaps.SuspendLayout();
            this.SuspendLayout();
            // 
            // mainMenu
            // 
            this.mainMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnu100_File,
            this.mnu200_View,
            this.mnu300_HaloMapActions,
            this.mnu400_Help});
            this.mainMenu.Location = new System.Drawing.Point(0, 0);
            this.mainMenu.Name = "mainMenu";
            this.mainMenu.Size = new System.Drawing.Size(584, 24);
            this.mainMenu.TabIndex = 0;
            this.mainMenu.Text = "menuStrip1";
            // 
            // mnu100_File
            // 
            this.mnu100_File.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnu101_Open,
            this.mnu102_Break,
            this.mnu103_Exit});
            this.mnu100_File.Name = "mnu100_File";
            this.mnu100_File.Size = new System.Drawing.Size(37, 20);
            this.mnu100_File.Text = "&File";
            // 
            // mnu101_Open
            // 
            this.mnu101_Open.Image = ((System.Drawing.Image)(resources.GetObject("mnu101_Open.Image")));
            this.mnu101_Open.Name = "mnu101_Open";
            this.mnu101_Open.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.O)));
            this.mnu101_Open.Size = new System.Drawing.Size(199, 22);
            this.mnu101_Open.Text = "&Open CE Folder";
            this.mnu101_Open.Click += new System.EventHandler(this.mnu101_Open_Click);
            // 
            // mnu102_Break
            // 
            this.mnu102_Break.Name = "mnu102_Break";
            this.mnu102_Break.Size = new System.Drawing.Size(196, 6);
            // 
            // mnu103_Exit
            // 
            this.mnu103_Exit.Name = "mnu103_Exit";
            this.mnu103_Exit.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Alt | System.Windows.Forms.Keys.F4)));
            this.mnu103_Exit.Size = new System.Drawing.Size(199, 22);
            this.mnu103_Exit.Text = "E&xit";
            this.mnu103_Exit.Click += new System.EventHandler(this.mnu103_Exit_Click);
            // 
            // mnu200_View
            // 
            this.mnu200_View.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnu201_Toolbar});
            this.mnu200_View.Name = "mnu200_View";
            this.mnu200_View.Size = new System.Drawing.Size(44, 20);
            this.mnu200_View.Text = "&View";
            // 
            // mnu201_Toolbar
            // 
            this.mnu201_Toolbar.Checked = true;
            this.mnu201_Toolbar.CheckState = System.Windows.Forms.CheckState.Checked;
            this.mnu201_Toolbar.Name = "mnu201_Toolbar";
            this.mnu201_Toolbar.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.T)));
            this.mnu201_Toolbar.Size = new System.Drawing.Size(156, 22);
            this.mnu201_Toolbar.Text = "&Toolbar";
            this.mnu201_Toolbar.Click += new System.EventHandler(this.mnu201_Toolbar_Click);
            // 
            // mnu300_HaloMapActions
            // 
            this.mnu300_HaloMapActions.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnu301_ImportMaps,
            this.mnu302_Break,
            this.mnu303_DeleteMaps,
            this.mnu304_Break,
            this.mnu305_CheckAll,
            this.mnu306_UncheckAll,
            this.mnu307_Break,
            this.mnu308_Refresh});
            this.mnu300_HaloMapActions.Name = "mnu300_HaloMapActions";
            this.mnu300_HaloMapActions.Size = new System.Drawing.Size(114, 20);
            this.mnu300_HaloMapActions.Text = "&Halo Map Actions";
            // 
            // mnu301_ImportMaps
            // 
            this.mnu301_ImportMaps.Image = ((System.Drawing.Image)(resources.GetObject("mnu301_ImportMaps.Image")));
            this.mnu301_ImportMaps.Name = "mnu301_ImportMaps";
            this.mnu301_ImportMaps.ShortcutKeys = System.Windows.Forms.Keys.Insert;
            this.mnu301_ImportMaps.Size = new System.Drawing.Size(212, 22);
            this.mnu301_ImportMaps.Text = "&Import New Maps";
            this.mnu301_ImportMaps.Click += new System.EventHandler(this.mnu301_ImportMaps_Click);
            // 
            // mnu302_Break
            // 
            this.mnu302_Break.Name = "mnu302_Break";
            this.mnu302_Break.Size = new System.Drawing.Size(209, 6);
            // 
            // mnu303_DeleteMaps
            // 
            this.mnu303_DeleteMaps.Image = ((System.Drawing.Image)(resources.GetObject("mnu303_DeleteMaps.Image")));
            this.mnu303_DeleteMaps.Name = "mnu303_DeleteMaps";
            this.mnu303_DeleteMaps.ShortcutKeys = System.Windows.Forms.Keys.Delete;
            this.mnu303_DeleteMaps.Size = new System.Drawing.Size(212, 22);
            this.mnu303_DeleteMaps.Text = "&Delete Checked Maps";
            this.mnu303_DeleteMaps.Click += new System.EventHandler(this.mnu303_DeleteMaps_Click);
            // 
            // mnu304_Break
            // 
            this.mnu304_Break.Name = "mnu304_Break";
            this.mnu304_Break.Size = new System.Drawing.Size(209, 6);
            // 
            // mnu305_CheckAll
            // 
            this.mnu305_CheckAll.Image = ((System.Drawing.Image)(resources.GetObject("mnu305_CheckAll.Image")));
            this.mnu305_CheckAll.Name = "mnu305_CheckAll";
            this.mnu305_CheckAll.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.A)));
            this.mnu305_CheckAll.Size = new System.Drawing.Size(212, 22);
            this.mnu305_CheckAll.Text = "&Check All";
            this.mnu305_CheckAll.Click += new System.EventHandler(this.mnu305_CheckAll_Click);
            // 
            // mnu306_UncheckAll
            // 
            this.mnu306_UncheckAll.Image = ((System.Drawing.Image)(resources.GetObject("mnu306_UncheckAll.Image")));
            this.mnu306_UncheckAll.Name = "mnu306_UncheckAll";
            this.mnu306_UncheckAll.ShortcutKeys = ((System.Windows.Forms.Keys)(((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Alt)
                        | System.Windows.Forms.Keys.A)));
            this.mnu306_UncheckAll.Size = new System.Drawing.Size(212, 22);
            this.mnu306_UncheckAll.Text = "&Uncheck All";
            this.mnu306_UncheckAll.Click += new System.EventHandler(this.mnu306_UncheckAll_Click);
            // 
            // mnu307_Break
            // 
            this.mnu307_Break.Name = "mnu307_Break";
            this.mnu307_Break.Size = new System.Drawing.Size(209, 6);
            // 
            // mnu308_Refresh
            // 
            this.mnu308_Refresh.Name = "mnu308_Refresh";
            this.mnu308_Refresh.ShortcutKeys = System.Windows.Forms.Keys.F5;
            this.mnu308_Refresh.Size = new System.Drawing.Size(212, 22);
            this.mnu308_Refresh.Text = "Refresh Map Lists";
            this.mnu308_Refresh.Click += new System.EventHandler(this.mnu308_Refresh_Click);
            // 
            // mnu400_Help
            // 
            this.mnu400_Help.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnu401_About,
            this.mnu402_Break,
            this.mnu403_MyKeyIs});
            this.mnu400_Help.Name = "mnu400_Help";
            this.mnu400_Help.Size = new System.Drawing.Size(44, 20);
            this.mnu400_Help.Text = "&Help";
            // 
            // mnu401_About
            // 
            this.mnu401_About.Image = ((System.Drawing.Image)(resources.GetObject("mnu401_About.Image")));
            this.mnu401_About.Name = "mnu401_About";
            this.mnu401_About.ShortcutKeys = System.Windows.Forms.Keys.F1;
            this.mnu401_About.Size = new System.Drawing.Size(236, 22);
            this.mnu401_About.Text = "&About Halo Maps Manager";
            this.mnu401_About.Click += new System.EventHandler(this.mnu401_About_Click);
            // 
            // mnu402_Break
            // 
            this.mnu402_Break.Name = "mnu402_Break";
            this.mnu402_Break.Size = new System.Drawing.Size(233, 6);
            // 
            // mnu403_MyKeyIs
            // 
            this.mnu403_MyKeyIs.Image = ((System.Drawing.Image)(resources.GetObject("mnu403_MyKeyIs.Image")));
            this.mnu403_MyKeyIs.Name = "mnu403_MyKeyIs";
            this.mnu403_MyKeyIs.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.K)));
            this.mnu403_MyKeyIs.Size = new System.Drawing.Size(236, 22);
            this.mnu403_MyKeyIs.Text = "&What\'s My CD Key?";
            this.mnu403_MyKeyIs.Click += new System.EventHandler(this.mnu403_MyKeyIs_Click);
            // 
            // mainToolstrip
            // 
            this.mainToolstrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.mainToolstrip.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.stripOpenMaps,
            this.stripBreak1,
            this.stripCheckAll,
            this.stripUncheckAll,
            this.stripBreak2,
            this.stripImport,
            this.stripDelete,
            this.stripBreak3,
            this.stripLabel,
            this.stripCommands,
            this.stripLaunch,
            this.stripBreak4,
            this.stripHelp});
            this.mainToolstrip.Location = new System.Drawing.Point(0, 24);
            this.mainToolstrip.Name = "mainToolstrip";
            this.mainToolstrip.Size = new System.Drawing.Size(584, 25);
            this.mainToolstrip.TabIndex = 1;
            this.mainToolstrip.Text = "toolStrip1";
            // 
            // stripOpenMaps
            // 
            this.stripOpenMaps.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.stripOpenMaps.Image = ((System.Drawing.Image)(resources.GetObject("stripOpenMaps.Image")));
            this.stripOpenMaps.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.stripOpenMaps.Name = "stripOpenMaps";
            this.stripOpenMaps.Size = new System.Drawing.Size(23, 22);
            this.stripOpenMaps.Text = "Open Maps Folder";
            this.stripOpenMaps.Click += new System.EventHandler(this.stripOpenMaps_Click);
            // 
            // stripBreak1
            // 
            this.stripBreak1.Name = "stripBreak1";
            this.stripBreak1.Size = new System.Drawing.Size(6, 25);
            // 
            // stripCheckAll
            // 
            this.stripCheckAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.stripCheckAll.Image = ((System.Drawing.Image)(resources.GetObject("stripCheckAll.Image")));
            this.stripCheckAll.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.stripCheckAll.Name = "stripCheckAll";
            this.stripCheckAll.Size = new System.Drawing.Size(23, 22);
            this.stripCheckAll.Text = "Check All";
            this.stripCheckAll.Click += new System.EventHandler(this.stripCheckAll_Click);
            // 
            // stripUncheckAll
            // 
            this.stripUncheckAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.stripUncheckAll.Image = ((System.Drawing.Image)(resources.GetObject("stripUncheckAll.Image")));
            this.stripUncheckAll.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.stripUncheckAll.Name = "stripUncheckAll";
            this.stripUncheckAll.Size = new System.Drawing.Size(23, 22);
            this.stripUncheckAll.Text = "Uncheck All";
            this.stripUncheckAll.Click += new System.EventHandler(this.stripUncheckAll_Click);
            // 
            // stripBreak2
            // 
            this.stripBreak2.Name = "stripBreak2";
            this.stripBreak2.Size = new System.Drawing.Size(6, 25);
            // 
            // stripImport
            // 
            this.stripImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.stripImport.Image = ((System.Drawing.Image)(resources.GetObject("stripImport.Image")));
            this.stripImport.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.stripImport.Name = "stripImport";
            this.stripImport.Size = new System.Drawing.Size(23, 22);
            this.stripImport.Text = "Import Maps";
            this.stripImport.Click += new System.EventHandler(this.stripImport_Click);
            // 
            // stripDelete
            // 
            this.stripDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.stripDelete.Image = ((System.Drawing.Image)(resources.GetObject("stripDelete.Image")));
            this.stripDelete.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.stripDelete.Name = "stripDelete";
            this.stripDelete.Size = new System.Drawing.Size(23, 22);
            this.stripDelete.Text = "Delete Maps";
            this.stripDelete.Click += new System.EventHandler(this.stripDelete_Click);
            // 
            // stripBreak3
            // 
            this.stripBreak3.Name = "stripBreak3";
            this.stripBreak3.Size = new System.Drawing.Size(6, 25);
            // 
            // stripLabel
            // 
            this.stripLabel.Name = "stripLabel";
            this.stripLabel.Size = new System.Drawing.Size(114, 22);
            this.stripLabel.Text = "Halo CE Commands";
            // 
            // stripCommands
            // 
            this.stripCommands.AutoCompleteCustomSource.AddRange(new string[] {
            "-console -devmode",
            "-console -devmode -screenshot",
            "-window -vidmode 800,600,30",
            "-ip 127.0.0.1 -port 2302 -cport 2303",
            "-screenshot",
            "",
            "-nosound",
            "-novideo",
            "-nojoystick",
            "-nogamma",
            "-useff",
            "-use11",
            "-use14",
            "-use20",
            "-safemode",
            "",
            "-window",
            "-width640",
            "-vidmode 800,600,30",
            "-adapter 1",
            "",
            "-port 2302",
            "-cport 2303",
            "-ip 127.0.0.1",
            "",
            "-screenshot",
            "",
            "-console",
            "-devmode",
            "-?"});
            this.stripCommands.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.stripCommands.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.stripCommands.Items.AddRange(new object[] {
            "-console -devmode",
            "-console -devmode -screenshot",
            "-window -vidmode 800,600,30",
            "-ip 127.0.0.1 -port 2302 -cport 2303",
            "-screenshot",
            "",
            "-nosound",
            "-novideo",
            "-nojoystick",
            "-nogamma",
            "-useff",
            "-use11",
            "-use14",
            "-use20",
            "-safemode",
            "",
            "-window",
            "-width640",
            "-vidmode 800,600,30",
            "-adapter 1",
            "",
            "-port 2302",
            "-cport 2303",
            "-ip 127.0.0.1",
            "",
            "-screenshot",
            "",
            "-console",
            "-devmode",
            "-?"});
            this.stripCommands.Name = "stripCommands";
            this.stripCommands.Size = new System.Drawing.Size(200, 25);
            // 
            // stripLaunch
            // 
            this.stripLaunch.Image = ((System.Drawing.Image)(resources.GetObject("stripLaunch.Image")));
            this.stripLaunch.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.stripLaunch.Name = "stripLaunch";
            this.stripLaunch.Size = new System.Drawing.Size(76, 22);
            this.stripLaunch.Text = "Run Halo";
            this.stripLaunch.Click += new System.EventHandler(this.stripLaunch_Click);
            // 
            // stripBreak4
            // 
            this.stripBreak4.Name = "stripBreak4";
            this.stripBreak4.Size = new System.Drawing.Size(6, 25);
            // 
            // stripHelp
            // 
            this.stripHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.stripHelp.Image = ((System.Drawing.Image)(resources.GetObject("stripHelp.Image")));
            this.stripHelp.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.stripHelp.Name = "stripHelp";
            this.stripHelp.Size = new System.Drawing.Size(23, 22);
            this.stripHelp.Text = "Help";
            this.stripHelp.Click += new System.EventHandler(this.stripHelp_Click);
            // 
            // mainStatusbar
            // 
            this.mainStatusbar.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.statusLable,
            this.statusProgress,
            this.statusStatus});
            this.mainStatusbar.Location = new System.Drawing.Point(0, 390);
            this.mainStatusbar.Name = "mainStatusbar";
            this.mainStatusbar.Size = new System.Drawing.Size(584, 22);
            this.mainStatusbar.TabIndex = 2;
            this.mainStatusbar.Text = "statusStrip1";
            // 
            // statusLable
            // 
            this.statusLable.Name = "statusLable";
            this.statusLable.Size = new System.Drawing.Size(128, 17);
            this.statusLable.Text = "HaloCE Maps Manager";
            // 
            // statusProgress
            // 
            this.statusProgress.Name = "statusProgress";
            this.statusProgress.Size = new System.Drawing.Size(200, 16);
            // 
            // statusStatus
            // 
            this.statusStatus.Name = "statusStatus";
            this.statusStatus.Size = new System.Drawing.Size(97, 17);
            this.statusStatus.Text = "Status: Nadda do";
            // 
            // mapCenter
            // 
            this.mapCenter.Controls.Add(this.pageActiveMaps);
            this.mapCenter.Controls.Add(this.pageInactiveMaps);
            this.mapCenter.Dock = System.Windows.Forms.DockStyle.Fill;
            this.mapCenter.Location = new System.Drawing.Point(0, 49);
            this.mapCenter.Name = "mapCenter";
            this.mapCenter.SelectedIndex = 0;
            this.mapCenter.Size = new System.Drawing.Size(584, 341);
            this.mapCenter.TabIndex = 3;
            // 
            // pageActiveMaps
            // 
            this.pageActiveMaps.Controls.Add(this.bnMoveInactive);
            this.pageActiveMaps.Controls.Add(this.lblTotalActive);
            this.pageActiveMaps.Controls.Add(this.lsvActiveMaps);
            this.pageActiveMaps.Location = new System.Drawing.Point(4, 22);
            this.pageActiveMaps.Name = "pageActiveMaps";
            this.pageActiveMaps.Padding = new System.Windows.Forms.Padding(3);
            this.pageActiveMaps.Size = new System.Drawing.Size(576, 315);
            this.pageActiveMaps.TabIndex = 0;
            this.pageActiveMaps.Text = "Active Maps";
            this.pageActiveMaps.UseVisualStyleBackColor = true;
            // 
            // bnMoveInactive
            // 
            this.bnMoveInactive.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.bnMoveInactive.Location = new System.Drawing.Point(443, 286);
            this.bnMoveInactive.Name = "bnMoveInactive";
            this.bnMoveInactive.Size = new System.Drawing.Size(125, 23);
            this.bnMoveInactive.TabIndex = 2;
            this.bnMoveInactive.Text = "Set Checked Inactive";
            this.bnMoveInactive.UseVisualStyleBackColor = true;
            this.bnMoveInactive.Click += new System.EventHandler(this.bnMoveInactive_Click);
            // 
            // lblTotalActive
            // 
            this.lblTotalActive.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.lblTotalActive.AutoSize = true;
            this.lblTotalActive.Location = new System.Drawing.Point(5, 291);
            this.lblTotalActive.Name = "lblTotalActive";
            this.lblTotalActive.Size = new System.Drawing.Size(105, 13);
            this.lblTotalActive.TabIndex = 1;
            this.lblTotalActive.Text = "Total Active Maps: 0";
            // 
            // lsvActiveMaps
            // 
            this.lsvActiveMaps.AllowDrop = true;
            this.lsvActiveMaps.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lsvActiveMaps.CheckBoxes = true;
            this.lsvActiveMaps.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1,
            this.columnHeader2});
            this.lsvActiveMaps.FullRowSelect = true;
            this.lsvActiveMaps.GridLines = true;
            this.lsvActiveMaps.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.lsvActiveMaps.Location = new System.Drawing.Point(8, 6);
            this.lsvActiveMaps.Name = "lsvActiveMaps";
            this.lsvActiveMaps.Size = new System.Drawing.Size(560, 274);
            this.lsvActiveMaps.TabIndex = 0;
            this.lsvActiveMaps.UseCompatibleStateImageBehavior = false;
            this.lsvActiveMaps.View = System.Windows.Forms.View.Details;
            this.lsvActiveMaps.DragDrop += new System.Windows.Forms.DragEventHandler(this.lsvActiveMaps_DragDrop);
            this.lsvActiveMaps.DragEnter += new System.Windows.Forms.DragEventHandler(this.lsvActiveMaps_DragEnter);
            // 
            // columnHeader1
            // 
            this.columnHeader1.Text = "Map Name";
            this.columnHeader1.Width = 405;
            // 
            // columnHeader2
            // 
            this.columnHeader2.Text = "Map Size";
            this.columnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.columnHeader2.Width = 120;
            // 
            // pageInactiveMaps
            // 
            this.pageInactiveMaps.Controls.Add(this.bnMoveActive);
            this.pageInactiveMaps.Controls.Add(this.lblTotalInactive);
            this.pageInactiveMaps.Controls.Add(this.lsvInactiveMaps);
            this.pageInactiveMaps.Location = new System.Drawing.Point(4, 22);
            this.pageInactiveMaps.Name = "pageInactiveMaps";
            this.pageInactiveMaps.Padding = new System.Windows.Forms.Padding(3);
            this.pageInactiveMaps.Size = new System.Drawing.Size(576, 315);
            this.pageInactiveMaps.TabIndex = 1;
            this.pageInactiveMaps.Text = "Inactive Maps";
            this.pageInactiveMaps.UseVisualStyleBackColor = true;
            // 
            // bnMoveActive
            // 
            this.bnMoveActive.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.bnMoveActive.Location = new System.Drawing.Point(443, 286);
            this.bnMoveActive.Name = "bnMoveActive";
            this.bnMoveActive.Size = new System.Drawing.Size(125, 23);
            this.bnMoveActive.TabIndex = 5;
            this.bnMoveActive.Text = "Set Checked Active";
            this.bnMoveActive.UseVisualStyleBackColor = true;
            this.bnMoveActive.Click += new System.EventHandler(this.bnMoveActive_Click);
            // 
            // lblTotalInactive
            // 
            this.lblTotalInactive.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.lblTotalInactive.AutoSize = true;
            this.lblTotalInactive.Location = new System.Drawing.Point(5, 291);
            this.lblTotalInactive.Name = "lblTotalInactive";
            this.lblTotalInactive.Size = new System.Drawing.Size(113, 13);
            this.lblTotalInactive.TabIndex = 4;
            this.lblTotalInactive.Text = "Total Inactive Maps: 0";
            // 
            // lsvInactiveMaps
            // 
            this.lsvInactiveMaps.AllowDrop = true;
            this.lsvInactiveMaps.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lsvInactiveMaps.CheckBoxes = true;
            this.lsvInactiveMaps.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader4,
            this.columnHeader5});
            this.lsvInactiveMaps.FullRowSelect = true;
            this.lsvInactiveMaps.GridLines = true;
            this.lsvInactiveMaps.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.lsvInactiveMaps.Location = new System.Drawing.Point(8, 6);
            this.lsvInactiveMaps.Name = "lsvInactiveMaps";
            this.lsvInactiveMaps.Size = new System.Drawing.Size(560, 274);
            this.lsvInactiveMaps.TabIndex = 3;
            this.lsvInactiveMaps.UseCompatibleStateImageBehavior = false;
            this.lsvInactiveMaps.View = System.Windows.Forms.View.Details;
            this.lsvInactiveMaps.DragDrop += new System.Windows.Forms.DragEventHandler(this.lsvInativeMaps_DragDrop);
            this.lsvInactiveMaps.DragEnter += new System.Windows.Forms.DragEventHandler(this.lsvInativeMaps_DragEnter);
            // 
            // columnHeader4
            // 
            this.columnHeader4.Text = "Map Name";
            this.columnHeader4.Width = 405;
            // 
            // columnHeader5
            // 
            this.columnHeader5.Text = "Map Size";
            this.columnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.columnHeader5.Width = 120;
            // 
            // mainWindow
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(584, 412);
            this.Controls.Add(this.mapCenter);
            this.Controls.Add(this.mainStatusbar);
            this.Controls.Add(this.mainToolstrip);
            this.Controls.Add(this.mainMenu);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MainMenuStrip = this.mainMenu;
            this.Name = "mainWindow";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "HaloCE Maps Manager V4";
            this.Load += new System.EventHandler(this.mainWindow_Load);
            this.mainMenu.ResumeLayout(false);
            this.mainMenu.PerformLayout();
            this.mainToolstrip.ResumeLayout(false);
            this.mainToolstrip.PerformLayout();
            this.mainStatusbar.ResumeLayout(false);
            this.mainStatusbar.PerformLayout();
            this.mapCenter.ResumeLayout(false);
            this.pageActiveMaps.ResumeLayout(false);
            this.pageActiveMaps.PerformLayout();
            this.pageInactiveMaps.ResumeLayout(false);
            this.pageInactiveMaps.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.MenuStrip mainMenu;
        private System.Windows.Forms.ToolStripMenuItem mnu100_File;
        private System.Windows.Forms.ToolStripMenuItem mnu101_Open;
        private System.Windows.Forms.ToolStripSeparator mnu102_Break;
        private System.Windows.Forms.ToolStripMenuItem mnu103_Exit;
        private System.Windows.Forms.ToolStripMenuItem mnu200_View;
        private System.Windows.Forms.ToolStripMenuItem mnu201_Toolbar;
        private System.Windows.Forms.ToolStripMenuItem mnu300_HaloMapActions;
        private System.Windows.Forms.ToolStripMenuItem mnu301_ImportMaps;
        private System.Windows.Forms.ToolStripSeparator mnu302_Break;
        private System.Windows.Forms.ToolStripMenuItem mnu303_DeleteMaps;
        private System.Windows.Forms.ToolStripSeparator mnu304_Break;
        private System.Windows.Forms.ToolStripMenuItem mnu305_CheckAll;
        private System.Windows.Forms.ToolStripMenuItem mnu306_UncheckAll;
        private System.Windows.Forms.ToolStripMenuItem mnu400_Help;
        private System.Windows.Forms.ToolStripMenuItem mnu401_About;
        private System.Windows.Forms.ToolStripSeparator mnu402_Break;
        private System.Windows.Forms.ToolStripMenuItem mnu403_MyKeyIs;
        private System.Windows.Forms.ToolStrip mainToolstrip;
        private System.Windows.Forms.ToolStripButton stripOpenMaps;
        private System.Windows.Forms.ToolStripSeparator stripBreak1;
        private System.Windows.Forms.ToolStripButton stripCheckAll;
        private System.Windows.Forms.ToolStripButton stripUncheckAll;
        private System.Windows.Forms.ToolStripSeparator stripBreak2;
        private System.Windows.Forms.ToolStripButton stripImport;
        private System.Windows.Forms.ToolStripButton stripDelete;
        private System.Windows.Forms.ToolStripSeparator stripBreak3;
        private System.Windows.Forms.ToolStripLabel stripLabel;
        private System.Windows.Forms.ToolStripComboBox stripCommands;
        private System.Windows.Forms.ToolStripButton stripLaunch;
        private System.Windows.Forms.ToolStripSeparator stripBreak4;
        private System.Windows.Forms.ToolStripButton stripHelp;
        private System.Windows.Forms.StatusStrip mainStatusbar;
        private System.Windows.Forms.ToolStripStatusLabel statusLable;
        private System.Windows.Forms.TabControl mapCenter;
        private System.Windows.Forms.TabPage pageActiveMaps;
        private System.Windows.Forms.Button bnMoveInactive;
        private System.Windows.Forms.Label lblTotalActive;
        private System.Windows.Forms.ListView lsvActiveMaps;
        private System.Windows.Forms.ColumnHeader columnHeader1;
        private System.Windows.Forms.ColumnHeader columnHeader2;
        private System.Windows.Forms.TabPage pageInactiveMaps;
        private System.Windows.Forms.Button bnMoveActive;
        private System.Windows.Forms.Label lblTotalInactive;
        private System.Windows.Forms.ListView lsvInactiveMaps;
        private System.Windows.Forms.ColumnHeader columnHeader4;
        private System.Windows.Forms.ColumnHeader columnHeader5;
        private System.Windows.Forms.ToolStripProgressBar statusProgress;
        private System.Windows.Forms.ToolStripStatusLabel statusStatus;
        private System.Windows.Forms.ToolStripSeparator mnu307_Break;
        private System.Windows.Forms.ToolStripMenuItem mnu308_Refresh;
    }
}
