namespace Aether
{
    partial class StatusDialog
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

        private void InitializeComponent()
        {
            this.statusLabel = new System.Windows.Forms.Label();
            this.workingImage = new System.Windows.Forms.PictureBox();
            ((System.ComponentModel.ISupportInitialize)(this.workingImage)).BeginInit();
            this.SuspendLayout();
            // 
            // statusLabel
            // 
            this.statusLabel.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.statusLabel.Location = new System.Drawing.Point(-1, 108);
            this.statusLabel.Name = "statusLabel";
            this.statusLabel.Size = new System.Drawing.Size(348, 23);
            this.statusLabel.TabIndex = 2;
            this.statusLabel.Text = "Exporting Lightmap mesh";
            this.statusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // workingImage
            // 
            this.workingImage.ErrorImage = null;
            this.workingImage.Image = global::Aether.Properties.Resources.workingImage;
            this.workingImage.Location = new System.Drawing.Point(126, 3);
            this.workingImage.Name = "workingImage";
            this.workingImage.Size = new System.Drawing.Size(96, 96);
            this.workingImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.workingImage.TabIndex = 1;
            this.workingImage.TabStop = false;
            // 
            // StatusDialog
            // 
            this.BackColor = System.Drawing.SystemColors.Control;
            this.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.Controls.Add(this.statusLabel);
            this.Controls.Add(this.workingImage);
            this.Name = "StatusDialog";
            this.Size = new System.Drawing.Size(346, 134);
            ((System.ComponentModel.ISupportInitialize)(this.workingImage)).EndInit();
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.PictureBox workingImage;
        private System.Windows.Forms.Label statusLabel;
    }
}
