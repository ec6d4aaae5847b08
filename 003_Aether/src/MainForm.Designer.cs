namespace Aether
{
    partial class MainForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainForm));
            this.menuStrip1 = new System.Windows.Forms.MenuStrip();
            this.fileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.newProjectToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator4 = new System.Windows.Forms.ToolStripSeparator();
            this.openProjectToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.saveProjectToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.closeProjectToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator6 = new System.Windows.Forms.ToolStripSeparator();
            this.exportProjectToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator5 = new System.Windows.Forms.ToolStripSeparator();
            this.recentProject1 = new System.Windows.Forms.ToolStripMenuItem();
            this.recentProject2 = new System.Windows.Forms.ToolStripMenuItem();
            this.recentProject3 = new System.Windows.Forms.ToolStripMenuItem();
            this.recentProject4 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.settingsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.exitToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.aboutToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStrip1 = new System.Windows.Forms.ToolStrip();
            this.newProjectStripButton = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.openProjectStripButton = new System.Windows.Forms.ToolStripButton();
            this.saveProjectStripButton = new System.Windows.Forms.ToolStripButton();
            this.closeProjectStripButton = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator7 = new System.Windows.Forms.ToolStripSeparator();
            this.exportProjectStripButton = new System.Windows.Forms.ToolStripButton();
            this.BG = new Aether.BspGroupBox();
            this.PG = new Aether.ProjectGroupBox();
            this.menuStrip1.SuspendLayout();
            this.toolStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // menuStrip1
            // 
            this.menuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.fileToolStripMenuItem,
            this.aboutToolStripMenuItem});
            this.menuStrip1.Location = new System.Drawing.Point(0, 0);
            this.menuStrip1.Name = "menuStrip1";
            this.menuStrip1.Size = new System.Drawing.Size(719, 24);
            this.menuStrip1.TabIndex = 0;
            this.menuStrip1.Text = "menuStrip1";
            // 
            // fileToolStripMenuItem
            // 
            this.fileToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.newProjectToolStripMenuItem,
            this.toolStripSeparator4,
            this.openProjectToolStripMenuItem,
            this.saveProjectToolStripMenuItem,
            this.closeProjectToolStripMenuItem,
            this.toolStripSeparator6,
            this.exportProjectToolStripMenuItem,
            this.toolStripSeparator5,
            this.recentProject1,
            this.recentProject2,
            this.recentProject3,
            this.recentProject4,
            this.toolStripSeparator2,
            this.settingsToolStripMenuItem,
            this.toolStripSeparator1,
            this.exitToolStripMenuItem});
            this.fileToolStripMenuItem.Name = "fileToolStripMenuItem";
            this.fileToolStripMenuItem.Size = new System.Drawing.Size(37, 20);
            this.fileToolStripMenuItem.Text = "File";
            // 
            // newProjectToolStripMenuItem
            // 
            this.newProjectToolStripMenuItem.Image = global::Aether.Properties.Resources.newBtn;
            this.newProjectToolStripMenuItem.Name = "newProjectToolStripMenuItem";
            this.newProjectToolStripMenuItem.Size = new System.Drawing.Size(174, 22);
            this.newProjectToolStripMenuItem.Text = "New Project";
            this.newProjectToolStripMenuItem.Click += new System.EventHandler(this.NewProjectBtn);
            // 
            // toolStripSeparator4
            // 
            this.toolStripSeparator4.Name = "toolStripSeparator4";
            this.toolStripSeparator4.Size = new System.Drawing.Size(171, 6);
            // 
            // openProjectToolStripMenuItem
            // 
            this.openProjectToolStripMenuItem.Image = global::Aether.Properties.Resources.openBtn;
            this.openProjectToolStripMenuItem.Name = "openProjectToolStripMenuItem";
            this.openProjectToolStripMenuItem.Size = new System.Drawing.Size(174, 22);
            this.openProjectToolStripMenuItem.Text = "Open Project";
            this.openProjectToolStripMenuItem.Click += new System.EventHandler(this.OpenProjectDialog);
            // 
            // saveProjectToolStripMenuItem
            // 
            this.saveProjectToolStripMenuItem.Image = global::Aether.Properties.Resources.saveBtn;
            this.saveProjectToolStripMenuItem.Name = "saveProjectToolStripMenuItem";
            this.saveProjectToolStripMenuItem.Size = new System.Drawing.Size(174, 22);
            this.saveProjectToolStripMenuItem.Text = "Save Project";
            this.saveProjectToolStripMenuItem.Click += new System.EventHandler(this.SaveProject);
            // 
            // closeProjectToolStripMenuItem
            // 
            this.closeProjectToolStripMenuItem.Image = global::Aether.Properties.Resources.closeBtn;
            this.closeProjectToolStripMenuItem.Name = "closeProjectToolStripMenuItem";
            this.closeProjectToolStripMenuItem.Size = new System.Drawing.Size(174, 22);
            this.closeProjectToolStripMenuItem.Text = "Close Project";
            this.closeProjectToolStripMenuItem.Click += new System.EventHandler(this.CloseProject);
            // 
            // toolStripSeparator6
            // 
            this.toolStripSeparator6.Name = "toolStripSeparator6";
            this.toolStripSeparator6.Size = new System.Drawing.Size(171, 6);
            // 
            // exportProjectToolStripMenuItem
            // 
            this.exportProjectToolStripMenuItem.Image = global::Aether.Properties.Resources.exportBtn;
            this.exportProjectToolStripMenuItem.Name = "exportProjectToolStripMenuItem";
            this.exportProjectToolStripMenuItem.Size = new System.Drawing.Size(174, 22);
            this.exportProjectToolStripMenuItem.Text = "Export Project";
            // 
            // toolStripSeparator5
            // 
            this.toolStripSeparator5.Name = "toolStripSeparator5";
            this.toolStripSeparator5.Size = new System.Drawing.Size(171, 6);
            // 
            // recentProject1
            // 
            this.recentProject1.Enabled = false;
            this.recentProject1.Name = "recentProject1";
            this.recentProject1.Size = new System.Drawing.Size(174, 22);
            this.recentProject1.Tag = "0";
            this.recentProject1.Text = "No Recent Projects";
            this.recentProject1.Click += new System.EventHandler(this.OpenProjectRecent);
            // 
            // recentProject2
            // 
            this.recentProject2.Name = "recentProject2";
            this.recentProject2.Size = new System.Drawing.Size(174, 22);
            this.recentProject2.Tag = "1";
            this.recentProject2.Visible = false;
            this.recentProject2.Click += new System.EventHandler(this.OpenProjectRecent);
            // 
            // recentProject3
            // 
            this.recentProject3.Name = "recentProject3";
            this.recentProject3.Size = new System.Drawing.Size(174, 22);
            this.recentProject3.Tag = "2";
            this.recentProject3.Visible = false;
            this.recentProject3.Click += new System.EventHandler(this.OpenProjectRecent);
            // 
            // recentProject4
            // 
            this.recentProject4.Name = "recentProject4";
            this.recentProject4.Size = new System.Drawing.Size(174, 22);
            this.recentProject4.Tag = "3";
            this.recentProject4.Visible = false;
            this.recentProject4.Click += new System.EventHandler(this.OpenProjectRecent);
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new System.Drawing.Size(171, 6);
            // 
            // settingsToolStripMenuItem
            // 
            this.settingsToolStripMenuItem.Name = "settingsToolStripMenuItem";
            this.settingsToolStripMenuItem.Size = new System.Drawing.Size(174, 22);
            this.settingsToolStripMenuItem.Text = "Settings";
            this.settingsToolStripMenuItem.Click += new System.EventHandler(this.ChangeSettings);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(171, 6);
            // 
            // exitToolStripMenuItem
            // 
            this.exitToolStripMenuItem.Name = "exitToolStripMenuItem";
            this.exitToolStripMenuItem.Size = new System.Drawing.Size(174, 22);
            this.exitToolStripMenuItem.Text = "Exit";
            this.exitToolStripMenuItem.Click += new System.EventHandler(this.exitToolStripMenuItem_Click);
            // 
            // aboutToolStripMenuItem
            // 
            this.aboutToolStripMenuItem.Name = "aboutToolStripMenuItem";
            this.aboutToolStripMenuItem.Size = new System.Drawing.Size(52, 20);
            this.aboutToolStripMenuItem.Text = "About";
            this.aboutToolStripMenuItem.Click += new System.EventHandler(this.aboutToolStripMenuItem_Click);
            // 
            // toolStrip1
            // 
            this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.newProjectStripButton,
            this.toolStripSeparator3,
            this.openProjectStripButton,
            this.saveProjectStripButton,
            this.closeProjectStripButton,
            this.toolStripSeparator7,
            this.exportProjectStripButton});
            this.toolStrip1.Location = new System.Drawing.Point(0, 24);
            this.toolStrip1.Name = "toolStrip1";
            this.toolStrip1.Size = new System.Drawing.Size(719, 25);
            this.toolStrip1.TabIndex = 4;
            this.toolStrip1.Text = "toolStrip1";
            // 
            // newProjectStripButton
            // 
            this.newProjectStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.newProjectStripButton.Image = global::Aether.Properties.Resources.newBtn;
            this.newProjectStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.newProjectStripButton.Name = "newProjectStripButton";
            this.newProjectStripButton.Size = new System.Drawing.Size(23, 22);
            this.newProjectStripButton.Text = "Create a new project from a scenario file.";
            this.newProjectStripButton.Click += new System.EventHandler(this.NewProjectBtn);
            // 
            // toolStripSeparator3
            // 
            this.toolStripSeparator3.Name = "toolStripSeparator3";
            this.toolStripSeparator3.Size = new System.Drawing.Size(6, 25);
            // 
            // openProjectStripButton
            // 
            this.openProjectStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.openProjectStripButton.Image = global::Aether.Properties.Resources.openBtn;
            this.openProjectStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.openProjectStripButton.Name = "openProjectStripButton";
            this.openProjectStripButton.Size = new System.Drawing.Size(23, 22);
            this.openProjectStripButton.Text = "Open an existing project.";
            this.openProjectStripButton.Click += new System.EventHandler(this.OpenProjectDialog);
            // 
            // saveProjectStripButton
            // 
            this.saveProjectStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.saveProjectStripButton.Image = global::Aether.Properties.Resources.saveBtn;
            this.saveProjectStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.saveProjectStripButton.Name = "saveProjectStripButton";
            this.saveProjectStripButton.Size = new System.Drawing.Size(23, 22);
            this.saveProjectStripButton.Text = "Save this project.";
            this.saveProjectStripButton.Click += new System.EventHandler(this.SaveProject);
            // 
            // closeProjectStripButton
            // 
            this.closeProjectStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.closeProjectStripButton.Image = global::Aether.Properties.Resources.closeBtn;
            this.closeProjectStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.closeProjectStripButton.Name = "closeProjectStripButton";
            this.closeProjectStripButton.Size = new System.Drawing.Size(23, 22);
            this.closeProjectStripButton.Text = "Close this project.";
            this.closeProjectStripButton.Click += new System.EventHandler(this.CloseProject);
            // 
            // toolStripSeparator7
            // 
            this.toolStripSeparator7.Name = "toolStripSeparator7";
            this.toolStripSeparator7.Size = new System.Drawing.Size(6, 25);
            // 
            // exportProjectStripButton
            // 
            this.exportProjectStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.exportProjectStripButton.Image = global::Aether.Properties.Resources.exportBtn;
            this.exportProjectStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.exportProjectStripButton.Name = "exportProjectStripButton";
            this.exportProjectStripButton.Size = new System.Drawing.Size(23, 22);
            this.exportProjectStripButton.Text = "Export the currently selected BSP";
            // 
            // BG
            // 
            this.BG.Index = 0;
            this.BG.Location = new System.Drawing.Point(362, 52);
            this.BG.Name = "BG";
            this.BG.Size = new System.Drawing.Size(344, 302);
            this.BG.TabIndex = 6;
            // 
            // PG
            // 
            this.PG.Location = new System.Drawing.Point(12, 52);
            this.PG.Name = "PG";
            this.PG.Size = new System.Drawing.Size(344, 302);
            this.PG.TabIndex = 5;
            // 
            // MainForm
            // 
            this.AllowDrop = true;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(719, 358);
            this.Controls.Add(this.BG);
            this.Controls.Add(this.PG);
            this.Controls.Add(this.toolStrip1);
            this.Controls.Add(this.menuStrip1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MainMenuStrip = this.menuStrip1;
            this.MaximizeBox = false;
            this.Name = "MainForm";
            this.Text = "Aether";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.MainForm_FormClosing);
            this.menuStrip1.ResumeLayout(false);
            this.menuStrip1.PerformLayout();
            this.toolStrip1.ResumeLayout(false);
            this.toolStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.MenuStrip menuStrip1;
        private System.Windows.Forms.ToolStripMenuItem fileToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem newProjectToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem openProjectToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripMenuItem exitToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
        private System.Windows.Forms.ToolStripMenuItem settingsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem saveProjectToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem closeProjectToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator4;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator6;
        private System.Windows.Forms.ToolStripMenuItem exportProjectToolStripMenuItem;
        private System.Windows.Forms.ToolStrip toolStrip1;
        private System.Windows.Forms.ToolStripButton newProjectStripButton;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
        private System.Windows.Forms.ToolStripButton openProjectStripButton;
        private System.Windows.Forms.ToolStripButton saveProjectStripButton;
        private System.Windows.Forms.ToolStripButton closeProjectStripButton;
        private ProjectGroupBox PG;
        private BspGroupBox BG;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator5;
        private System.Windows.Forms.ToolStripMenuItem recentProject4;
        private System.Windows.Forms.ToolStripMenuItem recentProject1;
        private System.Windows.Forms.ToolStripMenuItem recentProject2;
        private System.Windows.Forms.ToolStripMenuItem recentProject3;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator7;
        private System.Windows.Forms.ToolStripButton exportProjectStripButton;
        private System.Windows.Forms.ToolStripMenuItem aboutToolStripMenuItem;
    }
}
