using System.Drawing;
using System.Windows.Forms;

namespace HaloMapsManager {
    /// <summary>
    /// "What's My CD Key?" (Ctrl+K): shows the key that mainWindow hands in, read-only so that it
    /// can be copied.
    /// </summary>
    public class winCDKey : Form {
        private TextBox txtCDKey = new TextBox();

        public winCDKey() {
            this.Text = "What's My CD Key?";
            this.ClientSize = new Size(260, 40);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.StartPosition = FormStartPosition.CenterParent;
            txtCDKey.ReadOnly = true;
            txtCDKey.SetBounds(10, 10, 240, 20);
            this.Controls.Add(txtCDKey);
        }

        public string HaloCDKey {
            set { txtCDKey.Text = value; }
        }
    }
}
