namespace Aether
{
    partial class ResizeControl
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
            this.currentSizeLabel = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.widthUpDown = new System.Windows.Forms.NumericUpDown();
            this.label2 = new System.Windows.Forms.Label();
            this.heightUpDown = new System.Windows.Forms.NumericUpDown();
            this.continueButton = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.widthUpDown)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.heightUpDown)).BeginInit();
            this.SuspendLayout();
            // 
            // currentSizeLabel
            // 
            this.currentSizeLabel.AutoSize = true;
            this.currentSizeLabel.Location = new System.Drawing.Point(3, 5);
            this.currentSizeLabel.Name = "currentSizeLabel";
            this.currentSizeLabel.Size = new System.Drawing.Size(95, 13);
            this.currentSizeLabel.TabIndex = 0;
            this.currentSizeLabel.Text = "Current Size: 0 x 0";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(3, 31);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(63, 13);
            this.label1.TabIndex = 1;
            this.label1.Text = "New Width:";
            // 
            // widthUpDown
            // 
            this.widthUpDown.Location = new System.Drawing.Point(72, 29);
            this.widthUpDown.Maximum = new decimal(new int[] { 4096, 0, 0, 0 });
            this.widthUpDown.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            this.widthUpDown.Name = "widthUpDown";
            this.widthUpDown.Size = new System.Drawing.Size(60, 20);
            this.widthUpDown.TabIndex = 2;
            this.widthUpDown.Value = new decimal(new int[] { 1, 0, 0, 0 });
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(138, 31);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(66, 13);
            this.label2.TabIndex = 3;
            this.label2.Text = "New Height:";
            // 
            // heightUpDown
            // 
            this.heightUpDown.Location = new System.Drawing.Point(207, 29);
            this.heightUpDown.Maximum = new decimal(new int[] { 4096, 0, 0, 0 });
            this.heightUpDown.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            this.heightUpDown.Name = "heightUpDown";
            this.heightUpDown.Size = new System.Drawing.Size(60, 20);
            this.heightUpDown.TabIndex = 4;
            this.heightUpDown.Value = new decimal(new int[] { 1, 0, 0, 0 });
            // 
            // continueButton
            // 
            this.continueButton.Location = new System.Drawing.Point(192, 70);
            this.continueButton.Name = "continueButton";
            this.continueButton.Size = new System.Drawing.Size(75, 23);
            this.continueButton.TabIndex = 5;
            this.continueButton.Text = "Continue";
            this.continueButton.UseVisualStyleBackColor = true;
            // 
            // ResizeControl
            // 
            this.Controls.Add(this.currentSizeLabel);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.widthUpDown);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.heightUpDown);
            this.Controls.Add(this.continueButton);
            this.Name = "ResizeControl";
            this.Size = new System.Drawing.Size(271, 96);
            ((System.ComponentModel.ISupportInitialize)(this.widthUpDown)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.heightUpDown)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private System.Windows.Forms.Label currentSizeLabel;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.NumericUpDown widthUpDown;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.NumericUpDown heightUpDown;
        public System.Windows.Forms.Button continueButton;
    }
}
