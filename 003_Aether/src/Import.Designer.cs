namespace Aether
{
    partial class Import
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

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.framePanel = new System.Windows.Forms.FlowLayoutPanel();
            this.saveButton = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // framePanel
            // 
            this.framePanel.AutoScroll = true;
            this.framePanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown;
            this.framePanel.Location = new System.Drawing.Point(0, 0);
            this.framePanel.Name = "framePanel";
            this.framePanel.Size = new System.Drawing.Size(312, 400);
            this.framePanel.TabIndex = 0;
            this.framePanel.WrapContents = false;
            // 
            // saveButton
            // 
            this.saveButton.Location = new System.Drawing.Point(216, 406);
            this.saveButton.Name = "saveButton";
            this.saveButton.Size = new System.Drawing.Size(90, 23);
            this.saveButton.TabIndex = 1;
            this.saveButton.Text = "Save Bitmap";
            this.saveButton.UseVisualStyleBackColor = true;
            this.saveButton.Click += new System.EventHandler(this.SaveBitmap);
            // 
            // Import
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(312, 435);
            this.Controls.Add(this.framePanel);
            this.Controls.Add(this.saveButton);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Import";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.Text = "Bitmap";
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.FlowLayoutPanel framePanel;
        public System.Windows.Forms.Button saveButton;
    }
}
