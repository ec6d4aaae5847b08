/*
 * Runs the project lifecycle for the main window: it creates a project from a scenario tag, opens,
 * saves and closes projects, and keeps a list of recent projects and the settings. The lockType
 * setter enables or disables the menu items, toolbar buttons and the two group boxes for each
 * state, and working shows or hides the status overlay. Long loads and saves run on a background
 * thread while the UI thread polls IsAlive, refreshing SD and pumping messages with
 * Application.DoEvents. Shared state lives in the static CurrentProject and ErrorHandler:
 * background work fills them and the UI thread checks them afterwards. A.settings.recentProjects
 * holds up to four paths, newest first, and SetRecent mirrors them onto four menu items.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;

using Aether.Settings;

using HexTools;
using TagInterfaceV2;

using A = Aether.Settings.SettingsManager;
using SBD = System.Windows.Forms.SaveFileDialog;
using WF = System.Windows.Forms;

namespace Aether
{
    public partial class MainForm : Form
    {
        /// <summary>
        /// Status overlay created once for the form's lifetime; working adds it to and removes it
        /// from Controls, and the constructor positions it.
        /// </summary>
        private StatusDialog SD = new StatusDialog();
        /// <summary>
        /// Backing field only: writing it directly changes no controls, so the constructor and
        /// handlers assign through lockType so that the enabled states follow.
        /// </summary>
        private LockType locktype = LockType.NoProject;
        /// <summary>
        /// Each case first sets a whole collection and then re-enables the exceptions, so the loops
        /// must stay ahead of the individual assignments or the exceptions would be overwritten.
        /// </summary>
        private LockType lockType
        {
            get { return locktype; }
            set
            {
                locktype = value;
                switch (value)
                {
                    // Needs CurrentProject.Project to be non-null, because the export check reads
                    // its bsps; None is only assigned after a project has been built or loaded.
                    case LockType.None:
                        foreach (WF.ToolStripItem item in fileToolStripMenuItem.DropDownItems)
                        {
                            item.Enabled = true;
                        }

                        foreach (WF.ToolStripItem item in toolStrip1.Items)
                        {
                            item.Enabled = true;
                        }
                        this.PG.Enabled = true;
                        this.BG.Enabled = true;
                        // A project without BSPs has nothing to export.
                        exportProjectToolStripMenuItem.Enabled = exportProjectStripButton.Enabled = CurrentProject.Project.bsps.Elements.Count > 0;
                        break;
                    // The recent items are enabled here, but hidden ones stay hidden because
                    // Visible is not touched; SetRecent decides which slots show and whether the
                    // first one is usable.
                    case LockType.NoProject:
                        foreach (WF.ToolStripItem item in fileToolStripMenuItem.DropDownItems)
                        {
                            item.Enabled = false;
                        }

                        newProjectToolStripMenuItem.Enabled = true;
                        openProjectToolStripMenuItem.Enabled = true;
                        settingsToolStripMenuItem.Enabled = true;
                        exitToolStripMenuItem.Enabled = true;
                        recentProject1.Enabled = true;
                        recentProject2.Enabled = true;
                        recentProject3.Enabled = true;
                        recentProject4.Enabled = true;

                        foreach (WF.ToolStripItem item in toolStrip1.Items)
                        {
                            item.Enabled = false;
                        }

                        newProjectStripButton.Enabled = true;
                        openProjectStripButton.Enabled = true;

                        // An Index of -1 is the value this form gives BG whenever no project is
                        // shown.
                        this.BG.Index = -1;

                        this.PG.Enabled = false;
                        this.BG.Enabled = false;
                        break;
                    // Used while the folder in settings.hekFolder fails CheckFolderSuitability;
                    // only Settings and Exit stay usable until a suitable folder is chosen.
                    case LockType.SettingsOnly:
                        foreach (WF.ToolStripItem item in fileToolStripMenuItem.DropDownItems)
                        {
                            item.Enabled = false;
                        }

                        settingsToolStripMenuItem.Enabled = true;
                        exitToolStripMenuItem.Enabled = true;

                        foreach (WF.ToolStripItem item in toolStrip1.Items)
                        {
                            item.Enabled = false;
                        }
                        this.BG.Index = -1;

                        this.PG.Enabled = false;
                        this.BG.Enabled = false;
                        break;
                    // Used while a background load or save runs; the File menu itself stays
                    // enabled so Exit remains reachable while everything else is locked.
                    case LockType.Working:
                        foreach (WF.ToolStripItem item in fileToolStripMenuItem.DropDownItems)
                        {
                            item.Enabled = false;
                        }
                        fileToolStripMenuItem.Enabled = true;
                        exitToolStripMenuItem.Enabled = true;

                        foreach (WF.ToolStripItem item in toolStrip1.Items)
                        {
                            item.Enabled = false;
                        }
                        this.PG.Enabled = false;
                        this.BG.Enabled = false;
                        break;
                    default:
                        break;

                }  
            }
        }
        /// <summary>
        /// Write-only switch for the overlay: true adds SD and brings it above the group boxes,
        /// false removes it. Callers pair it with the Working lock.
        /// </summary>
        private bool working
        {
            set
            {
                if (value)
                {
                    this.Controls.Add(SD);
                    SD.BringToFront();
                }
                else
                {
                    this.Controls.Remove(SD);
                }
            }
        }

        /// <summary>
        /// The lock states that the lockType setter switches between.
        /// </summary>
        enum LockType : int
        {
            None = 0,
            NoProject = 1,
            SettingsOnly = 2,
            Working = 3
        }

        /// <summary>
        /// Write-only move-to-front with a cap of four entries. Example: [a,b,c,d] plus c removes
        /// c, giving [a,b,d], then inserts it at the front, giving [c,a,b,d]; [a,b,c,d] plus e
        /// drops d, giving [e,a,b,c]. Only the in-memory settings change; they are written to disk
        /// by A.Save on closing.
        /// </summary>
        private string AddRecent
        {
            set
            {
                if (A.settings.recentProjects.Contains(value))
                {
                    A.settings.recentProjects.Remove(value);
                }
                if (A.settings.recentProjects.Count == 4)
                {
                    A.settings.recentProjects.RemoveAt(3);
                }
                A.settings.recentProjects.Insert(0, value);
                SetRecent();
            }
        }

        /// <summary>
        /// cmdArg is compared with string.Empty, so callers pass an empty string when there is no
        /// argument. Settings must load before the folder checks, and the first check opens the
        /// settings dialog; the second check, after that dialog, sets the starting lock.
        /// </summary>
        public MainForm(string cmdArg)
        {
            SD.Location = new System.Drawing.Point(186, 112);
            InitializeComponent();
            SettingsManager.Load();
            if (!SettingsManager.CheckFolderSuitability(A.settings.hekFolder))
            {
                SettingsForm SF = new SettingsForm();
                WF.MessageBox.Show("Please select your HEK installation folder.", "Attention", MessageBoxButtons.OK);
                SF.ShowDialog();
            }
            if (!SettingsManager.CheckFolderSuitability(A.settings.hekFolder))
            {
                MessageBox.Show("A suitable HEK installation folder has not been selected. You will have to select a suitable folder to continue.", "Error", MessageBoxButtons.OK);
                lockType = LockType.SettingsOnly;
            }
            else
            {
                lockType = LockType.NoProject;
            }
            // A selection of -1, as when the list is cleared, is ignored so BG keeps its last
            // index; other selections make BG show the chosen BSP.
            this.PG.bspList.SelectedIndexChanged += new System.EventHandler((object b, System.EventArgs e) =>
            {
                if (PG.bspList.SelectedIndex != -1)
                {
                    BG.Index = PG.bspList.SelectedIndex;
                }
            });
            SetRecent();
            // Both export controls call BG.ExportBsp directly, so export acts on whatever BSP BG
            // currently holds.
            this.exportProjectToolStripMenuItem.Click += new System.EventHandler(this.BG.ExportBsp);
            this.exportProjectStripButton.Click += new System.EventHandler(this.BG.ExportBsp);

            //If an argument is put in with the exe it pretends it's an open project: This allows file association 
            //if it finds "" then it needs to strip them out
            if (cmdArg != string.Empty)
            {
                // Removes quotation marks around a path so File.Exists and Path functions receive
                // the bare path.
                cmdArg = cmdArg.Replace("\"", string.Empty);
                if (!File.Exists(cmdArg))
                {
                    MessageBox.Show(cmdArg + " does not exist.", "File Missing", MessageBoxButtons.OK);
                }
                else switch (Path.GetExtension(cmdArg).ToLower())
                    {
                        // A scenario argument asks where to save the new project, defaulting to
                        // the scenario's folder and name; Show is called first because the
                        // constructor runs before the form is normally displayed, so the overlay
                        // can be seen during the load.
                        case ".scenario":
                            System.Windows.Forms.SaveFileDialog SFD = new System.Windows.Forms.SaveFileDialog();
                            SFD.InitialDirectory = Path.GetDirectoryName(cmdArg);
                            SFD.FileName = Path.GetFileNameWithoutExtension(cmdArg);
                            SFD.Filter = "Aether Project (*.aeth) | *.aeth";
                            SFD.AddExtension = true;
                            if (SFD.ShowDialog() == DialogResult.OK)
                            {
                                this.Show();
                                NewProject(cmdArg, SFD.FileName);
                            }
                            break;
                        case ".aeth":
                            this.Show();
                            OpenProject(cmdArg);
                            break;
                        // Tag types that cannot be opened directly only produce a message
                        // explaining why.
                        case ".scenario_structure_bsp":
                            MessageBox.Show("BSP tags must be loaded via a parent scenario tag.", "Incorrect File Type", MessageBoxButtons.OK);
                            break;
                        case ".aemk":
                            MessageBox.Show("AEMK files are opened in a 3D modelling package using the scripts provided.", "Incorrect File Type", MessageBoxButtons.OK);
                            break;
                        default:
                            MessageBox.Show(Path.GetExtension(cmdArg) + " is an unknown file type.", "Incorrect File Type", MessageBoxButtons.OK);
                            break;
                    }
            }
        }

        /// <summary>
        /// Fills one menu item per list entry, then clears the slots beyond the list's length.
        /// Names longer than 20 characters are cut to 17 and given "...", giving 20: a 29-character
        /// file name shows its first 17 characters and then the dots. Tags are set to boxed ints
        /// equal to the list index, which OpenProjectRecent reads back.
        /// </summary>
        public void SetRecent()
        {
            int value;
            // Equals Count in both branches; entries at index 4 or above match no item in the loop
            // and are ignored.
            value = A.settings.recentProjects.Count == 4 ? 4 : A.settings.recentProjects.Count;
            for (int i = 0; i < value; i++)
            {
                string Name = Path.GetFileName(A.settings.recentProjects[i]);
                if (Name.Length > 20)
                {
                    Name = Name.Remove(17);
                    Name += "...";
                }
                if (i == 0)
                {
                    recentProject1.Text = Name;
                    recentProject1.Tag = 0;
                    recentProject1.Enabled = true;
                }
                if (i == 1)
                {
                    recentProject2.Text = Name;
                    recentProject2.Tag = 1;
                    recentProject2.Visible = true;
                }
                if (i == 2)
                {
                    recentProject3.Text = Name;
                    recentProject3.Tag = 2;
                    recentProject3.Visible = true;
                }
                if (i == 3)
                {
                    recentProject4.Text = Name;
                    recentProject4.Tag = 3;
                    recentProject4.Visible = true;
                }
            }
            if (A.settings.recentProjects.Count < 4)
            {
                recentProject4.Text = string.Empty;
                recentProject4.Tag = null;
                recentProject4.Visible = false;
            }
            if (A.settings.recentProjects.Count < 3)
            {
                recentProject3.Text = string.Empty;
                recentProject3.Tag = null;
                recentProject3.Visible = false;
            }
            if (A.settings.recentProjects.Count < 2)
            {
                recentProject2.Text = string.Empty;
                recentProject2.Tag = null;
                recentProject2.Visible = false;
            }
            // The first slot is disabled rather than hidden so it can show the "No Recent
            // Projects" text.
            if (A.settings.recentProjects.Count < 1)
            {
                recentProject1.Text = "No Recent Projects";
                recentProject1.Tag = null;
                recentProject1.Enabled = false;
            }
        }

        /// <summary>
        /// Offers to save unsaved changes, then asks for a source scenario and a target .aeth;
        /// cancelling either dialog returns with nothing changed.
        /// </summary>
        public void NewProjectBtn(object sender, System.EventArgs e)
        {
            // if we already have a project loaded, save the old one out!
            if (CurrentProject.ProjectChanged)
            {
                DialogResult DR = MessageBox.Show("Changes will be lost. Do you wish to save?", "Warning", MessageBoxButtons.YesNo);
                if (DR == DialogResult.Yes)
                {
                    SaveProject(new Object(), new EventArgs());
                }
            }
            OpenFileDialog OF = new OpenFileDialog();
            // Plain string concatenation with no separator, so "tags" is joined straight onto the
            // stored folder text.
            OF.InitialDirectory = A.settings.hekFolder + "tags";
            OF.Filter = "Scenario (*.scenario) | *.scenario";
            OF.AddExtension = true;
            if (OF.ShowDialog() == DialogResult.Cancel)
            {
                return;
            }
            SBD SBD = new SBD();
            SBD.InitialDirectory = Path.GetDirectoryName(OF.FileName);
            SBD.FileName = Path.GetFileNameWithoutExtension(OF.FileName);
            SBD.Filter = "Aether Project (*.aeth) | *.aeth";
            SBD.AddExtension = true;
            if (SBD.ShowDialog() == DialogResult.Cancel)
            {
                return;
            }
            if (!File.Exists(OF.FileName))
            {
                // Recorded in ErrorHandler rather than shown in a message box.
                ErrorHandler.AddError(new ErrorHandler.ErrorClass("File I/O", Path.GetFileName(OF.FileName) + " does not exist.", "New Project Aborted"));
                return;
            }
            NewProject(OF.FileName, SBD.FileName);
        }

        /// <summary>
        /// Creates a new project
        /// </summary>
        /// <param name="scenarioFile">The .scenario tag to create the project off of</param>
        /// <param name="saveFile">The .aeth save file</param>
        public void NewProject(string scenarioFile, string saveFile)
        {
            // Locks the UI and clears the previous project before loading. ProjectLocation is set
            // now, so a later SaveProject writes to the chosen .aeth.
            lockType = LockType.Working;
            working = true;
            this.PG.ProjectLock = ProjectGroupBox.ProjectLockType.NoProject;
            this.BG.Index = -1;
            CurrentProject.Project = null;
            CurrentProject.ProjectLocation = saveFile;
            // this is the long, in-depth process of loading a scenario.
            Thread FileLoad = new Thread(new ThreadStart(delegate
                {
                    // Errors from building the project are expected to be recorded in
                    // ErrorHandler; they are checked once the thread finishes.
                    CurrentProject.Project = new ProjectClass.Project(scenarioFile);
                }));
            FileLoad.IsBackground = true;
            FileLoad.Start();
            // Polls until the thread ends, copying ProjectStatus into the overlay; DoEvents keeps
            // the window painting while the Working lock leaves only Exit usable.
            while (FileLoad.IsAlive)
            {
                SD.statusText = "Loading Scenario: " + CurrentProject.ProjectStatus;
                SD.UpdateForm();
                Application.DoEvents();
            }
            // Rolls everything back to the no-project state, shows the collected errors and clears
            // them so later checks start empty.
            if (ErrorHandler.ErrorsHaveOccured)
            {
                CurrentProject.Project = null;
                CurrentProject.ProjectLocation = string.Empty;
                this.working = false;
                lockType = LockType.NoProject;
                this.PG.ProjectLock = ProjectGroupBox.ProjectLockType.NoProject;
                this.BG.Index = -1;
                ErrorHandler.ShowErrors();
                ErrorHandler.ClearErrors();
                return;
            }
            // Writes 16 zero bytes ahead of the project data; OpenProject skips these first 16
            // bytes before loading.
            EndianWriter EW = new EndianWriter(saveFile, EndianState.Little, true);
            EW.Write(new byte[16]);
            FileLoad = new Thread(new ThreadStart(delegate
                {
                    CurrentProject.Project.Save(EW);
                }));
            FileLoad.IsBackground = true;
            FileLoad.Start();
            while (FileLoad.IsAlive)
            {
                SD.statusText = "Saving Project";
                SD.UpdateForm();

                Application.DoEvents();
            }
            EW.Close();
            // Unlocking to None happens only after Project is set, because the None case reads its
            // BSP count.
            this.PG.ProjectLock = ProjectGroupBox.ProjectLockType.ProjectLoaded;
            SD.statusText = "Done!";
            this.working = false;
            lockType = LockType.None;
            this.AddRecent = saveFile;
            CurrentProject.ProjectChanged = false;

            // Selecting the first BSP fires the SelectedIndexChanged handler, which sets BG.Index
            // to 0.
            if (CurrentProject.Project.bsps.Elements.Count >= 1)
            {
                PG.bspList.SelectedIndex = 0;
            }
            else
            {
                this.BG.Index = -1;
            }
        }
        /// <summary>
        /// The Tag cast only gives a value for the boxed ints SetRecent stores, so an empty slot
        /// with a null Tag does nothing.
        /// </summary>
        public void OpenProjectRecent(object sender, EventArgs e)
        {
            // if we already have a project loaded, save the old one out!
            if (CurrentProject.ProjectChanged)
            {
                DialogResult DR = MessageBox.Show("All changes will be lost. Do you wish to save?", "Warning", MessageBoxButtons.YesNo);
                if (DR == DialogResult.Yes)
                {
                    SaveProject(new Object(), new EventArgs());
                }
            }
            int? item = (sender as ToolStripMenuItem).Tag as int?;
            if (item != null)
            {
                if (File.Exists(A.settings.recentProjects[item.Value]))
                {
                    OpenProject(A.settings.recentProjects[item.Value]);
                }
                else
                {
                    MessageBox.Show("That project file no longer exists, open cancelled", "Error", MessageBoxButtons.OK);
                    // A missing file is dropped from the list and the menu is rebuilt, so the
                    // remaining entries and their indexes shift up.
                    A.settings.recentProjects.RemoveAt(item.Value);
                    SetRecent();
                }
            }
            // OpenProject returns early or finishes even when it has recorded errors, possibly
            // still locked; this block restores the no-project state and shows them.
            if (ErrorHandler.ErrorsHaveOccured)
            {
                CurrentProject.Project = null;
                CurrentProject.ProjectLocation = string.Empty;
                working = false;
                lockType = LockType.NoProject;
                this.PG.ProjectLock = ProjectGroupBox.ProjectLockType.NoProject;
                this.BG.Index = -1;
                ErrorHandler.ShowErrors();
                ErrorHandler.ClearErrors();
            }
        
        }
        /// <summary>
        /// Shows the dialog box for opening a project
        /// </summary>
        /// <param name="sender">unused</param>
        /// <param name="e">unused</param>
        public void OpenProjectDialog(object sender, EventArgs e)
        {
            // if we already have a project loaded, save the old one out!
            if (CurrentProject.ProjectChanged)
            {
                DialogResult DR = MessageBox.Show("All changes will be lost. Do you wish to save?", "Warning", MessageBoxButtons.YesNo);
                if (DR == DialogResult.Yes)
                {
                    SaveProject(new Object(), new EventArgs());
                }
            }
            OpenFileDialog OF = new OpenFileDialog();
            OF.InitialDirectory = A.settings.hekFolder + "tags";
            OF.Filter = "Aether Project (*.aeth) | *.aeth";
            OF.AddExtension = true;
            if (OF.ShowDialog() == DialogResult.Cancel)
            {
                return;
            } if (File.Exists(OF.FileName))
            {
                OpenProject(OF.FileName);
            }
            
            else
            {
                MessageBox.Show("That project file no longer exists, open cancelled", "Error", MessageBoxButtons.OK);
            }
            if (ErrorHandler.ErrorsHaveOccured)
            {
                CurrentProject.Project = null;
                CurrentProject.ProjectLocation = string.Empty;
                working = false;
                lockType = LockType.NoProject;
                this.PG.ProjectLock = ProjectGroupBox.ProjectLockType.NoProject;
                this.BG.Index = -1;
                ErrorHandler.ShowErrors();
                ErrorHandler.ClearErrors();
            }
        }
        /// <summary>
        /// Opens an Aether project
        /// </summary>
        /// <param name="fileName">The full path of the .aeth file to open</param>
        public void OpenProject(string fileName)
        {
            lockType = LockType.Working;
            working = true;
            SD.statusText = "Loading project";
            this.PG.ProjectLock = ProjectGroupBox.ProjectLockType.NoProject;
            this.BG.Index = -1;
            CurrentProject.Project = null;
            CurrentProject.ProjectLocation = fileName;
            EndianReader ER = new EndianReader(fileName, EndianState.Little);
            // A null FileName on the reader is how this code detects that the file could not be
            // opened.
            if (ER.FileName == null)
            {
                ErrorHandler.AddError(new ErrorHandler.ErrorClass("File not found", Path.GetFileName(fileName) + " could not be found", "Load project skipped"));
                return;
            }
            // Anything shorter than the 16-byte header cannot hold a project.
            if (ER.Length == 0 || ER.Length < 16)
            {
                ErrorHandler.AddError(new ErrorHandler.ErrorClass("Invalid file", Path.GetFileName(fileName) + " is not a valid project file", "Load project skipped"));
                return;
            }
            ER.Position = 16;
            CurrentProject.Project = new ProjectClass.Project();
            Thread FileLoad = new Thread(new ThreadStart(delegate
                {
                    try
                    {
                        // Each exception is turned into an ErrorHandler entry instead of escaping
                        // the thread, and finally closes the reader on every path.
                        CurrentProject.Project.Load(ER);
                    }
                    catch (OutOfMemoryException)
                    {
                        ErrorHandler.AddError(new ErrorHandler.ErrorClass("Out of memory", "An out of memory exception has occured, this is likely due to either an invalid project tag or a tag definition error", "Load project skipped"));
                        return;
                    }
                    catch (IndexOutOfRangeException)
                    {
                        ErrorHandler.AddError(new ErrorHandler.ErrorClass("Index out of range", "Attempted to read beyond the end of the file, this is likely due to either an invalid project tag or a tag definition error", "Load project skipped"));
                        return;
                    }
                    catch (Exception exc)
                    {
                        ErrorHandler.AddError(new ErrorHandler.ErrorClass("Unknown Exception", exc.Message + "\n" + exc.StackTrace, "Load project skipped"));
                        return;
                    }
                    finally
                    {
                        ER.Close();
                    }
                }));
            FileLoad.IsBackground = true;
            FileLoad.Start();
            // statusText is not changed inside the loop, so the overlay keeps showing "Loading
            // project".
            while (FileLoad.IsAlive)
            {
                SD.UpdateForm();
                Application.DoEvents();
            }
            // Runs whether or not the load succeeded; callers check ErrorHandler afterwards and
            // roll back on failure.
            this.working = false;
            lockType = LockType.None;
            this.PG.ProjectLock = ProjectGroupBox.ProjectLockType.ProjectLoaded;
            AddRecent = fileName;
            CurrentProject.ProjectChanged = false;
            if (CurrentProject.Project.bsps.Elements.Count >= 1)
            {
                PG.bspList.SelectedIndex = 0;
            }
            else
            {
                this.BG.Index = -1;
            }
        }

        /// <summary>
        /// Saves the project
        /// </summary>
        /// <param name="sender">unused</param>
        /// <param name="e">unused</param>
        public void SaveProject(object sender, EventArgs e)
        {
            if (CurrentProject.Project == null)
            {
                MessageBox.Show("You have no project loaded.", "Error", MessageBoxButtons.OK);
                return;
            }
            lockType = LockType.Working;
            working = true;
            SD.statusText = "Saving project";
            EndianWriter EW = new EndianWriter(CurrentProject.ProjectLocation, EndianState.Little, true);
            EW.Write(new byte[16]);
            Thread FileLoad = new Thread(new ThreadStart(delegate
                {
                    CurrentProject.Project.Save(EW);
                }));
            FileLoad.IsBackground = true;
            FileLoad.Start();
            while (FileLoad.IsAlive)
            {
                SD.UpdateForm();
                Application.DoEvents();
            }
            EW.Close();
            this.working = false;
            this.lockType = LockType.None;
            CurrentProject.ProjectChanged = false;
        }

        /// <summary>
        /// Closes the current project
        /// </summary>
        /// <param name="sender">unused</param>
        /// <param name="e">unused</param>
        public void CloseProject(object sender, EventArgs e)
        {
            
            if (CurrentProject.Project != null)
            {
                DialogResult DR = MessageBox.Show("Are you sure you want to close this project?", "Warning", MessageBoxButtons.YesNo);
                if (DR == DialogResult.No)
                {
                    return;
                }
                // Clear is called before dropping the reference.
                CurrentProject.Project.Clear();
                CurrentProject.Project = null;
                CurrentProject.ProjectLocation = string.Empty;
                this.lockType = LockType.NoProject;
                this.PG.ProjectLock = ProjectGroupBox.ProjectLockType.NoProject;
                this.BG.Index = -1;
                CurrentProject.ProjectChanged = false;
            }
        }

        /// <summary>
        /// Remembers the current lock so that a valid folder restores it. Example: SettingsOnly
        /// with a now-suitable folder becomes NoProject; None stays None.
        /// </summary>
        private void ChangeSettings(object sender, EventArgs e)
        {
            LockType temp = lockType;
            SettingsForm SF = new SettingsForm();
            SF.ShowDialog();
            if (!SettingsManager.CheckFolderSuitability(A.settings.hekFolder))
            {
                MessageBox.Show("A suitable HEK installation folder has not been selected. You will have to select a suitable folder to continue.", "Error", MessageBoxButtons.OK);
                lockType = LockType.SettingsOnly;
            }
            else
            {
                // A window locked to Settings only unlocks once the folder is suitable.
                this.lockType = temp == LockType.SettingsOnly ? LockType.NoProject : temp;
            }
        }

        /// <summary>
        /// Application.Exit raises FormClosing, so the save prompt and settings save in
        /// MainForm_FormClosing still run.
        /// </summary>
        private void exitToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Application.Exit();
        }

        /// <summary>
        /// Offers a save and then persists settings, including the recent list; closing is never
        /// cancelled here.
        /// </summary>
        private void MainForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (CurrentProject.ProjectChanged)
            {
                DialogResult DR = MessageBox.Show("All changes will be lost. Do you wish to save?", "Warning", MessageBoxButtons.YesNo);
                if (DR == DialogResult.Yes)
                {
                    SaveProject(new Object(), new EventArgs());
                }
            }
            A.Save();
        }

        private void aboutToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // This local A hides the settings alias A inside this method only.
            AboutForm A = new AboutForm();
            A.ShowDialog();
        }
    }
}
