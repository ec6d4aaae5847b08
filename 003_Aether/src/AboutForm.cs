using System.Windows.Forms;

namespace Aether
{
    /// <summary>
    /// Placeholder for the About box (Aether part 2): an empty dialog, so that MainForm builds.
    /// </summary>
    public class AboutForm : Form
    {
    }
}
