namespace Aether
{
    partial class BitmapGroupBox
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
            this.BitmapBox = new System.Windows.Forms.GroupBox();
            this.exportButton = new System.Windows.Forms.Button();
            this.ditherSelectCombo = new System.Windows.Forms.ComboBox();
            this.importButton = new System.Windows.Forms.Button();
            this.label3 = new System.Windows.Forms.Label();
            this.resizeCheck = new System.Windows.Forms.CheckBox();
            this.heightLabel = new System.Windows.Forms.Label();
            this.viewBox = new System.Windows.Forms.PictureBox();
            this.widthLabel = new System.Windows.Forms.Label();
            this.BitmapBox.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.viewBox)).BeginInit();
            this.SuspendLayout();
            // 
            // BitmapBox
            // 
            this.BitmapBox.Controls.Add(this.exportButton);
            this.BitmapBox.Controls.Add(this.ditherSelectCombo);
            this.BitmapBox.Controls.Add(this.importButton);
            this.BitmapBox.Controls.Add(this.label3);
            this.BitmapBox.Controls.Add(this.resizeCheck);
            this.BitmapBox.Controls.Add(this.heightLabel);
            this.BitmapBox.Controls.Add(this.viewBox);
            this.BitmapBox.Controls.Add(this.widthLabel);
            this.BitmapBox.Location = new System.Drawing.Point(0, 0);
            this.BitmapBox.Name = "BitmapBox";
            this.BitmapBox.Size = new System.Drawing.Size(283, 127);
            this.BitmapBox.TabIndex = 1;
            this.BitmapBox.TabStop = false;
            this.BitmapBox.Text = "Bitmap";
            // 
            // exportButton
            // 
            this.exportButton.Location = new System.Drawing.Point(87, 97);
            this.exportButton.Name = "exportButton";
            this.exportButton.Size = new System.Drawing.Size(75, 23);
            this.exportButton.TabIndex = 4;
            this.exportButton.Text = "Export";
            this.exportButton.UseVisualStyleBackColor = true;
            // 
            // ditherSelectCombo
            // 
            this.ditherSelectCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ditherSelectCombo.FormattingEnabled = true;
            this.ditherSelectCombo.Items.AddRange(new object[] {
            "None",
            "Floyd-Steinberg",
            "JaJuNi",
            "Stucki",
            "Burkes",
            "Sierra",
            "Two Row Sierra",
            "Filter Lite"});
            this.ditherSelectCombo.Location = new System.Drawing.Point(163, 66);
            this.ditherSelectCombo.Name = "ditherSelectCombo";
            this.ditherSelectCombo.Size = new System.Drawing.Size(114, 21);
            this.ditherSelectCombo.TabIndex = 2;
            // 
            // importButton
            // 
            this.importButton.Location = new System.Drawing.Point(6, 97);
            this.importButton.Name = "importButton";
            this.importButton.Size = new System.Drawing.Size(75, 23);
            this.importButton.TabIndex = 3;
            this.importButton.Text = "Import";
            this.importButton.UseVisualStyleBackColor = true;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(84, 69);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(65, 13);
            this.label3.TabIndex = 7;
            this.label3.Text = "Dither Type:";
            // 
            // resizeCheck
            // 
            this.resizeCheck.AutoSize = true;
            this.resizeCheck.Location = new System.Drawing.Point(83, 43);
            this.resizeCheck.Name = "resizeCheck";
            this.resizeCheck.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            this.resizeCheck.Size = new System.Drawing.Size(105, 17);
            this.resizeCheck.TabIndex = 1;
            this.resizeCheck.Text = "Resize on Import";
            this.resizeCheck.UseVisualStyleBackColor = true;
            // 
            // heightLabel
            // 
            this.heightLabel.AutoSize = true;
            this.heightLabel.Location = new System.Drawing.Point(174, 19);
            this.heightLabel.Name = "heightLabel";
            this.heightLabel.Size = new System.Drawing.Size(50, 13);
            this.heightLabel.TabIndex = 2;
            this.heightLabel.Text = "Height: 0";
            // 
            // viewBox
            // 
            this.viewBox.BackColor = System.Drawing.Color.White;
            this.viewBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.viewBox.Location = new System.Drawing.Point(6, 19);
            this.viewBox.Name = "viewBox";
            this.viewBox.Size = new System.Drawing.Size(72, 72);
            this.viewBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.viewBox.TabIndex = 0;
            this.viewBox.TabStop = false;
            // 
            // widthLabel
            // 
            this.widthLabel.AutoSize = true;
            this.widthLabel.Location = new System.Drawing.Point(84, 19);
            this.widthLabel.Name = "widthLabel";
            this.widthLabel.Size = new System.Drawing.Size(47, 13);
            this.widthLabel.TabIndex = 1;
            this.widthLabel.Text = "Width: 0";
            // 
            // BitmapGroupBox
            // 
            this.AllowDrop = true;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.BitmapBox);
            this.Name = "BitmapGroupBox";
            this.Size = new System.Drawing.Size(283, 127);
            this.DragEnter += new System.Windows.Forms.DragEventHandler(this.BitmapGroupBox_DragEnter);
            this.BitmapBox.ResumeLayout(false);
            this.BitmapBox.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.viewBox)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.GroupBox BitmapBox;
        private System.Windows.Forms.ComboBox ditherSelectCombo;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.CheckBox resizeCheck;
        private System.Windows.Forms.Label heightLabel;
        private System.Windows.Forms.PictureBox viewBox;
        private System.Windows.Forms.Label widthLabel;
        public System.Windows.Forms.Button exportButton;
        public System.Windows.Forms.Button importButton;
    }
}
