using System;
using System.IO;
using System.Windows.Forms;

using Aether.ProjectClass;
using TagInterfaceV2;

namespace Aether
{
    /// <summary>
    /// The project panel: the project's BSPs (MainForm shows the selected one in BspGroupBox) and
    /// its object markers by kind, listed once per object tag. Removing markers here marks the
    /// project as changed.
    /// </summary>
    public partial class ProjectGroupBox : UserControl
    {
        public enum ProjectLockType
        {
            NoProject,
            ProjectLoaded
        }

        /// <summary>
        /// Write-only: empties the lists, and with a loaded project fills them again from
        /// CurrentProject.Project.
        /// </summary>
        public ProjectLockType ProjectLock
        {
            set
            {
                bspList.Items.Clear();
                foreach (ListBox list in ObjectLists)
                {
                    list.Items.Clear();
                }
                if (value == ProjectLockType.ProjectLoaded)
                {
                    foreach (ProjectTag.project_bsp bsp in CurrentProject.Project.bsps.Elements)
                    {
                        bspList.Items.Add(Path.GetFileName(bsp.bspFile.Value));
                    }
                    Block[] objects = { CurrentProject.Project.sceneryObjects, CurrentProject.Project.machineObjects,
                        CurrentProject.Project.controlObjects, CurrentProject.Project.soundSceneryObjects,
                        CurrentProject.Project.lightFixtureObjects };
                    for (int i = 0; i < objects.Length; i++)
                    {
                        foreach (ProjectTag.project_object_markers marker in objects[i].Elements)
                        {
                            // Named as Project.removeObjectMarker compares them.
                            string name = Path.GetFileNameWithoutExtension(marker.objectTag.Value);
                            if (!ObjectLists[i].Items.Contains(name))
                            {
                                ObjectLists[i].Items.Add(name);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// One list per tab, in the order of Project.ObjectType.
        /// </summary>
        private ListBox[] ObjectLists
        {
            get { return new ListBox[] { sceneryList, machineList, controlList, soundSceneryList, lightFixtureList }; }
        }

        public ProjectGroupBox()
        {
            InitializeComponent();
        }

        private void RemoveObject(object sender, EventArgs e)
        {
            ListBox list = ObjectLists[objectTabs.SelectedIndex];
            if (list.SelectedIndex == -1)
            {
                return;
            }
            CurrentProject.Project.removeObjectMarker((Project.ObjectType)objectTabs.SelectedIndex, list.SelectedItem as string);
            list.Items.RemoveAt(list.SelectedIndex);
            CurrentProject.ProjectChanged = true;
        }

        private void RemoveAllObjects(object sender, EventArgs e)
        {
            CurrentProject.Project.removeAllObjectMarker((Project.ObjectType)objectTabs.SelectedIndex);
            ObjectLists[objectTabs.SelectedIndex].Items.Clear();
            CurrentProject.ProjectChanged = true;
        }
    }
}
