/*
 * Dialog for choosing and saving the tags directory. SettingsS is read when the form loads, so it
 * must be set first; the box shows its folder only when BTCConfig.BTC exists beside the executable
 * and is non-empty. Change picks a folder and marks an edit, OK saves SettingsS through
 * ConfigurationProcessor.SaveConfig and disposes the form, and Cancel closes only when a folder is
 * already known.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.IO;

using BSP_Tag_Converter_V2_5;
namespace BSP_Tag_Converter_V2_5
{
	public class SettingsFrm : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Button CancelBtn;
		private System.Windows.Forms.TextBox TagsDir;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Button SaveBtn;
		private System.Windows.Forms.Button ChangeBtn;
		private System.Windows.Forms.FolderBrowserDialog CETagsDirDlg;

		//required designer variable
		private System.ComponentModel.Container components = null;

		//Custom Vars
		private bool _ConfigChangedBool = false;
		public SettingsStruct SettingsS;
		//Constructor
		public SettingsFrm()
		{
			//This call is required by the Windows Form Designer.
			InitializeComponent();
		}


		//clean up any resources being used.
		protected override void Dispose(bool disposing)
		{
			if (disposing) {
				if (!(components == null)) {
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[System.Diagnostics.DebuggerStepThrough()]private void InitializeComponent()
		{
			this.CancelBtn = new System.Windows.Forms.Button();
			this.TagsDir = new System.Windows.Forms.TextBox();
			this.label1 = new System.Windows.Forms.Label();
			this.SaveBtn = new System.Windows.Forms.Button();
			this.ChangeBtn = new System.Windows.Forms.Button();
			this.CETagsDirDlg = new System.Windows.Forms.FolderBrowserDialog();
			this.SuspendLayout();
			//
			//CancelBtn
			//
			this.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.CancelBtn.Location = new System.Drawing.Point(392, 51);
			this.CancelBtn.Name = "CancelBtn";
			this.CancelBtn.Size = new System.Drawing.Size(123, 23);
			this.CancelBtn.TabIndex = 0;
			this.CancelBtn.Text = "Cancel";
			this.CancelBtn.UseVisualStyleBackColor = true;
			this.CancelBtn.Click += new System.EventHandler(CancelBtn_Click);
			//
			//TagsDir
			//
			this.TagsDir.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.TagsDir.Location = new System.Drawing.Point(15, 25);
			this.TagsDir.Name = "TagsDir";
			this.TagsDir.ReadOnly = true;
			this.TagsDir.Size = new System.Drawing.Size(500, 20);
			this.TagsDir.TabIndex = 3;
			//
			//Label1
			//
			this.label1.AutoSize = true;
			this.label1.Location = new System.Drawing.Point(12, 9);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(121, 13);
			this.label1.TabIndex = 4;
			this.label1.Text = "Halo CE Tags Directory:";
			//
			//SaveBtn
			//
			this.SaveBtn.Location = new System.Drawing.Point(263, 51);
			this.SaveBtn.Name = "SaveBtn";
			this.SaveBtn.Size = new System.Drawing.Size(123, 23);
			this.SaveBtn.TabIndex = 5;
			this.SaveBtn.Text = "OK";
			this.SaveBtn.UseVisualStyleBackColor = true;
			this.SaveBtn.Click += new System.EventHandler(SaveBtn_Click);
			//
			//ChangeBtn
			//
			this.ChangeBtn.Location = new System.Drawing.Point(15, 51);
			this.ChangeBtn.Name = "ChangeBtn";
			this.ChangeBtn.Size = new System.Drawing.Size(123, 23);
			this.ChangeBtn.TabIndex = 6;
			this.ChangeBtn.Text = "Change";
			this.ChangeBtn.UseVisualStyleBackColor = true;
			this.ChangeBtn.Click += new System.EventHandler(ChangeBtn_Click);
			//
			//SettingsFrm
			//
			this.AutoScaleDimensions = new System.Drawing.SizeF(6.0f, 13.0f);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(525, 86);
			this.ControlBox = false;
			this.Controls.Add(this.ChangeBtn);
			this.Controls.Add(this.SaveBtn);
			this.Controls.Add(this.label1);
			this.Controls.Add(this.TagsDir);
			this.Controls.Add(this.CancelBtn);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D;
			this.MaximizeBox = false;
			this.MaximumSize = new System.Drawing.Size(535, 122);
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(535, 122);
			this.Name = "SettingsFrm";
			this.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.ShowIcon = false;
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Settings";
			this.TopMost = true;
			this.Load += new System.EventHandler(SettingsFrm_Load);
			this.ResumeLayout(false);
			this.PerformLayout();
		}

		//Methods

		private void SettingsFrm_Load(System.Object sender, System.EventArgs e)
		{
			ConfigurationProcessor CProcessor = new ConfigurationProcessor();

			// An empty or absent config file leaves the box blank, so OK refuses to save until
			// Change is used.
			if (File.Exists(Application.StartupPath + "\\BTCConfig.BTC")) {
				FileInfo ConFile = new FileInfo(Application.StartupPath + "\\BTCConfig.BTC");

				if (ConFile.Length > 0) {
					TagsDir.Text = SettingsS.TagsFolder;
				}
			}
		}

		private void ChangeBtn_Click(System.Object sender, System.EventArgs e)
		{
			CETagsDirDlg.ShowNewFolderButton = false;
			CETagsDirDlg.Description = "Select your 'Tags' directory";

			// Any dialog result other than Cancel counts as a choice.
			if (CETagsDirDlg.ShowDialog() != DialogResult.Cancel) {
				TagsDir.Text = CETagsDirDlg.SelectedPath;
				_ConfigChangedBool = true;
			} else {
				_ConfigChangedBool = false;
			}
		}

		private void SaveBtn_Click(System.Object sender, System.EventArgs e)
		{
			// The box is read-only, so it holds text only when it was loaded from SettingsS or set
			// through Change.
			if (TagsDir.Text == "") {
				MessageBox.Show("You must enter your Halo CE Tags directory", "Warning..", MessageBoxButtons.OK, MessageBoxIcon.Warning);
			} else {
				SettingsS.TagsFolder = TagsDir.Text;
				ConfigurationProcessor CProccessor = new ConfigurationProcessor();
				CProccessor.SaveConfig(SettingsS);
                this.Dispose();
            }
		}

		private void CancelBtn_Click(System.Object sender, System.EventArgs e)
		{
			// Without an edit, SettingsS must already hold a folder. After an edit, the user must
			// confirm losing it, and the config file must exist, before the form closes.
			if (TagsDir.Text == "") {
				MessageBox.Show("You must enter your Halo CE Tags directory", "Warning..", MessageBoxButtons.OK, MessageBoxIcon.Warning);
			} else {
				if (_ConfigChangedBool == false) {
					if (SettingsS.TagsFolder == null | SettingsS.TagsFolder == "") {
						MessageBox.Show("You must enter your Halo CE Tags directory", "Warning..", MessageBoxButtons.OK, MessageBoxIcon.Warning);
					} else {
                        this.Dispose();
                    }
				} else {
					if (SettingsS.TagsFolder == null | SettingsS.TagsFolder == "") {
						MessageBox.Show("Cancelling would not set a tags directory. You must set your tags directory.", "Warning..", MessageBoxButtons.OK, MessageBoxIcon.Warning);
					} else {
						if (MessageBox.Show("Changes have not been saved, are you sure you want to continue?", "Warning", MessageBoxButtons.YesNo) == System.Windows.Forms.DialogResult.Yes) {
							if (!File.Exists(Application.StartupPath + "\\BTCConfig.BTC")) {
								MessageBox.Show("Cancelling would not set a tags directory. You must set your tags directory.", "Important!");
							} else {
								this.Enabled = false;
                                this.Dispose();
                            }
						}
					}

				}



			}
		}


	}
}
