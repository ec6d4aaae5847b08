using BSP_Tag_Converter_V2_5.Properties;

namespace BSP_Tag_Converter_V2_5
{
    partial class MainForm
    {

        private System.ComponentModel.IContainer components = null;

        private System.Windows.Forms.Label CurrentBSPLbl;
        private System.Windows.Forms.MenuStrip menuStrip1;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Button ConvModelBtn;
        private System.Windows.Forms.CheckBox UseQuotesChk;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.CheckBox IncMarkersChk;
        private System.Windows.Forms.ToolStripMenuItem fileToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem openBSPToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem convertBSPToolStripMenuItem;
        private System.Windows.Forms.TextBox MatLibTxt;
        private System.Windows.Forms.ComboBox BitmFormatCombo;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripMenuItem settingsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem1;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
        private System.Windows.Forms.ToolStripMenuItem gotoToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem dataFolderToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem tagsFolderToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
        private System.Windows.Forms.ToolStripMenuItem exitToolStripMenuItem;
        private System.Windows.Forms.OpenFileDialog OpenBSPDlg;
        private System.Windows.Forms.TreeView ShaderView;
        private System.Windows.Forms.CheckBox ExtractBitmChk;
        private System.Windows.Forms.CheckBox JustDiffChk;
        private System.Windows.Forms.CheckBox BitmOverwriteChk;
        private System.Windows.Forms.CheckBox IncLensMarkersChk;
        private System.Windows.Forms.CheckBox SeperateMatChk;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.CheckBox IncFogPlanes;
        private System.Windows.Forms.CheckBox IncPortals;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem2;
        private System.Windows.Forms.ToolStripMenuItem getScriptToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem aboutToolStripMenuItem;
        private System.Windows.Forms.SaveFileDialog SaveScriptDlg;
        private System.Windows.Forms.Label label4;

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

