/*
 * Shows a fixed-size, read-only window that lists a set of errors. The constructor lays out the
 * controls, clears the text box, then appends one block per error. Each block opens with a dashed
 * rule and gives the type, details and action taken, and one last rule closes the list.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using static Aether.ErrorHandler;

namespace Aether
{
    public class ErrorDialog : Form
    {
        private System.ComponentModel.IContainer components;
        private Label label1;
        private RichTextBox errorText;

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
            this.label1 = new System.Windows.Forms.Label();
            this.errorText = new System.Windows.Forms.RichTextBox();
            this.SuspendLayout();
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(9, 9);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(263, 13);
            this.label1.TabIndex = 1;
            this.label1.Text = "The following errors occurred during the last operation:";
            // 
            // errorText
            // 
            this.errorText.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.errorText.Location = new System.Drawing.Point(12, 25);
            this.errorText.Name = "errorText";
            this.errorText.ReadOnly = true;
            this.errorText.Size = new System.Drawing.Size(337, 358);
            this.errorText.TabIndex = 2;
            this.errorText.Text = "";
            // 
            // ErrorDialog
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(361, 395);
            this.Controls.Add(this.errorText);
            this.Controls.Add(this.label1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ErrorDialog";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.Text = "Errors";
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        public ErrorDialog(List<ErrorClass> Errors)
        {
            InitializeComponent();
            this.errorText.Text = string.Empty;
            foreach (ErrorClass error in Errors)
            {
                this.errorText.Text += "--------------------\n";
                this.errorText.Text +=  "Error type: " + error.type + "\n";
                this.errorText.Text +=  "Details: " + error.details + "\n";
                this.errorText.Text +=  "Action Taken: " + error.actionTaken + "\n";
            }
            // With an empty list, the box holds only this single rule.
            this.errorText.Text += "--------------------";
        }
    }
}
