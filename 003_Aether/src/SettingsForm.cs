using System.Windows.Forms;

namespace Aether
{
    /// <summary>
    /// Placeholder for the settings window (Aether part 2): an empty dialog, so that MainForm
    /// builds and starts.
    /// </summary>
    public class SettingsForm : Form
    {
    }
}
