namespace Aether
{
    partial class BspGroupBox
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
            this.bspBox = new System.Windows.Forms.GroupBox();
            this.fogPlaneCountLabel = new System.Windows.Forms.Label();
            this.portalCountLabel = new System.Windows.Forms.Label();
            this.exportButton = new System.Windows.Forms.Button();
            this.label5 = new System.Windows.Forms.Label();
            this.lightmapsBitmapLabel = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.viewBitmapButton = new System.Windows.Forms.Button();
            this.markerTabs = new System.Windows.Forms.TabControl();
            this.bspMarkerTab = new System.Windows.Forms.TabPage();
            this.bspMarkerList = new System.Windows.Forms.ListBox();
            this.bspBox.SuspendLayout();
            this.markerTabs.SuspendLayout();
            this.bspMarkerTab.SuspendLayout();
            this.SuspendLayout();
            // 
            // bspBox
            // 
            this.bspBox.Controls.Add(this.fogPlaneCountLabel);
            this.bspBox.Controls.Add(this.portalCountLabel);
            this.bspBox.Controls.Add(this.exportButton);
            this.bspBox.Controls.Add(this.label5);
            this.bspBox.Controls.Add(this.lightmapsBitmapLabel);
            this.bspBox.Controls.Add(this.label3);
            this.bspBox.Controls.Add(this.viewBitmapButton);
            this.bspBox.Controls.Add(this.markerTabs);
            this.bspBox.Location = new System.Drawing.Point(0, 0);
            this.bspBox.Name = "bspBox";
            this.bspBox.Size = new System.Drawing.Size(344, 302);
            this.bspBox.TabIndex = 3;
            this.bspBox.TabStop = false;
            this.bspBox.Text = "Bsp Details:";
            // 
            // fogPlaneCountLabel
            // 
            this.fogPlaneCountLabel.AutoSize = true;
            this.fogPlaneCountLabel.Location = new System.Drawing.Point(6, 261);
            this.fogPlaneCountLabel.Name = "fogPlaneCountLabel";
            this.fogPlaneCountLabel.Size = new System.Drawing.Size(89, 13);
            this.fogPlaneCountLabel.TabIndex = 12;
            this.fogPlaneCountLabel.Text = "Fog Plane Count:";
            // 
            // portalCountLabel
            // 
            this.portalCountLabel.AutoSize = true;
            this.portalCountLabel.Location = new System.Drawing.Point(27, 245);
            this.portalCountLabel.Name = "portalCountLabel";
            this.portalCountLabel.Size = new System.Drawing.Size(68, 13);
            this.portalCountLabel.TabIndex = 11;
            this.portalCountLabel.Text = "Portal Count:";
            // 
            // exportButton
            // 
            this.exportButton.Location = new System.Drawing.Point(237, 273);
            this.exportButton.Name = "exportButton";
            this.exportButton.Size = new System.Drawing.Size(96, 23);
            this.exportButton.TabIndex = 4;
            this.exportButton.Text = "Export Bsp";
            this.exportButton.UseVisualStyleBackColor = true;
            this.exportButton.Click += new System.EventHandler(this.ExportBsp);
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(6, 53);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(48, 13);
            this.label5.TabIndex = 9;
            this.label5.Text = "Markers:";
            // 
            // lightmapsBitmapLabel
            // 
            this.lightmapsBitmapLabel.AutoSize = true;
            this.lightmapsBitmapLabel.Location = new System.Drawing.Point(22, 36);
            this.lightmapsBitmapLabel.Name = "lightmapsBitmapLabel";
            this.lightmapsBitmapLabel.Size = new System.Drawing.Size(45, 13);
            this.lightmapsBitmapLabel.TabIndex = 2;
            this.lightmapsBitmapLabel.Text = "$Bitmap";
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(6, 18);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(93, 13);
            this.label3.TabIndex = 1;
            this.label3.Text = "Lightmaps Bitmap:";
            // 
            // viewBitmapButton
            // 
            this.viewBitmapButton.Location = new System.Drawing.Point(243, 31);
            this.viewBitmapButton.Name = "viewBitmapButton";
            this.viewBitmapButton.Size = new System.Drawing.Size(90, 23);
            this.viewBitmapButton.TabIndex = 1;
            this.viewBitmapButton.Text = "Edit";
            this.viewBitmapButton.UseVisualStyleBackColor = true;
            this.viewBitmapButton.Click += new System.EventHandler(this.ViewLightmap);
            // 
            // markerTabs
            // 
            this.markerTabs.Controls.Add(this.bspMarkerTab);
            this.markerTabs.Location = new System.Drawing.Point(9, 69);
            this.markerTabs.Name = "markerTabs";
            this.markerTabs.SelectedIndex = 0;
            this.markerTabs.Size = new System.Drawing.Size(324, 173);
            this.markerTabs.TabIndex = 2;
            // 
            // bspMarkerTab
            // 
            this.bspMarkerTab.Controls.Add(this.bspMarkerList);
            this.bspMarkerTab.Location = new System.Drawing.Point(4, 22);
            this.bspMarkerTab.Name = "bspMarkerTab";
            this.bspMarkerTab.Padding = new System.Windows.Forms.Padding(3);
            this.bspMarkerTab.Size = new System.Drawing.Size(316, 147);
            this.bspMarkerTab.TabIndex = 0;
            this.bspMarkerTab.Text = "BSP Markers";
            this.bspMarkerTab.UseVisualStyleBackColor = true;
            // 
            // bspMarkerList
            // 
            this.bspMarkerList.FormattingEnabled = true;
            this.bspMarkerList.Location = new System.Drawing.Point(0, 0);
            this.bspMarkerList.Name = "bspMarkerList";
            this.bspMarkerList.Size = new System.Drawing.Size(316, 147);
            this.bspMarkerList.TabIndex = 3;
            // 
            // BspGroupBox
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.Controls.Add(this.bspBox);
            this.Name = "BspGroupBox";
            this.Size = new System.Drawing.Size(344, 302);
            this.bspBox.ResumeLayout(false);
            this.bspBox.PerformLayout();
            this.markerTabs.ResumeLayout(false);
            this.bspMarkerTab.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion

        public System.Windows.Forms.GroupBox bspBox;
        public System.Windows.Forms.Button exportButton;
        public System.Windows.Forms.Label label5;
        public System.Windows.Forms.Label lightmapsBitmapLabel;
        public System.Windows.Forms.Label label3;
        public System.Windows.Forms.Button viewBitmapButton;
        public System.Windows.Forms.TabControl markerTabs;
        public System.Windows.Forms.TabPage bspMarkerTab;
        public System.Windows.Forms.ListBox bspMarkerList;
        private System.Windows.Forms.Label fogPlaneCountLabel;
        private System.Windows.Forms.Label portalCountLabel;
    }
}
