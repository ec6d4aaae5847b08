using System.Windows.Forms;
using TagInterfaceV2;

namespace Aether
{
    /// <summary>
    /// Placeholder for the bitmap Import window (Aether part 2): an empty dialog, so that
    /// BspGroupBox builds.
    /// </summary>
    public class Import : Form
    {
        public Import(TagReference bitmap)
        {
        }
    }
}
