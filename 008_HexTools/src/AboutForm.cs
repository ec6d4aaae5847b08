/*
 * Shows an About window with a banner image from the form's resources above a version line and a
 * credits line, each at a fixed pixel position. The constructor builds the controls through
 * InitializeComponent and then completes the version text. Dispose releases the component
 * container before the base form is disposed.
 */
using System;
using System.Windows;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;

namespace HexTools
{
    /// <summary>
    /// Summary description for About.
    /// </summary>
    public class AboutForm : System.Windows.Forms.Form
    {

        private System.Windows.Forms.PictureBox pictureBox;
        private System.Windows.Forms.Label versionLabel;
        private System.Windows.Forms.Label creditsLabel;
        /// <summary>
        /// Nothing in the shown code assigns this, so it stays null and the check in Dispose skips
        /// it.
        /// </summary>
        private System.ComponentModel.Container components = null;

        public AboutForm()
        {
            //
            // Required for Windows Form Designer support
            //
            this.InitializeComponent();

            // Must run after InitializeComponent, which creates the label and sets its text to the
            // "Version: " prefix that the product version is appended to.
            versionLabel.Text += System.Windows.Forms.Application.ProductVersion;
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }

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
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(AboutForm));
            this.pictureBox = new System.Windows.Forms.PictureBox();
            this.versionLabel = new System.Windows.Forms.Label();
            this.creditsLabel = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // pictureBox
            // 
            this.pictureBox.Image = ((System.Drawing.Image)(resources.GetObject("EPGS.Image")));
            this.pictureBox.Location = new System.Drawing.Point(0, 0);
            this.pictureBox.Name = "EPGS";
            this.pictureBox.Size = new System.Drawing.Size(544, 80);
            this.pictureBox.TabIndex = 0;
            this.pictureBox.TabStop = false;
            // 
            // versionLabel
            // 
            this.versionLabel.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.versionLabel.Location = new System.Drawing.Point(0, 80);
            this.versionLabel.Name = "label1";
            this.versionLabel.Size = new System.Drawing.Size(536, 23);
            this.versionLabel.TabIndex = 1;
            this.versionLabel.Text = "Version: ";
            this.versionLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft;
            // 
            // creditsLabel
            // 
            this.creditsLabel.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.creditsLabel.Location = new System.Drawing.Point(0, 104);
            this.creditsLabel.Name = "label2";
            this.creditsLabel.Size = new System.Drawing.Size(536, 32);
            this.creditsLabel.TabIndex = 2;
            this.creditsLabel.Text = "Programmed by: Melbetec\n With help from: MiviRix";
            // 
            // About
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(536, 141);
            this.Controls.Add(this.creditsLabel);
            this.Controls.Add(this.versionLabel);
            this.Controls.Add(this.pictureBox);
            this.Name = "About";
            this.Text = "About";
            this.ResumeLayout(false);

        }
        #endregion
    }
}
