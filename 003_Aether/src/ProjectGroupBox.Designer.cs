namespace Aether
{
    partial class ProjectGroupBox
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        private void InitializeComponent()
        {
            this.projectBox = new System.Windows.Forms.GroupBox();
            this.label1 = new System.Windows.Forms.Label();
            this.bspList = new System.Windows.Forms.ListBox();
            this.label2 = new System.Windows.Forms.Label();
            this.objectTabs = new System.Windows.Forms.TabControl();
            this.sceneryTab = new System.Windows.Forms.TabPage();
            this.sceneryList = new System.Windows.Forms.ListBox();
            this.machineTab = new System.Windows.Forms.TabPage();
            this.machineList = new System.Windows.Forms.ListBox();
            this.controlTab = new System.Windows.Forms.TabPage();
            this.controlList = new System.Windows.Forms.ListBox();
            this.soundSceneryTab = new System.Windows.Forms.TabPage();
            this.soundSceneryList = new System.Windows.Forms.ListBox();
            this.lightFixtureTab = new System.Windows.Forms.TabPage();
            this.lightFixtureList = new System.Windows.Forms.ListBox();
            this.removeButton = new System.Windows.Forms.Button();
            this.removeAllButton = new System.Windows.Forms.Button();
            this.projectBox.SuspendLayout();
            this.objectTabs.SuspendLayout();
            this.sceneryTab.SuspendLayout();
            this.machineTab.SuspendLayout();
            this.controlTab.SuspendLayout();
            this.soundSceneryTab.SuspendLayout();
            this.lightFixtureTab.SuspendLayout();
            this.SuspendLayout();
            // 
            // projectBox
            // 
            this.projectBox.Controls.Add(this.label1);
            this.projectBox.Controls.Add(this.bspList);
            this.projectBox.Controls.Add(this.label2);
            this.projectBox.Controls.Add(this.objectTabs);
            this.projectBox.Controls.Add(this.removeButton);
            this.projectBox.Controls.Add(this.removeAllButton);
            this.projectBox.Location = new System.Drawing.Point(0, 0);
            this.projectBox.Name = "projectBox";
            this.projectBox.Size = new System.Drawing.Size(344, 302);
            this.projectBox.TabIndex = 0;
            this.projectBox.TabStop = false;
            this.projectBox.Text = "Project Details:";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(6, 18);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(36, 13);
            this.label1.TabIndex = 0;
            this.label1.Text = "BSPs:";
            // 
            // bspList
            // 
            this.bspList.FormattingEnabled = true;
            this.bspList.Location = new System.Drawing.Point(9, 34);
            this.bspList.Name = "bspList";
            this.bspList.Size = new System.Drawing.Size(324, 82);
            this.bspList.TabIndex = 1;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(6, 122);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(46, 13);
            this.label2.TabIndex = 2;
            this.label2.Text = "Objects:";
            // 
            // objectTabs
            // 
            this.objectTabs.Controls.Add(this.sceneryTab);
            this.objectTabs.Controls.Add(this.machineTab);
            this.objectTabs.Controls.Add(this.controlTab);
            this.objectTabs.Controls.Add(this.soundSceneryTab);
            this.objectTabs.Controls.Add(this.lightFixtureTab);
            this.objectTabs.Location = new System.Drawing.Point(9, 138);
            this.objectTabs.Name = "objectTabs";
            this.objectTabs.SelectedIndex = 0;
            this.objectTabs.Size = new System.Drawing.Size(324, 130);
            this.objectTabs.TabIndex = 3;
            // 
            // sceneryTab
            // 
            this.sceneryTab.Controls.Add(this.sceneryList);
            this.sceneryTab.Location = new System.Drawing.Point(4, 22);
            this.sceneryTab.Name = "sceneryTab";
            this.sceneryTab.Size = new System.Drawing.Size(316, 104);
            this.sceneryTab.TabIndex = 0;
            this.sceneryTab.Text = "Scenery";
            this.sceneryTab.UseVisualStyleBackColor = true;
            // 
            // sceneryList
            // 
            this.sceneryList.Dock = System.Windows.Forms.DockStyle.Fill;
            this.sceneryList.FormattingEnabled = true;
            this.sceneryList.Name = "sceneryList";
            this.sceneryList.TabIndex = 0;
            // 
            // machineTab
            // 
            this.machineTab.Controls.Add(this.machineList);
            this.machineTab.Location = new System.Drawing.Point(4, 22);
            this.machineTab.Name = "machineTab";
            this.machineTab.Size = new System.Drawing.Size(316, 104);
            this.machineTab.TabIndex = 1;
            this.machineTab.Text = "Machines";
            this.machineTab.UseVisualStyleBackColor = true;
            // 
            // machineList
            // 
            this.machineList.Dock = System.Windows.Forms.DockStyle.Fill;
            this.machineList.FormattingEnabled = true;
            this.machineList.Name = "machineList";
            this.machineList.TabIndex = 0;
            // 
            // controlTab
            // 
            this.controlTab.Controls.Add(this.controlList);
            this.controlTab.Location = new System.Drawing.Point(4, 22);
            this.controlTab.Name = "controlTab";
            this.controlTab.Size = new System.Drawing.Size(316, 104);
            this.controlTab.TabIndex = 2;
            this.controlTab.Text = "Controls";
            this.controlTab.UseVisualStyleBackColor = true;
            // 
            // controlList
            // 
            this.controlList.Dock = System.Windows.Forms.DockStyle.Fill;
            this.controlList.FormattingEnabled = true;
            this.controlList.Name = "controlList";
            this.controlList.TabIndex = 0;
            // 
            // soundSceneryTab
            // 
            this.soundSceneryTab.Controls.Add(this.soundSceneryList);
            this.soundSceneryTab.Location = new System.Drawing.Point(4, 22);
            this.soundSceneryTab.Name = "soundSceneryTab";
            this.soundSceneryTab.Size = new System.Drawing.Size(316, 104);
            this.soundSceneryTab.TabIndex = 3;
            this.soundSceneryTab.Text = "Sound Scenery";
            this.soundSceneryTab.UseVisualStyleBackColor = true;
            // 
            // soundSceneryList
            // 
            this.soundSceneryList.Dock = System.Windows.Forms.DockStyle.Fill;
            this.soundSceneryList.FormattingEnabled = true;
            this.soundSceneryList.Name = "soundSceneryList";
            this.soundSceneryList.TabIndex = 0;
            // 
            // lightFixtureTab
            // 
            this.lightFixtureTab.Controls.Add(this.lightFixtureList);
            this.lightFixtureTab.Location = new System.Drawing.Point(4, 22);
            this.lightFixtureTab.Name = "lightFixtureTab";
            this.lightFixtureTab.Size = new System.Drawing.Size(316, 104);
            this.lightFixtureTab.TabIndex = 4;
            this.lightFixtureTab.Text = "Light Fixtures";
            this.lightFixtureTab.UseVisualStyleBackColor = true;
            // 
            // lightFixtureList
            // 
            this.lightFixtureList.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lightFixtureList.FormattingEnabled = true;
            this.lightFixtureList.Name = "lightFixtureList";
            this.lightFixtureList.TabIndex = 0;
            // 
            // removeButton
            // 
            this.removeButton.Location = new System.Drawing.Point(156, 273);
            this.removeButton.Name = "removeButton";
            this.removeButton.Size = new System.Drawing.Size(75, 23);
            this.removeButton.TabIndex = 4;
            this.removeButton.Text = "Remove";
            this.removeButton.UseVisualStyleBackColor = true;
            this.removeButton.Click += new System.EventHandler(this.RemoveObject);
            // 
            // removeAllButton
            // 
            this.removeAllButton.Location = new System.Drawing.Point(237, 273);
            this.removeAllButton.Name = "removeAllButton";
            this.removeAllButton.Size = new System.Drawing.Size(96, 23);
            this.removeAllButton.TabIndex = 5;
            this.removeAllButton.Text = "Remove All";
            this.removeAllButton.UseVisualStyleBackColor = true;
            this.removeAllButton.Click += new System.EventHandler(this.RemoveAllObjects);
            // 
            // ProjectGroupBox
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.Controls.Add(this.projectBox);
            this.Name = "ProjectGroupBox";
            this.Size = new System.Drawing.Size(344, 302);
            this.projectBox.ResumeLayout(false);
            this.projectBox.PerformLayout();
            this.objectTabs.ResumeLayout(false);
            this.sceneryTab.ResumeLayout(false);
            this.machineTab.ResumeLayout(false);
            this.controlTab.ResumeLayout(false);
            this.soundSceneryTab.ResumeLayout(false);
            this.lightFixtureTab.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.GroupBox projectBox;
        private System.Windows.Forms.Label label1;
        public System.Windows.Forms.ListBox bspList;
        private System.Windows.Forms.Label label2;
        public System.Windows.Forms.TabControl objectTabs;
        private System.Windows.Forms.TabPage sceneryTab;
        public System.Windows.Forms.ListBox sceneryList;
        private System.Windows.Forms.TabPage machineTab;
        public System.Windows.Forms.ListBox machineList;
        private System.Windows.Forms.TabPage controlTab;
        public System.Windows.Forms.ListBox controlList;
        private System.Windows.Forms.TabPage soundSceneryTab;
        public System.Windows.Forms.ListBox soundSceneryList;
        private System.Windows.Forms.TabPage lightFixtureTab;
        public System.Windows.Forms.ListBox lightFixtureList;
        public System.Windows.Forms.Button removeButton;
        public System.Windows.Forms.Button removeAllButton;
    }
}
