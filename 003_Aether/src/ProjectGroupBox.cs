using System.Windows.Forms;

namespace Aether
{
    /// <summary>
    /// The project panel, so far only as far as MainForm needs it to load a project: the list of
    /// the project's BSPs, filled when a project is loaded and emptied when none is. Placeholder
    /// for the full panel (Aether part 2).
    /// </summary>
    public class ProjectGroupBox : UserControl
    {
        public ListBox bspList = new ListBox();

        public enum ProjectLockType
        {
            NoProject,
            ProjectLoaded
        }

        public ProjectLockType ProjectLock
        {
            set
            {
                bspList.Items.Clear();
                if (value == ProjectLockType.ProjectLoaded)
                    foreach (ProjectClass.ProjectTag.project_bsp bsp in CurrentProject.Project.bsps.Elements)
                        bspList.Items.Add(bsp.bspFile.ToString());
            }
        }

        public ProjectGroupBox()
        {
            bspList.Dock = DockStyle.Fill;
            this.Controls.Add(bspList);
        }
    }
}
