/*
 * Main window for managing the game's map files. Event handlers collect file names into an
 * ImportMoveHelper, either from checked list rows or from dialog and drag-and-drop selections, and
 * start a background thread that runs the matching mmHelper method. Those worker threads report
 * back through the Progress, Status and AddToList setters and delClearMapList. Each of these
 * marshals onto the UI thread with Invoke before touching controls. The selected tab decides the
 * target list: index 0 means the active maps, and any other index means the inactive ones.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using System.Diagnostics;
using System.Threading;
using ICSharpCode.SharpZipLib.Zip;

namespace HaloMapsManager {
    public partial class mainWindow : Form {
        /// <summary>
        /// The constructor gives this helper a reference back to the form, so its worker threads
        /// can reach the setters and delClearMapList below.
        /// </summary>
        private mmHelper HaloHelper;	// Reference to the main helper class

        #region Delegate Functions Threads

        /// <summary>
        /// Delegate types that match the __del* handlers, because Control.Invoke needs a delegate
        /// to run a method on the UI thread.
        /// </summary>
        public delegate void _delClearListMaps();
        private delegate void _delListMaps(MapItem mI);
        private delegate void _delUpdateProgress(int val);
        private delegate void _delUpdateStatus(string val);

        #endregion

        #region Public Properties

        /// <summary>
        /// Invoke blocks the calling worker thread until the UI thread has set the bar. A value
        /// outside the bar's Minimum to Maximum range makes the progress bar throw, and that
        /// exception comes back through Invoke.
        /// </summary>
        public int Progress {
            set {
                _delUpdateProgress h = new _delUpdateProgress(__delUpdateProgress);
                this.Invoke(h, new object[] { value });
            }
        }

        /// <summary>
        /// The handler adds the "Status: " prefix, so callers pass only the message text.
        /// </summary>
        public string Status {
            set {
                _delUpdateStatus h = new _delUpdateStatus(__delUpdateStatus);
                this.Invoke(h, new object[] { value });
            }
        }

        /// <summary>
        /// Write-only property. Each assignment appends one entry to the list that the item's AddTo
        /// field selects and updates that list's counter.
        /// </summary>
        public MapItem AddToList {
            set {
                _delListMaps h = new _delListMaps(__delListMaps);
                this.Invoke(h, new object[] { value });
            }
        }

        #endregion

        #region Construction/Destruction

        /// <summary>
        /// InitializeComponent must run first so the controls exist. The back-reference must be set
        /// before Load makes the helper fill the lists.
        /// </summary>
        public mainWindow() {
            InitializeComponent();
            HaloHelper = new mmHelper();
            HaloHelper.MainWindow = this;
        }

        #endregion

        #region Form Control Events

        /// <summary>
        /// Load fires after the window handle exists, which the Invoke-based setters need when the
        /// helper reports entries.
        /// </summary>
        private void mainWindow_Load(object sender, EventArgs e) {
            HaloHelper.GetMapList();
        }

        private void mnu101_Open_Click(object sender, EventArgs e) {
            // explorer.exe opens the folder (Mono cannot hand a bare folder path to the shell).
            Process.Start("explorer.exe", HaloHelper.HaloCEActiveMapsFolder);
        }

        private void mnu103_Exit_Click(object sender, EventArgs e) {
            this.Close();
        }

        /// <summary>
        /// Toggles the toolbar and keeps the View menu check mark in step with its visibility.
        /// </summary>
        private void mnu201_Toolbar_Click(object sender, EventArgs e) {
            mainToolstrip.Visible = !mainToolstrip.Visible;
            mnu201_Toolbar.Checked = mainToolstrip.Visible;
        }

        /// <summary>
        /// Import is refused while the game runs. The copy runs on a background thread so the
        /// window stays responsive, and IsBackground stops the thread from keeping the process
        /// alive after the window closes.
        /// </summary>
        private void mnu301_ImportMaps_Click(object sender, EventArgs e) {
            if (HaloHelper.isHaloRunning()) {
                MessageBox.Show(this, "You cannot import maps while Halo is running.", "Import Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            using (OpenFileDialog d = new OpenFileDialog()) {
                d.Title = "Import Maps";
                d.Multiselect = true;
                d.Filter = "Supported|*.map;*.zip";
                // Only Cancel aborts; any other dialog result goes on with the selected files.
                if (d.ShowDialog() == DialogResult.Cancel) return;
                ImportMoveHelper helper;
                helper.FileNames = d.FileNames;
                // The selected tab picks the target: index 0 casts to AcIn value 0, and any other
                // tab casts to value 1.
                helper.MoveMapsTo = (AcIn)(mapCenter.SelectedIndex == 0 ? 0 : 1);
                Thread importMapsThread = new Thread(new ParameterizedThreadStart(HaloHelper.ImportMaps));
                importMapsThread.IsBackground = true;
                importMapsThread.Start(helper);
            }
        }

        private void mnu303_DeleteMaps_Click(object sender, EventArgs e) {
            if (HaloHelper.isHaloRunning()) {
                MessageBox.Show(this, "You cannot delete maps while Halo is running.", "Delete Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            // The second button (No) is the default, so pressing Enter does not delete anything.
            DialogResult ResultOfDelete = MessageBox.Show(this, "Are you sure you wanto permanently delete the checked maps(s)?", "Comfirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
            if (ResultOfDelete == DialogResult.No) return;
            List<string> MapsToDelete = new List<string>();
            ListView lsvCurrent = (mapCenter.SelectedIndex == 0) ? lsvActiveMaps : lsvInactiveMaps;
            for (int i = 0; i < lsvCurrent.Items.Count; i++) {
                // Checked names found in SystemMaps are left out. For example, if "a.map" and a
                // listed system map are both checked, only "a.map" is passed on.
                if (lsvCurrent.Items[i].Checked) if (HaloHelper.SystemMaps.IndexOf(lsvCurrent.Items[i].Text) == -1) MapsToDelete.Add(lsvCurrent.Items[i].Text);
            }
            ImportMoveHelper helper;
            helper.FileNames = MapsToDelete.ToArray();
            // Tells DeleteMaps which folder the names belong to, using the same tab-to-AcIn
            // mapping as import.
            helper.MoveMapsTo = (AcIn)(mapCenter.SelectedIndex == 0 ? 0 : 1);
            Thread deleteThread = new Thread(new ParameterizedThreadStart(HaloHelper.DeleteMaps));
            deleteThread.IsBackground = true;
            deleteThread.Start(helper);
        }

        private void mnu305_CheckAll_Click(object sender, EventArgs e) {
            // Applies only to the list on the visible tab. The other tab's check marks stay as
            // they are.
            if(mapCenter.SelectedIndex == 0) for (int i = 0; i < lsvActiveMaps.Items.Count; i++) lsvActiveMaps.Items[i].Checked = true;
            else for (int i = 0; i < lsvInactiveMaps.Items.Count; i++) lsvInactiveMaps.Items[i].Checked = true;
        }

        private void mnu306_UncheckAll_Click(object sender, EventArgs e) {
            if (mapCenter.SelectedIndex == 0) for (int i = 0; i < lsvActiveMaps.Items.Count; i++) lsvActiveMaps.Items[i].Checked = false;
            else for (int i = 0; i < lsvInactiveMaps.Items.Count; i++) lsvInactiveMaps.Items[i].Checked = false;
        }

        private void mnu308_Refresh_Click(object sender, EventArgs e) {
            HaloHelper.GetMapList();
        }

        private void mnu401_About_Click(object sender, EventArgs e) {
            using (winAbout helper = new winAbout()) {
                helper.ShowDialog();
            }
        }

        /// <summary>
        /// The key is fetched and handed to the dialog before it is shown, so the dialog opens with
        /// it already set.
        /// </summary>
        private void mnu403_MyKeyIs_Click(object sender, EventArgs e) {
            using (winCDKey helper = new winCDKey()) {
                helper.HaloCDKey = HaloHelper.FetchKey();
                helper.ShowDialog();
            }
        }

        /// <summary>
        /// The toolbar buttons forward to the matching menu handlers, so both paths share the same
        /// running-game checks and confirmations.
        /// </summary>
        private void stripOpenMaps_Click(object sender, EventArgs e) {
            mnu101_Open_Click(sender, e);
        }

        private void stripCheckAll_Click(object sender, EventArgs e) {
            mnu305_CheckAll_Click(sender, e);
        }

        private void stripUncheckAll_Click(object sender, EventArgs e) {
            mnu306_UncheckAll_Click(sender, e);
        }

        private void stripImport_Click(object sender, EventArgs e) {
            mnu301_ImportMaps_Click(sender, e);
        }

        private void stripDelete_Click(object sender, EventArgs e) {
            mnu303_DeleteMaps_Click(sender, e);
        }

        /// <summary>
        /// The command box text is passed as typed, including when it is empty or is not one of the
        /// listed entries.
        /// </summary>
        private void stripLaunch_Click(object sender, EventArgs e) {
            if (HaloHelper.isHaloRunning()) {
                MessageBox.Show(this, "Halo is already running.", "Launch Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            HaloHelper.LaunchHalo(stripCommands.Text);
        }

        private void stripHelp_Click(object sender, EventArgs e) {
            mnu401_About_Click(sender, e);
        }

        /// <summary>
        /// Only file drops are accepted; anything else gets DragDropEffects.None and the no-drop
        /// cursor.
        /// </summary>
        private void lsvActiveMaps_DragEnter(object sender, DragEventArgs e) {
            if (e.Data.GetDataPresent(DataFormats.FileDrop)) e.Effect = DragDropEffects.All;
            else e.Effect = DragDropEffects.None;
        }

        /// <summary>
        /// Dropped files always go to the active folder, whichever tab is selected.
        /// </summary>
        private void lsvActiveMaps_DragDrop(object sender, DragEventArgs e) {
            if (HaloHelper.isHaloRunning()) {
                MessageBox.Show(this, "You cannot import maps while Halo is running.", "Import Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            ImportMoveHelper helper;
            // A FileDrop payload is an array of full paths, so it can be handed to ImportMaps in
            // the same form as the dialog's FileNames.
            helper.FileNames = (string[])e.Data.GetData(DataFormats.FileDrop);
            helper.MoveMapsTo = AcIn.Active;
            Thread importMapsThread = new Thread(new ParameterizedThreadStart(HaloHelper.ImportMaps));
            importMapsThread.IsBackground = true;
            importMapsThread.Start(helper);
        }

        private void lsvInativeMaps_DragEnter(object sender, DragEventArgs e) {
            if (e.Data.GetDataPresent(DataFormats.FileDrop)) e.Effect = DragDropEffects.All;
            else e.Effect = DragDropEffects.None;
        }

        /// <summary>
        /// Same as the active list's drop handler, except the target is AcIn.Inactive.
        /// </summary>
        private void lsvInativeMaps_DragDrop(object sender, DragEventArgs e) {
            if (HaloHelper.isHaloRunning()) {
                MessageBox.Show(this, "You cannot import maps while Halo is running.", "Import Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            ImportMoveHelper helper;
            helper.FileNames = (string[])e.Data.GetData(DataFormats.FileDrop);
            helper.MoveMapsTo = AcIn.Inactive;
            Thread importMapsThread = new Thread(new ParameterizedThreadStart(HaloHelper.ImportMaps));
            importMapsThread.IsBackground = true;
            importMapsThread.Start(helper);
        }

        /// <summary>
        /// Reads only the active list, whatever tab is selected. With nothing checked, an empty
        /// array is still passed to a new thread.
        /// </summary>
        private void bnMoveInactive_Click(object sender, EventArgs e) {
            if (HaloHelper.isHaloRunning()) {
                MessageBox.Show(this, "You cannot move maps while Halo is running.", "Move Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            List<string> FilesToMove = new List<string>();
            for (int i = 0; i < this.lsvActiveMaps.Items.Count; i++) if (this.lsvActiveMaps.Items[i].Checked) FilesToMove.Add(this.lsvActiveMaps.Items[i].Text);
            ImportMoveHelper helper;
            helper.MoveMapsTo = AcIn.Inactive;
            helper.FileNames = FilesToMove.ToArray();
            Thread MoveMapsThread = new Thread(new ParameterizedThreadStart(HaloHelper.MoveMaps));
            MoveMapsThread.IsBackground = true;
            MoveMapsThread.Start(helper);
        }

        /// <summary>
        /// Mirror of bnMoveInactive_Click: checked inactive names are moved to the active folder.
        /// </summary>
        private void bnMoveActive_Click(object sender, EventArgs e) {
            if (HaloHelper.isHaloRunning()) {
                MessageBox.Show(this, "You cannot move maps while Halo is running.", "Move Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            List<string> FilesToMove = new List<string>();
            for (int i = 0; i < this.lsvInactiveMaps.Items.Count; i++) if (this.lsvInactiveMaps.Items[i].Checked) FilesToMove.Add(this.lsvInactiveMaps.Items[i].Text);
            ImportMoveHelper helper;
            helper.MoveMapsTo = AcIn.Active;
            helper.FileNames = FilesToMove.ToArray();
            Thread MoveMapsThread = new Thread(new ParameterizedThreadStart(HaloHelper.MoveMaps));
            MoveMapsThread.IsBackground = true;
            MoveMapsThread.Start(helper);
        }

        #endregion

        #region Main Program Delegate Handlers

        private void processImportsThread(object _FileNames) {
            string[] FileNames = (string[])_FileNames;
        }

        /// <summary>
        /// Runs on the UI thread, reached through the Progress setter.
        /// </summary>
        private void __delUpdateProgress(int val) {
            statusProgress.Value = val;
        }

        private void __delUpdateStatus(string val) {
            statusStatus.Text = "Status: " + val;
        }

        /// <summary>
        /// Clears both lists and resets both counters to 0. It is public so the UI thread can call
        /// it directly; worker threads go through delClearMapList.
        /// </summary>
        public void __delClearListMaps() {
            lsvActiveMaps.Items.Clear();
            lsvInactiveMaps.Items.Clear();
            lblTotalActive.Text = "Total Active Maps: 0";
            lblTotalInactive.Text = "Total Inactive Maps: 0";
        }

        /// <summary>
        /// Invoke blocks the worker until clearing finishes, so entries it adds afterward through
        /// AddToList are not wiped.
        /// </summary>
        public void delClearMapList() {
            this.Invoke(new _delClearListMaps(__delClearListMaps));
        }

        /// <summary>
        /// Counters are recomputed from Items.Count after each add, so the third active entry shows
        /// "Total Active Maps: 3". Any AddTo value other than Active goes to the inactive list.
        /// </summary>
        private void __delListMaps(MapItem mI) {
            if (mI.AddTo == AddItemTo.Active) {
                lsvActiveMaps.Items.Add(mI.MapEntry);
                lblTotalActive.Text = "Total Active Maps: " + lsvActiveMaps.Items.Count;
            } else {
                lsvInactiveMaps.Items.Add(mI.MapEntry);
                lblTotalInactive.Text = "Total Inactive Maps: " + lsvInactiveMaps.Items.Count;
            }
        }

        #endregion


    }
}
