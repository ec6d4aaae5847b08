/*
 * Builds a small centred dialog with no control box or taskbar entry. Its label and bar are public
 * fields that the code showing it sets directly.
 */
using System.Windows.Forms;

namespace BSP_Tag_Converter_V2_5
{
	/// <summary>
	/// Shown while a BSP loads or converts: a label naming the current stage and a bar that the
	/// callers step through it.
	/// </summary>
	public class ProgressForm : System.Windows.Forms.Form
	{
		public System.Windows.Forms.ProgressBar CurrentProgBar;
		public System.Windows.Forms.Label LoadingLbl;

		public ProgressForm()
		{
			InitializeComponent();
		}

		private void InitializeComponent()
		{
			this.CurrentProgBar = new System.Windows.Forms.ProgressBar();
			this.LoadingLbl = new System.Windows.Forms.Label();
			this.SuspendLayout();
			//
			//LoadingLbl
			//
			this.LoadingLbl.Location = new System.Drawing.Point(12, 9);
			this.LoadingLbl.Name = "LoadingLbl";
			this.LoadingLbl.Size = new System.Drawing.Size(360, 13);
			this.LoadingLbl.Text = "Loading:";
			//
			//CurrentProgBar
			//
			this.CurrentProgBar.Location = new System.Drawing.Point(12, 28);
			this.CurrentProgBar.Name = "CurrentProgBar";
			this.CurrentProgBar.Size = new System.Drawing.Size(360, 23);
			//
			//ProgressForm
			//
			this.ClientSize = new System.Drawing.Size(384, 63);
			this.ControlBox = false;
			this.Controls.Add(this.CurrentProgBar);
			this.Controls.Add(this.LoadingLbl);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Name = "ProgressForm";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Loading BSP";
			this.ResumeLayout(false);
		}
	}
}
