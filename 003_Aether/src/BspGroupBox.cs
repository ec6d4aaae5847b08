/*
 * A user control that shows one bsp of the current project: its lightmap bitmap name, its marker
 * names, and its portal and fog plane counts. Setting Index is the single entry point; it calls
 * ChangeIndex, which reads the bsp from CurrentProject.Project, fills the labels and list, and
 * picks a BspLock state that enables or disables the controls. The Edit and Export Bsp buttons
 * open modal dialogs for the bsp at the stored index.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Threading;
using System.Windows.Forms;

using Aether.TagDefinitions;
using TagInterfaceV2;

using System.IO;

using Tao.DevIl;
using System.Runtime.Remoting.Contexts;

namespace Aether
{
    public partial class BspGroupBox : UserControl
    {
        /// <summary>
        /// Position of the shown bsp in CurrentProject.Project.bsps; -1 means no bsp is selected.
        /// </summary>
        private int index;

        #region Bsp Lock
        private enum BspLockType
        {
            NoBsp,
            FullBsp,
            NoLightmaps
        }
        /// <summary>
        /// Write-only. NoBsp clears the shown data and disables the whole group box; FullBsp and
        /// NoLightmaps both enable it and differ only in whether the Edit button can be used.
        /// </summary>
        private BspLockType BspLock
        {
            set
            {
                switch (value)
                {
                    case BspLockType.NoBsp:
                        lightmapsBitmapLabel.Text = string.Empty;
                        bspMarkerList.Items.Clear();
                        PortalCount = 0;
                        FogPlaneCount = 0;
                        bspBox.Enabled = false;
                        break;
                    case BspLockType.FullBsp:
                        viewBitmapButton.Enabled = true;
                        bspBox.Enabled = true;
                        break;
                    case BspLockType.NoLightmaps:
                        viewBitmapButton.Enabled = false;
                        bspBox.Enabled = true;
                        break;
                }
            }
        }
        #endregion
        #region Properties
        public int Index
        {
            get
            {
                return index;
            }
            set
            {
                // The field is stored before ChangeIndex runs because ChangeIndex reads it. The
                // refresh runs on every set, even when the value is unchanged, so setting the same
                // index reloads the bsp.
                index = value;
                ChangeIndex();
            }
        }
        public int PortalCount
        {
            set
            {
                portalCountLabel.Text = "Portal Count: " + value.ToString();
            }
        }
        public int FogPlaneCount
        {
            set
            {
                fogPlaneCountLabel.Text = "Fog Plane Count: " + value.ToString();
            }
        }
        #endregion
        #region Core
        //Designer
        public BspGroupBox()
        {
            InitializeComponent();

            // Starts empty and disabled until a valid Index is set.
            BspLock = BspLockType.NoBsp;
        }

        /// <summary>
        /// Both early returns leave the control cleared and disabled, so a bsp is only read once
        /// the index is not -1 and a project is loaded.
        /// </summary>
        private void ChangeIndex()
        {
            //Check if this is actually a bsp
            if (index == -1)
            {
                BspLock = BspLockType.NoBsp;
                return;
            }

            //Check if there's a project loaded
            if (CurrentProject.Project == null)
            {
                BspLock = BspLockType.NoBsp;
                return;
            }

            //List all that stuff
            PortalCount = (CurrentProject.Project.bsps[index] as ProjectClass.ProjectTag.project_bsp).portals.Elements.Count;
            FogPlaneCount = (CurrentProject.Project.bsps[index] as ProjectClass.ProjectTag.project_bsp).fogPlanes.Elements.Count;

            bspMarkerList.Items.Clear();
            var MarkerList = (CurrentProject.Project.bsps.Elements[index] as ProjectClass.ProjectTag.project_bsp).bspMarkers.Elements;
            foreach (ProjectClass.ProjectTag.project_bsp.bsp_marker Marker in MarkerList)
            {
                // Only the bare file name is listed; for example "markers\door.marker" shows as
                // "door".
                bspMarkerList.Items.Add(Path.GetFileNameWithoutExtension(Marker.Name.Value));
            }
            MarkerList = null;

            //Check if there's lightmaps and open proper tabs
            if ((CurrentProject.Project.bsps[index] as ProjectClass.ProjectTag.project_bsp).lightmapBitmap.Value == string.Empty)
            {
                BspLock = BspLockType.NoLightmaps;
                lightmapsBitmapLabel.Text = "This bsp has no lightmaps.";
            }
            else
            {

                BspLock = BspLockType.FullBsp;
                // The lock is set first because it does not touch the label in this state.
                // Example: a path "maps\ruins\lightmap" is shown as "lightmap.bitmap".
                lightmapsBitmapLabel.Text = Path.GetFileName((CurrentProject.Project.bsps[index] as ProjectClass.ProjectTag.project_bsp).lightmapBitmap.Value) + ".bitmap";
            }
        }
        #endregion

        #region Events
        private void ViewLightmap(object sender, EventArgs e)
        {
            // The lightmapBitmap field itself, not its string value, is handed to the import
            // dialog, which is shown modally and disposed once it closes.
            Import CreateLightmap = new Import((CurrentProject.Project.bsps.Elements[index] as ProjectClass.ProjectTag.project_bsp).lightmapBitmap);
            CreateLightmap.ShowDialog();
            CreateLightmap.Dispose();
        }

        public void ExportBsp(object sender, EventArgs e)
        {
            // Modal export dialog for the bsp at the current index.
            Export bspExport = new Export(index);
            bspExport.ShowDialog();
        }
        #endregion
    }
}