        #region Windows Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainForm));
            this.CurrentBSPLbl = new System.Windows.Forms.Label();
            this.menuStrip1 = new System.Windows.Forms.MenuStrip();
            this.fileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.openBSPToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.convertBSPToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.settingsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem2 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.gotoToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.dataFolderToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.tagsFolderToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.exitToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.getScriptToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.aboutToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.label1 = new System.Windows.Forms.Label();
            this.ConvModelBtn = new System.Windows.Forms.Button();
            this.UseQuotesChk = new System.Windows.Forms.CheckBox();
            this.label2 = new System.Windows.Forms.Label();
            this.IncMarkersChk = new System.Windows.Forms.CheckBox();
            this.MatLibTxt = new System.Windows.Forms.TextBox();
            this.BitmFormatCombo = new System.Windows.Forms.ComboBox();
            this.label3 = new System.Windows.Forms.Label();
            this.OpenBSPDlg = new System.Windows.Forms.OpenFileDialog();
            this.ShaderView = new System.Windows.Forms.TreeView();
            this.ExtractBitmChk = new System.Windows.Forms.CheckBox();
            this.JustDiffChk = new System.Windows.Forms.CheckBox();
            this.BitmOverwriteChk = new System.Windows.Forms.CheckBox();
            this.IncLensMarkersChk = new System.Windows.Forms.CheckBox();
            this.SeperateMatChk = new System.Windows.Forms.CheckBox();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.IncFogPlanes = new System.Windows.Forms.CheckBox();
            this.IncPortals = new System.Windows.Forms.CheckBox();
            this.SaveScriptDlg = new System.Windows.Forms.SaveFileDialog();
            this.label4 = new System.Windows.Forms.Label();
            this.menuStrip1.SuspendLayout();
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.SuspendLayout();
            // 
            // CurrentBSPLbl
            // 
            this.CurrentBSPLbl.AutoSize = true;
            this.CurrentBSPLbl.Location = new System.Drawing.Point(12, 29);
            this.CurrentBSPLbl.Name = "CurrentBSPLbl";
            this.CurrentBSPLbl.Size = new System.Drawing.Size(97, 13);
            this.CurrentBSPLbl.TabIndex = 0;
            this.CurrentBSPLbl.Text = "Current BSP: None";
            // 
            // menuStrip1
            // 
            this.menuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.fileToolStripMenuItem,
            this.getScriptToolStripMenuItem,
            this.aboutToolStripMenuItem});
            this.menuStrip1.Location = new System.Drawing.Point(0, 0);
            this.menuStrip1.Name = "menuStrip1";
            this.menuStrip1.Size = new System.Drawing.Size(446, 24);
            this.menuStrip1.TabIndex = 2;
            this.menuStrip1.Text = "menuStrip1";
            // 
            // fileToolStripMenuItem
            // 
            this.fileToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.openBSPToolStripMenuItem,
            this.convertBSPToolStripMenuItem,
            this.toolStripSeparator1,
            this.settingsToolStripMenuItem,
            this.toolStripMenuItem1,
            this.toolStripMenuItem2,
            this.toolStripSeparator2,
            this.gotoToolStripMenuItem,
            this.toolStripSeparator3,
            this.exitToolStripMenuItem});
            this.fileToolStripMenuItem.Name = "fileToolStripMenuItem";
            this.fileToolStripMenuItem.Size = new System.Drawing.Size(35, 20);
            this.fileToolStripMenuItem.Text = "File";
            // 
            // openBSPToolStripMenuItem
            // 
            this.openBSPToolStripMenuItem.Name = "openBSPToolStripMenuItem";
            this.openBSPToolStripMenuItem.Size = new System.Drawing.Size(204, 22);
            this.openBSPToolStripMenuItem.Text = "Open BSP";
            this.openBSPToolStripMenuItem.Click += new System.EventHandler(this.openBSPToolStripMenuItem_Click);
            // 
            // convertBSPToolStripMenuItem
            // 
            this.convertBSPToolStripMenuItem.Enabled = false;
            this.convertBSPToolStripMenuItem.Name = "convertBSPToolStripMenuItem";
            this.convertBSPToolStripMenuItem.Size = new System.Drawing.Size(204, 22);
            this.convertBSPToolStripMenuItem.Text = "Convert BSP";
            this.convertBSPToolStripMenuItem.Click += new System.EventHandler(this.convertBSPToolStripMenuItem_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(201, 6);
            // 
            // settingsToolStripMenuItem
            // 
            this.settingsToolStripMenuItem.Name = "settingsToolStripMenuItem";
            this.settingsToolStripMenuItem.Size = new System.Drawing.Size(204, 22);
            this.settingsToolStripMenuItem.Text = "Settings";
            this.settingsToolStripMenuItem.Click += new System.EventHandler(this.settingsToolStripMenuItem_Click);
            // 
            // toolStripMenuItem1
            // 
            this.toolStripMenuItem1.Name = "toolStripMenuItem1";
            this.toolStripMenuItem1.Size = new System.Drawing.Size(204, 22);
            this.toolStripMenuItem1.Text = "View Bitmap Debug File";
            this.toolStripMenuItem1.Click += new System.EventHandler(this.toolStripMenuItem1_Click);
            // 
            // toolStripMenuItem2
            // 
            this.toolStripMenuItem2.Name = "toolStripMenuItem2";
            this.toolStripMenuItem2.Size = new System.Drawing.Size(204, 22);
            this.toolStripMenuItem2.Text = "Delete Bitmap Debug File";
            this.toolStripMenuItem2.Click += new System.EventHandler(this.toolStripMenuItem2_Click);
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new System.Drawing.Size(201, 6);
            // 
            // gotoToolStripMenuItem
            // 
            this.gotoToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.dataFolderToolStripMenuItem,
            this.tagsFolderToolStripMenuItem});
            this.gotoToolStripMenuItem.Name = "gotoToolStripMenuItem";
            this.gotoToolStripMenuItem.Size = new System.Drawing.Size(204, 22);
            this.gotoToolStripMenuItem.Text = "Goto...";
            // 
            // dataFolderToolStripMenuItem
            // 
            this.dataFolderToolStripMenuItem.Name = "dataFolderToolStripMenuItem";
            this.dataFolderToolStripMenuItem.Size = new System.Drawing.Size(141, 22);
            this.dataFolderToolStripMenuItem.Text = "Data Folder";
            this.dataFolderToolStripMenuItem.Click += new System.EventHandler(this.dataFolderToolStripMenuItem_Click);
            // 
            // tagsFolderToolStripMenuItem
            // 
            this.tagsFolderToolStripMenuItem.Name = "tagsFolderToolStripMenuItem";
            this.tagsFolderToolStripMenuItem.Size = new System.Drawing.Size(141, 22);
            this.tagsFolderToolStripMenuItem.Text = "Tags Folder";
            this.tagsFolderToolStripMenuItem.Click += new System.EventHandler(this.tagsFolderToolStripMenuItem_Click);
            // 
            // toolStripSeparator3
            // 
            this.toolStripSeparator3.Name = "toolStripSeparator3";
            this.toolStripSeparator3.Size = new System.Drawing.Size(201, 6);
            // 
            // exitToolStripMenuItem
            // 
            this.exitToolStripMenuItem.Name = "exitToolStripMenuItem";
            this.exitToolStripMenuItem.Size = new System.Drawing.Size(204, 22);
            this.exitToolStripMenuItem.Text = "Exit";
            this.exitToolStripMenuItem.Click += new System.EventHandler(this.exitToolStripMenuItem_Click);
            // 
            // getScriptToolStripMenuItem
            // 
            this.getScriptToolStripMenuItem.Name = "getScriptToolStripMenuItem";
            this.getScriptToolStripMenuItem.Size = new System.Drawing.Size(66, 20);
            this.getScriptToolStripMenuItem.Text = "Get Script";
            this.getScriptToolStripMenuItem.Click += new System.EventHandler(this.getScriptToolStripMenuItem_Click);
            // 
            // aboutToolStripMenuItem
            // 
            this.aboutToolStripMenuItem.Name = "aboutToolStripMenuItem";
            this.aboutToolStripMenuItem.Size = new System.Drawing.Size(60, 20);
            this.aboutToolStripMenuItem.Text = "About...";
            this.aboutToolStripMenuItem.Click += new System.EventHandler(this.aboutToolStripMenuItem_Click);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(12, 42);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(60, 13);
            this.label1.TabIndex = 3;
            this.label1.Text = "Shader List";
            // 
            // ConvModelBtn
            // 
            this.ConvModelBtn.Enabled = false;
            this.ConvModelBtn.Location = new System.Drawing.Point(323, 58);
            this.ConvModelBtn.Name = "ConvModelBtn";
            this.ConvModelBtn.Size = new System.Drawing.Size(113, 23);
            this.ConvModelBtn.TabIndex = 4;
            this.ConvModelBtn.Text = "Convert Model";
            this.ConvModelBtn.UseVisualStyleBackColor = true;
            this.ConvModelBtn.Click += new System.EventHandler(this.ConvModelBtn_Click);
            // 
            // UseQuotesChk
            // 
            this.UseQuotesChk.AutoSize = true;
            this.UseQuotesChk.Location = new System.Drawing.Point(6, 19);
            this.UseQuotesChk.Name = "UseQuotesChk";
            this.UseQuotesChk.Size = new System.Drawing.Size(174, 17);
            this.UseQuotesChk.TabIndex = 6;
            this.UseQuotesChk.Text = "Use Quotations on Image Links";
            this.UseQuotesChk.UseVisualStyleBackColor = true;
            this.UseQuotesChk.CheckedChanged += new System.EventHandler(this.UseQuotesChk_CheckedChanged);
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(323, 124);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(78, 13);
            this.label2.TabIndex = 7;
            this.label2.Text = "Material Library";
            // 
            // IncMarkersChk
            // 
            this.IncMarkersChk.AutoSize = true;
            this.IncMarkersChk.Location = new System.Drawing.Point(186, 42);
            this.IncMarkersChk.Name = "IncMarkersChk";
            this.IncMarkersChk.Size = new System.Drawing.Size(126, 17);
            this.IncMarkersChk.TabIndex = 8;
            this.IncMarkersChk.Text = "Include BSP Markers";
            this.IncMarkersChk.UseVisualStyleBackColor = true;
            this.IncMarkersChk.CheckedChanged += new System.EventHandler(this.IncMarkersChk_CheckedChanged);
            // 
            // MatLibTxt
            // 
            this.MatLibTxt.Location = new System.Drawing.Point(326, 140);
            this.MatLibTxt.Name = "MatLibTxt";
            this.MatLibTxt.ReadOnly = true;
            this.MatLibTxt.Size = new System.Drawing.Size(110, 20);
            this.MatLibTxt.TabIndex = 9;
            // 
            // BitmFormatCombo
            // 
            this.BitmFormatCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.BitmFormatCombo.FormattingEnabled = true;
            this.BitmFormatCombo.Items.AddRange(new object[] {
            "TIF",
            "TGA",
            "DDS",
            "PNG",
            "BMP",
            "JPG"});
            this.BitmFormatCombo.Location = new System.Drawing.Point(326, 100);
            this.BitmFormatCombo.Name = "BitmFormatCombo";
            this.BitmFormatCombo.Size = new System.Drawing.Size(110, 21);
            this.BitmFormatCombo.TabIndex = 10;
            this.BitmFormatCombo.SelectedIndexChanged += new System.EventHandler(this.BitmFormatCombo_SelectedIndexChanged);
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(323, 84);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(71, 13);
            this.label3.TabIndex = 11;
            this.label3.Text = "Bitmap format";
            // 
            // ShaderView
            // 
            this.ShaderView.Location = new System.Drawing.Point(15, 58);
            this.ShaderView.Name = "ShaderView";
            this.ShaderView.Size = new System.Drawing.Size(302, 102);
            this.ShaderView.TabIndex = 13;
            // 
            // ExtractBitmChk
            // 
            this.ExtractBitmChk.AutoSize = true;
            this.ExtractBitmChk.Location = new System.Drawing.Point(6, 19);
            this.ExtractBitmChk.Name = "ExtractBitmChk";
            this.ExtractBitmChk.Size = new System.Drawing.Size(99, 17);
            this.ExtractBitmChk.TabIndex = 14;
            this.ExtractBitmChk.Text = "Extract Bitmaps";
            this.ExtractBitmChk.UseVisualStyleBackColor = true;
            this.ExtractBitmChk.CheckedChanged += new System.EventHandler(this.ExtractBitmChk_CheckedChanged);
            // 
            // JustDiffChk
            // 
            this.JustDiffChk.AutoSize = true;
            this.JustDiffChk.Location = new System.Drawing.Point(111, 19);
            this.JustDiffChk.Name = "JustDiffChk";
            this.JustDiffChk.Size = new System.Drawing.Size(110, 17);
            this.JustDiffChk.TabIndex = 15;
            this.JustDiffChk.Text = "Just Diffuse Maps";
            this.JustDiffChk.UseVisualStyleBackColor = true;
            this.JustDiffChk.CheckedChanged += new System.EventHandler(this.JustDiffChk_CheckedChanged);
            // 
            // BitmOverwriteChk
            // 
            this.BitmOverwriteChk.AutoSize = true;
            this.BitmOverwriteChk.Location = new System.Drawing.Point(227, 19);
            this.BitmOverwriteChk.Name = "BitmOverwriteChk";
            this.BitmOverwriteChk.Size = new System.Drawing.Size(111, 17);
            this.BitmOverwriteChk.TabIndex = 16;
            this.BitmOverwriteChk.Text = "Overwrite Bitmaps";
            this.BitmOverwriteChk.UseVisualStyleBackColor = true;
            this.BitmOverwriteChk.CheckedChanged += new System.EventHandler(this.BitmOverwriteChk_CheckedChanged);
            // 
            // IncLensMarkersChk
            // 
            this.IncLensMarkersChk.AutoSize = true;
            this.IncLensMarkersChk.Location = new System.Drawing.Point(6, 42);
            this.IncLensMarkersChk.Name = "IncLensMarkersChk";
            this.IncLensMarkersChk.Size = new System.Drawing.Size(154, 17);
            this.IncLensMarkersChk.TabIndex = 17;
            this.IncLensMarkersChk.Text = "Include Lens Flare Markers";
            this.IncLensMarkersChk.UseVisualStyleBackColor = true;
            this.IncLensMarkersChk.CheckedChanged += new System.EventHandler(this.IncLensMarkersChk_CheckedChanged);
            // 
            // SeperateMatChk
            // 
            this.SeperateMatChk.AutoSize = true;
            this.SeperateMatChk.Location = new System.Drawing.Point(186, 19);
            this.SeperateMatChk.Name = "SeperateMatChk";
            this.SeperateMatChk.Size = new System.Drawing.Size(124, 17);
            this.SeperateMatChk.TabIndex = 18;
            this.SeperateMatChk.Text = "Seperate By Material";
            this.SeperateMatChk.UseVisualStyleBackColor = true;
            this.SeperateMatChk.CheckedChanged += new System.EventHandler(this.SeperateMatChk_CheckedChanged);
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.ExtractBitmChk);
            this.groupBox1.Controls.Add(this.JustDiffChk);
            this.groupBox1.Controls.Add(this.BitmOverwriteChk);
            this.groupBox1.Location = new System.Drawing.Point(15, 166);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(421, 44);
            this.groupBox1.TabIndex = 19;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Bitmap Options";
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.IncFogPlanes);
            this.groupBox2.Controls.Add(this.IncPortals);
            this.groupBox2.Controls.Add(this.UseQuotesChk);
            this.groupBox2.Controls.Add(this.IncMarkersChk);
            this.groupBox2.Controls.Add(this.SeperateMatChk);
            this.groupBox2.Controls.Add(this.IncLensMarkersChk);
            this.groupBox2.Location = new System.Drawing.Point(15, 216);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(421, 93);
            this.groupBox2.TabIndex = 20;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Conversion Options";
            // 
            // IncFogPlanes
            // 
            this.IncFogPlanes.AutoSize = true;
            this.IncFogPlanes.Location = new System.Drawing.Point(186, 65);
            this.IncFogPlanes.Name = "IncFogPlanes";
            this.IncFogPlanes.Size = new System.Drawing.Size(117, 17);
            this.IncFogPlanes.TabIndex = 20;
            this.IncFogPlanes.Text = "Include Fog Planes";
            this.IncFogPlanes.UseVisualStyleBackColor = true;
            this.IncFogPlanes.CheckedChanged += new System.EventHandler(this.IncWeatherPolys_CheckedChanged);
            // 
            // IncPortals
            // 
            this.IncPortals.AutoSize = true;
            this.IncPortals.Location = new System.Drawing.Point(6, 65);
            this.IncPortals.Name = "IncPortals";
            this.IncPortals.Size = new System.Drawing.Size(96, 17);
            this.IncPortals.TabIndex = 19;
            this.IncPortals.Text = "Include Portals";
            this.IncPortals.UseVisualStyleBackColor = true;
            this.IncPortals.CheckedChanged += new System.EventHandler(this.IncPortals_CheckedChanged);
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.ForeColor = System.Drawing.SystemColors.AppWorkspace;
            this.label4.Location = new System.Drawing.Point(398, 29);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(38, 13);
            this.label4.TabIndex = 21;
            this.label4.Text = "V2.5.1";
            // 
            // MainForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(446, 318);
            this.Controls.Add(this.label4);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.ShaderView);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.BitmFormatCombo);
            this.Controls.Add(this.MatLibTxt);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.ConvModelBtn);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.CurrentBSPLbl);
            this.Controls.Add(this.menuStrip1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MainMenuStrip = this.menuStrip1;
            this.MaximizeBox = false;
            this.Name = "MainForm";
            this.Text = "BSP Tag Converter V2.5";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.MainForm_FormClosed);
            this.Load += new System.EventHandler(this.MainForm_Load);
            this.menuStrip1.ResumeLayout(false);
            this.menuStrip1.PerformLayout();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}
