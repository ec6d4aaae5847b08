namespace Aether
{
    partial class StatusDialogSmall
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
            this.statusLabel = new System.Windows.Forms.Label();
            this.workingImage = new System.Windows.Forms.PictureBox();
            ((System.ComponentModel.ISupportInitialize)(this.workingImage)).BeginInit();
            this.SuspendLayout();
            // 
            // statusLabel
            // 
            this.statusLabel.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.statusLabel.Location = new System.Drawing.Point(0, 78);
            this.statusLabel.Name = "statusLabel";
            this.statusLabel.Size = new System.Drawing.Size(271, 18);
            this.statusLabel.TabIndex = 2;
            this.statusLabel.Text = "Status: Exporting Lightmap mesh";
            this.statusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // workingImage
            // 
            this.workingImage.ErrorImage = null;
            this.workingImage.Image = global::Aether.Properties.Resources.workingImageSmall;
            this.workingImage.InitialImage = global::Aether.Properties.Resources.workingImageSmall;
            this.workingImage.Location = new System.Drawing.Point(95, 3);
            this.workingImage.Name = "workingImage";
            this.workingImage.Size = new System.Drawing.Size(72, 72);
            this.workingImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.workingImage.TabIndex = 1;
            this.workingImage.TabStop = false;
            // 
            // StatusDialogSmall
            // 
            this.BackColor = System.Drawing.SystemColors.Control;
            this.Controls.Add(this.statusLabel);
            this.Controls.Add(this.workingImage);
            this.Name = "StatusDialogSmall";
            this.Size = new System.Drawing.Size(271, 96);
            ((System.ComponentModel.ISupportInitialize)(this.workingImage)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.PictureBox workingImage;
        private System.Windows.Forms.Label statusLabel;
    }
}
