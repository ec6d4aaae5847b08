/*
 * Builds a dialog that lets the user choose which parts of one project BSP to write to disk (OBJ
 * meshes, bitmaps, markers) and then runs that export. The constructor derives the output folder
 * and default OBJ names from the BSP's file path, wires each control's change event to a property
 * setter that writes straight into the shared Settings.SettingsManager.settings object, and then
 * loads the controls from those same settings. ExportBsp afterwards reads only those settings, the
 * folder and the file-name boxes, and runs each enabled step on a background thread one after
 * another while the UI thread pumps messages. Errors gathered through ErrorHandler are offered by
 * a button afterwards, and closing the form calls Save and then Load on the settings.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Threading;

namespace Aether
{
    /// <summary>
    /// Holds no export options of its own: the write-only properties below forward each choice into
    /// the shared settings object, so that object is the only state ExportBsp consults.
    /// </summary>
    public class Export : System.Windows.Forms.Form
    {
        /// <summary>
        /// Status panel that replaces the form's controls while an export runs; the constructor
        /// places it at (30, 109) and ExportBsp sets its statusText before each step.
        /// </summary>
        private StatusDialog SD = new StatusDialog();

        /// <summary>
        /// Index into CurrentProject.Project.bsps, fixed at construction; the mesh, bitmap and
        /// BSP-marker steps all use it to pick the BSP.
        /// </summary>
        private int bspIndex;  
        private System.Windows.Forms.CheckBox bspMarkersCheck;
        private System.Windows.Forms.CheckBox sceneryMarkersCheck;
        private System.Windows.Forms.CheckBox machineMarkersCheck;
        private System.Windows.Forms.CheckBox controlMarkersCheck;
        private System.Windows.Forms.CheckBox lightFixtureMarkersCheck;
        private System.Windows.Forms.CheckBox soundScenMarkersCheck;
        private System.Windows.Forms.RadioButton bitmExportNoneRadio;
        private System.Windows.Forms.TextBox lightmapObjFilenameText;
        private System.Windows.Forms.CheckBox lightmapObjCheck;
        private System.Windows.Forms.GroupBox bspBox;
        private System.Windows.Forms.TextBox bspObjFilenameText;
        private System.Windows.Forms.GroupBox bitmapBox;
        private System.Windows.Forms.RadioButton bitmExportDiffRadio;
        private System.Windows.Forms.RadioButton bitmExportAllRadio;
        private System.Windows.Forms.CheckBox lightmapExportCheck;
        private System.Windows.Forms.GroupBox markerBox;
        private System.Windows.Forms.GroupBox otherBox;
        private System.Windows.Forms.Button exportButton;
        private System.Windows.Forms.TextBox saveFolderText;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.CheckBox overwriteCheck;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.ComboBox formatCombo;
        private System.Windows.Forms.Button errorButton;
        private System.Windows.Forms.Label errorLabel;
        private System.Windows.Forms.TextBox fogPlanesObjFilenameText;
        private System.Windows.Forms.TextBox portalsObjFilenameText;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.CheckBox bspObjCheck;
        private System.Windows.Forms.CheckBox fogPlanesObjCheck;
        private System.Windows.Forms.CheckBox portalsObjCheck;
        private System.Windows.Forms.CheckBox mayaExportCheck;
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private string folder;
        /// <summary>
        /// Output folder that the OBJ file names are appended to by plain string concatenation,
        /// which is why the setter guarantees a trailing backslash.
        /// </summary>
        string Folder
        {
            get { return folder; }
            set
            {
                // Ensures Folder + file name forms a path, e.g. "...\levels\a" becomes
                // "...\levels\a\" so that "b.obj" lands inside it; a null value would throw here.
                if (!value.EndsWith(@"\"))
                    value += @"\";

                // The text box shows the path relative to the HEK folder: with hekFolder "C:\HEK\"
                // and value "C:\HEK\data\levels\a\" it shows "data\levels\a\". Replace removes
                // every occurrence of hekFolder, not only a leading one.
                this.saveFolderText.Text = value.Replace(Settings.SettingsManager.settings.hekFolder, "");
                this.folder = value; 
            }
        }

        /// <summary>
        /// Write-only: enables the file-name box and records the choice; ExportBsp reads the
        /// setting, not the check box.
        /// </summary>
        private bool BspObjEnabled
        {
            set
            {
                this.bspObjFilenameText.Enabled = value;
                Settings.SettingsManager.settings.exportBspMesh = value;
            }
        }

        /// <summary>
        /// Read from the text box when the export starts, so any name the user typed is used as it
        /// stands.
        /// </summary>
        private string BspFileName
        {
            get { return bspObjFilenameText.Text; }
            set { bspObjFilenameText.Text = value; }
        }


        private bool LitObjEnabled
        {
            set
            {
                this.lightmapObjFilenameText.Enabled = value;
                Settings.SettingsManager.settings.exportLightmapMesh = value;
            }
        }

        private string LitObjFileName
        {
            get { return lightmapObjFilenameText.Text; }
            set { lightmapObjFilenameText.Text = value; }
        }

        private bool PortalsObjEnabled
        {
            set
            {
                this.portalsObjFilenameText.Enabled = value;
                Settings.SettingsManager.settings.exportPortalsMesh = value;
            }
        }

        private string PortalsObjFileName
        {
            get { return portalsObjFilenameText.Text; }
            set { portalsObjFilenameText.Text = value; }
        }

        private bool FogPlanesObjEnabled
        {
            set
            {
                this.fogPlanesObjFilenameText.Enabled = value;
                Settings.SettingsManager.settings.exportFogPlanesMesh = value;
            }
        }

        private string FogPlanesObjFileName
        {
            get { return fogPlanesObjFilenameText.Text; }
            set { fogPlanesObjFilenameText.Text = value; }
        }

        /// <summary>
        /// This property and the ones after it are pure pass-throughs into the settings object,
        /// with no field in the form to keep in step.
        /// </summary>
        private Settings.SettingsObject.BitmapExport BitmapExport
        {
            set { Settings.SettingsManager.settings.bitmapExport = value; }
        }

        private bool LightmapExport
        {
            set { Settings.SettingsManager.settings.exportLightmapBitmaps = value;}
        }

        /// <summary>
        /// The combo index is cast straight to the enum, so index 0 (DDS) becomes value 0 and so
        /// on; the combo item order and the enum values must stay aligned.
        /// </summary>
        private int BitmapFormat
        {
            set { Settings.SettingsManager.settings.bitmapFormat = (Settings.SettingsObject.BitmapFormat)value;}
        }

        private bool ExportBspMarkers
        {
            set { Settings.SettingsManager.settings.exportBspMarkers = value;}
        }

        private bool ExportSceneryMarkers
        {
            set { Settings.SettingsManager.settings.exportSceneryMarkers = value;}
        }

        private bool ExportMachineMarkers
        {
            set { Settings.SettingsManager.settings.exportMachineMarkers = value;}
        }

        private bool ExportControlMarkers
        {
            set { Settings.SettingsManager.settings.exportControlMarkers = value;}
        }

        private bool ExportSoundSceneryMarkers
        {
            set { Settings.SettingsManager.settings.exportSoundSceneryMarkers = value;}
        }

        private bool ExportLightFixtureMarkers
        {
            set { Settings.SettingsManager.settings.exportLightFixtureMarkers = value;}
        }

        private bool OverwriteFiles
        {
            set { Settings.SettingsManager.settings.overwriteFiles = value;}
        }

        private bool ExportYUp
        {
            set { Settings.SettingsManager.settings.exportMaya = value; }
        }
        

        /// <summary>
        /// Toggles the form between its option view and the status view; hidden and disabled
        /// controls cannot be clicked while ExportBsp pumps messages.
        /// </summary>
        private bool working
        {
            set
            {
                if (value)
                {
                    // Loops only over the form's top-level controls; the controls inside the group
                    // boxes are hidden with their boxes.
                    foreach (System.Windows.Forms.Control c in this.Controls)
                    {
                        c.Visible = false;
                        c.Enabled = false;
                    }
                    // SD is added after the loop so it is not hidden by it; on the way back the
                    // loop also touches SD, which is still present, before it is removed.
                    this.Controls.Add(SD);
                }
                else
                {
                    foreach (System.Windows.Forms.Control c in this.Controls)
                    {
                        c.Visible = true;
                        c.Enabled = true;
                    }
                    this.Controls.Remove(SD);
                }
            }
        }

        /// <summary>
        /// Shows or hides the error label and the Show Errors button together so they never
        /// disagree.
        /// </summary>
        private bool showErrorsButton
        {
            set 
            { 
                errorLabel.Visible = value;
                errorButton.Enabled = value;
                errorButton.Visible = value;
            }
        }
        
        /// <summary>
        /// Needs a valid index into CurrentProject.Project.bsps whose bspFile value is a string
        /// path relative to the HEK data folder.
        /// </summary>
        public Export(int BspIndex)
        {
            InitializeComponent();

            this.bspIndex = BspIndex;
            string filename = ((CurrentProject.Project.bsps[BspIndex] as ProjectClass.ProjectTag.project_bsp).bspFile.Value as string);
            // For a relative file "levels\a\b.x" the folder becomes hekFolder + "data\levels\a",
            // and the four default names below become "b.obj", "b_Lightmap.obj", "b_Portals.obj"
            // and "b_FogPlanes.obj".
            this.Folder = System.IO.Path.GetDirectoryName(Settings.SettingsManager.settings.hekFolder + @"data\" + filename);
            this.BspFileName = System.IO.Path.GetFileNameWithoutExtension(filename) + ".obj";
            this.LitObjFileName = System.IO.Path.GetFileNameWithoutExtension(filename) + "_Lightmap.obj";
            this.PortalsObjFileName = System.IO.Path.GetFileNameWithoutExtension(filename) + "_Portals.obj";
            this.FogPlanesObjFileName = System.IO.Path.GetFileNameWithoutExtension(filename) + "_FogPlanes.obj";
            
            SD.Location = new System.Drawing.Point(30, 109);

            // Handlers are attached before the controls are loaded from settings, so loading a
            // value that differs from the designer default fires them and keeps text-box enabling
            // in line. The four OBJ boxes start checked; if the setting is false the event fires
            // and disables the name box, and if it is true nothing changes.
            this.bspObjCheck.CheckedChanged += delegate(object b, System.EventArgs e)
            {
                BspObjEnabled = this.bspObjCheck.Checked;
            };

            this.lightmapObjCheck.CheckedChanged += delegate(object b, System.EventArgs e)
            {
                LitObjEnabled = this.lightmapObjCheck.Checked;
            };

            this.portalsObjCheck.CheckedChanged += delegate(object b, System.EventArgs e)
            {
                PortalsObjEnabled = this.portalsObjCheck.Checked;
            };

            this.fogPlanesObjCheck.CheckedChanged += delegate(object b, System.EventArgs e)
            {
                FogPlanesObjEnabled = this.fogPlanesObjCheck.Checked;
            };

            // All three radios share one handler; checking one also raises CheckedChanged on the
            // one being unchecked, and since the handler inspects all three both calls give the
            // same result.
            this.bitmExportNoneRadio.CheckedChanged += new System.EventHandler(this.ChangeBitmExport);
            this.bitmExportAllRadio.CheckedChanged += new System.EventHandler(this.ChangeBitmExport);
            this.bitmExportDiffRadio.CheckedChanged += new System.EventHandler(this.ChangeBitmExport);
            // Selects the radio that matches the saved setting, which also writes the same value
            // back through ChangeBitmExport; a value matching none of the cases leaves every radio
            // unchecked.
            switch (Settings.SettingsManager.settings.bitmapExport)
            {
                case Settings.SettingsObject.BitmapExport.None:
                    this.bitmExportNoneRadio.Checked = true;
                    break;
                case Settings.SettingsObject.BitmapExport.All:
                    this.bitmExportAllRadio.Checked = true;
                    break;
                case Settings.SettingsObject.BitmapExport.DiffuseOnly:
                    this.bitmExportDiffRadio.Checked = true;
                    break;
            }

            lightmapExportCheck.CheckedChanged += delegate(object b, System.EventArgs e)
            {
                LightmapExport = lightmapExportCheck.Checked;
            };

            formatCombo.SelectedIndexChanged += delegate(object b, System.EventArgs e)
            {
                BitmapFormat = formatCombo.SelectedIndex;
            };

            this.bspMarkersCheck.CheckedChanged += delegate(object b, System.EventArgs e)
            {
                ExportBspMarkers = bspMarkersCheck.Checked;
            };

            this.sceneryMarkersCheck.CheckedChanged += delegate(object b, System.EventArgs e)
            {
                ExportSceneryMarkers = sceneryMarkersCheck.Checked;
            };

            this.machineMarkersCheck.CheckedChanged += delegate(object b, System.EventArgs e)
            {
                ExportMachineMarkers = machineMarkersCheck.Checked;
            };

            this.controlMarkersCheck.CheckedChanged += delegate(object b, System.EventArgs e)
            {
                ExportControlMarkers = controlMarkersCheck.Checked;
            };

            this.soundScenMarkersCheck.CheckedChanged += delegate(object b, System.EventArgs e)
            {
                ExportSoundSceneryMarkers = soundScenMarkersCheck.Checked;
            };

            this.lightFixtureMarkersCheck.CheckedChanged += delegate(object b, System.EventArgs e)
            {
                ExportLightFixtureMarkers = lightFixtureMarkersCheck.Checked;
            };

            this.overwriteCheck.CheckedChanged += delegate(object b, System.EventArgs e)
            {
                OverwriteFiles = overwriteCheck.Checked;
            };

            this.mayaExportCheck.CheckedChanged += delegate(object b, System.EventArgs e)
            {
                ExportYUp = mayaExportCheck.Checked;
            };

            #region Set Controls to Setting Values
            this.bspObjCheck.Checked = Settings.SettingsManager.settings.exportBspMesh;
            this.lightmapObjCheck.Checked = Settings.SettingsManager.settings.exportLightmapMesh;
            this.portalsObjCheck.Checked = Settings.SettingsManager.settings.exportPortalsMesh;
            this.fogPlanesObjCheck.Checked = Settings.SettingsManager.settings.exportFogPlanesMesh;
            this.lightmapExportCheck.Checked = Settings.SettingsManager.settings.exportLightmapBitmaps;
            // Setting SelectedIndex fires the combo handler, which writes the same format back; an
            // enum value outside 0..5 would make the ComboBox throw ArgumentOutOfRangeException.
            this.formatCombo.SelectedIndex = (int)Settings.SettingsManager.settings.bitmapFormat;
            this.bspMarkersCheck.Checked = Settings.SettingsManager.settings.exportBspMarkers;
            this.sceneryMarkersCheck.Checked = Settings.SettingsManager.settings.exportSceneryMarkers;
            this.machineMarkersCheck.Checked = Settings.SettingsManager.settings.exportMachineMarkers;
            this.controlMarkersCheck.Checked = Settings.SettingsManager.settings.exportControlMarkers;
            this.soundScenMarkersCheck.Checked = Settings.SettingsManager.settings.exportSoundSceneryMarkers;
            this.lightFixtureMarkersCheck.Checked = Settings.SettingsManager.settings.exportLightFixtureMarkers;
            this.overwriteCheck.Checked = Settings.SettingsManager.settings.overwriteFiles;
            this.mayaExportCheck.Checked = Settings.SettingsManager.settings.exportMaya;
            #endregion

            // Starts with the error controls hidden; they appear only after an export that stored
            // errors.
            showErrorsButton = false;

        }

        /// <summary>
        /// Checks the radios in a fixed order and writes the first checked one; if none is checked
        /// the setting is left as it was.
        /// </summary>
        void ChangeBitmExport(object sender, EventArgs e)
        {
            if (bitmExportNoneRadio.Checked)
                this.BitmapExport = Settings.SettingsObject.BitmapExport.None;
            else if (bitmExportAllRadio.Checked)
                this.BitmapExport = Settings.SettingsObject.BitmapExport.All;
            else if (bitmExportDiffRadio.Checked)
                this.BitmapExport = Settings.SettingsObject.BitmapExport.DiffuseOnly;
        }

        /// <summary>
        /// Runs each enabled export step in a fixed order: the four OBJ meshes, then bitmaps,
        /// lightmap bitmaps and the six marker kinds. Each step starts a background thread and the
        /// UI thread polls it until it ends, so steps never overlap while the window keeps
        /// repainting.
        /// </summary>
        private void ExportBsp(object sender, EventArgs e)
        {
            working = true;
            // Errors are cleared first so that the button shown at the end reflects only this run.
            ErrorHandler.ClearErrors();
            showErrorsButton = false;

            if (Settings.SettingsManager.settings.exportBspMesh)
            {
                // The path is built here on the UI thread, reading the text boxes before the
                // worker starts; the worker only sees the finished string.
                string bspObjPath = this.Folder + this.BspFileName;
                Thread BspObjThread = new Thread(delegate() { 
                    // Each mesh step builds a new Project_BSP from the same project_bsp entry and
                    // calls SaveOBJ; only the path and ExportType differ between the four steps.
                    new ProjectClass.Project_BSP(CurrentProject.Project.bsps[bspIndex] as ProjectClass.ProjectTag.project_bsp).SaveOBJ(bspObjPath, ProjectClass.Project_BSP.ExportType.TexturedMesh); 
                });
                // A background thread does not keep the process alive if the application exits
                // while the step is still running.
                BspObjThread.IsBackground = true;
                BspObjThread.Start();
                SD.statusText = "Exporting Textured Mesh";
                // Busy-polls the worker: UpdateForm refreshes the status panel and DoEvents
                // processes pending window messages, and the loop ends when the thread finishes.
                while (BspObjThread.IsAlive)
                {
                    SD.UpdateForm();
                    System.Windows.Forms.Application.DoEvents();
                }
            }

            if (Settings.SettingsManager.settings.exportLightmapMesh)
            {
                string litObjPath = this.Folder + this.LitObjFileName;
                Thread LightmapObjThread = new Thread(delegate() { 
                    new ProjectClass.Project_BSP(CurrentProject.Project.bsps[bspIndex] as ProjectClass.ProjectTag.project_bsp).SaveOBJ(litObjPath, ProjectClass.Project_BSP.ExportType.LightmapMesh); 
                });
                LightmapObjThread.IsBackground = true;
                LightmapObjThread.Start();
                SD.statusText = "Exporting Lightmap Mesh";
                while (LightmapObjThread.IsAlive)
                {
                    SD.UpdateForm();
                    System.Windows.Forms.Application.DoEvents();
                }
            }

            if (Settings.SettingsManager.settings.exportPortalsMesh)
            {
                string portalsObjPath = this.Folder + this.PortalsObjFileName;
                Thread PortalsObjThread = new Thread(delegate() { 
                    new ProjectClass.Project_BSP(CurrentProject.Project.bsps[bspIndex] as ProjectClass.ProjectTag.project_bsp).SaveOBJ(portalsObjPath, ProjectClass.Project_BSP.ExportType.Portals); 
                });
                PortalsObjThread.IsBackground = true;
                PortalsObjThread.Start();
                SD.statusText = "Exporting Portals Mesh";
                while (PortalsObjThread.IsAlive)
                {
                    SD.UpdateForm();
                    System.Windows.Forms.Application.DoEvents();
                }
            }

            if (Settings.SettingsManager.settings.exportFogPlanesMesh)
            {
                string fogPlanesObjPath = this.Folder + this.FogPlanesObjFileName;
                Thread FogPlanesObjThread = new Thread(delegate() { 
                    new ProjectClass.Project_BSP(CurrentProject.Project.bsps[bspIndex] as ProjectClass.ProjectTag.project_bsp).SaveOBJ(fogPlanesObjPath, ProjectClass.Project_BSP.ExportType.FogPlanes); 
                });
                FogPlanesObjThread.IsBackground = true;
                FogPlanesObjThread.Start();
                SD.statusText = "Exporting Fog Planes Mesh";
                while (FogPlanesObjThread.IsAlive)
                {
                    SD.UpdateForm();
                    System.Windows.Forms.Application.DoEvents();
                }
            }

            // The None setting has no case here, so no bitmaps are exported; All and DiffuseOnly
            // each run one step for this BSP.
            switch (Settings.SettingsManager.settings.bitmapExport)
            {
                case Settings.SettingsObject.BitmapExport.All:
                    Thread BitmapExportAll = new Thread(delegate() { CurrentProject.Project.ExportAllBitmaps(this.bspIndex); });
                    BitmapExportAll.IsBackground = true;
                    BitmapExportAll.Start();
                    SD.statusText = "Exporting All Bitmaps";
                    while (BitmapExportAll.IsAlive)
                    {
                        SD.UpdateForm();
                        System.Windows.Forms.Application.DoEvents();
                    }
                    break;
                case Settings.SettingsObject.BitmapExport.DiffuseOnly:
                    Thread BitmapExportDiff = new Thread(delegate() { CurrentProject.Project.ExportDiffBitmaps(this.bspIndex); });
                    BitmapExportDiff.IsBackground = true;
                    BitmapExportDiff.Start();
                    SD.statusText = "Exporting Diffuse Bitmaps";
                    while (BitmapExportDiff.IsAlive)
                    {
                        SD.UpdateForm();
                        System.Windows.Forms.Application.DoEvents();
                    }
                    break;
            }

            // Lightmap bitmaps are controlled by their own check box and run whether or not the
            // radio choice above exported any bitmaps.
            if (Settings.SettingsManager.settings.exportLightmapBitmaps)
            {
                Thread ExportLightmapThread = new Thread(delegate() { CurrentProject.Project.ExportLightmapBitmap(this.bspIndex); });
                ExportLightmapThread.IsBackground = true;
                ExportLightmapThread.Start();
                SD.statusText = "Exporting Lightmap Bitmaps";
                while (ExportLightmapThread.IsAlive)
                {
                    SD.UpdateForm();
                    System.Windows.Forms.Application.DoEvents();
                }
            }

            // BSP markers are exported for this BSP index; the five marker steps after it pass
            // ExportMarkers only a marker type, without bspIndex.
            if (Settings.SettingsManager.settings.exportBspMarkers)
            {
                Thread BspMarkersThread = new Thread(delegate() { CurrentProject.Project.ExportBspMarkers(this.bspIndex); });
                BspMarkersThread.IsBackground = true;
                BspMarkersThread.Start();
                SD.statusText = "Exporting BSP Markers";
                while (BspMarkersThread.IsAlive)
                {
                    SD.UpdateForm();
                    System.Windows.Forms.Application.DoEvents();
                }
            }

            if (Settings.SettingsManager.settings.exportSceneryMarkers)
            {
                Thread SceneryMarkersThread = new Thread(delegate() { CurrentProject.Project.ExportMarkers(ProjectClass.Project.MarkerType.Scenery); });
                SceneryMarkersThread.IsBackground = true;
                SceneryMarkersThread.Start();
                SD.statusText = "Exporting Scenery Markers";
                while (SceneryMarkersThread.IsAlive)
                {
                    SD.UpdateForm();
                    System.Windows.Forms.Application.DoEvents();
                }
            }

            if (Settings.SettingsManager.settings.exportMachineMarkers)
            {
                Thread MachineMarkersThread = new Thread(delegate() { CurrentProject.Project.ExportMarkers(ProjectClass.Project.MarkerType.Machine); });
                MachineMarkersThread.IsBackground = true;
                MachineMarkersThread.Start();
                SD.statusText = "Exporting Machine Markers";
                while (MachineMarkersThread.IsAlive)
                {
                    SD.UpdateForm();
                    System.Windows.Forms.Application.DoEvents();
                }
            }

            if (Settings.SettingsManager.settings.exportControlMarkers)
            {
                Thread ControlMarkersThread = new Thread(delegate() { CurrentProject.Project.ExportMarkers(ProjectClass.Project.MarkerType.Control); });
                ControlMarkersThread.IsBackground = true;
                ControlMarkersThread.Start();
                SD.statusText = "Exporting Control Markers";
                while (ControlMarkersThread.IsAlive)
                {
                    SD.UpdateForm();
                    System.Windows.Forms.Application.DoEvents();
                }
            }

            if (Settings.SettingsManager.settings.exportSoundSceneryMarkers)
            {
                Thread SoundSceneryMarkersThread = new Thread(delegate() { CurrentProject.Project.ExportMarkers(ProjectClass.Project.MarkerType.SoundScenery); });
                SoundSceneryMarkersThread.IsBackground = true;
                SoundSceneryMarkersThread.Start();
                SD.statusText = "Exporting Sound Scenery Markers";
                while (SoundSceneryMarkersThread.IsAlive)
                {
                    SD.UpdateForm();
                    System.Windows.Forms.Application.DoEvents();
                }
            }

            if (Settings.SettingsManager.settings.exportLightFixtureMarkers)
            {
                Thread LightFixtureMarkersThread = new Thread(delegate() { CurrentProject.Project.ExportMarkers(ProjectClass.Project.MarkerType.LightFixture); });
                LightFixtureMarkersThread.IsBackground = true;
                LightFixtureMarkersThread.Start();
                SD.statusText = "Exporting Light Fixture Markers";
                while (LightFixtureMarkersThread.IsAlive)
                {
                    SD.UpdateForm();
                    System.Windows.Forms.Application.DoEvents();
                }
            }

            SD.statusText = "Done!";
            // Brings the option controls back and removes the status panel once every step has
            // ended.
            working = false;
            // Errors are stored before ErrorsAreStored is read, so the button and label appear
            // only when this run recorded errors.
            ErrorHandler.StoreErrors();
            showErrorsButton = ErrorHandler.ErrorsAreStored;
        }

        /// <summary>
        /// After the errors are shown they are cleared and the button hidden, so the same errors
        /// are not offered twice.
        /// </summary>
        private void ShowErrorDialog(object sender, EventArgs e)
        {
            ErrorHandler.ShowErrors();
            ErrorHandler.ClearErrors();
            showErrorsButton = false;
        }

        /// <summary>
        /// Each change made in this form has already been written to the shared settings object;
        /// closing persists it with Save and then calls Load.
        /// </summary>
        private void Export_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
        {
            Settings.SettingsManager.Save();
            Settings.SettingsManager.Load();
        }

        /// <summary>
        /// Disposes the designer component container when disposing is true, then lets the base
        /// Form dispose the controls.
        /// </summary>
        protected override void Dispose( bool disposing )
        {
            if( disposing )
            {
                if(components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose( disposing );
        }

        /// <summary>
        /// Creates and lays out every control: the four OBJ check boxes start checked, the folder
        /// box is read-only through Enabled = false, and the Export button, Show Errors button and
        /// FormClosing event are wired to ExportBsp, ShowErrorDialog and Export_FormClosing here.
        /// </summary>
        private void InitializeComponent()
        {
            this.bspMarkersCheck = new System.Windows.Forms.CheckBox();
            this.sceneryMarkersCheck = new System.Windows.Forms.CheckBox();
            this.machineMarkersCheck = new System.Windows.Forms.CheckBox();
            this.controlMarkersCheck = new System.Windows.Forms.CheckBox();
            this.lightFixtureMarkersCheck = new System.Windows.Forms.CheckBox();
            this.soundScenMarkersCheck = new System.Windows.Forms.CheckBox();
            this.bitmExportNoneRadio = new System.Windows.Forms.RadioButton();
            this.lightmapObjFilenameText = new System.Windows.Forms.TextBox();
            this.lightmapObjCheck = new System.Windows.Forms.CheckBox();
            this.bspBox = new System.Windows.Forms.GroupBox();
            this.bspObjCheck = new System.Windows.Forms.CheckBox();
            this.fogPlanesObjCheck = new System.Windows.Forms.CheckBox();
            this.portalsObjCheck = new System.Windows.Forms.CheckBox();
            this.label6 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.fogPlanesObjFilenameText = new System.Windows.Forms.TextBox();
            this.portalsObjFilenameText = new System.Windows.Forms.TextBox();
            this.saveFolderText = new System.Windows.Forms.TextBox();
            this.label3 = new System.Windows.Forms.Label();
            this.bspObjFilenameText = new System.Windows.Forms.TextBox();
            this.bitmapBox = new System.Windows.Forms.GroupBox();
            this.label2 = new System.Windows.Forms.Label();
            this.formatCombo = new System.Windows.Forms.ComboBox();
            this.bitmExportDiffRadio = new System.Windows.Forms.RadioButton();
            this.bitmExportAllRadio = new System.Windows.Forms.RadioButton();
            this.lightmapExportCheck = new System.Windows.Forms.CheckBox();
            this.markerBox = new System.Windows.Forms.GroupBox();
            this.otherBox = new System.Windows.Forms.GroupBox();
            this.mayaExportCheck = new System.Windows.Forms.CheckBox();
            this.overwriteCheck = new System.Windows.Forms.CheckBox();
            this.exportButton = new System.Windows.Forms.Button();
            this.errorButton = new System.Windows.Forms.Button();
            this.errorLabel = new System.Windows.Forms.Label();
            this.bspBox.SuspendLayout();
            this.bitmapBox.SuspendLayout();
            this.markerBox.SuspendLayout();
            this.otherBox.SuspendLayout();
            this.SuspendLayout();
            // 
            // bspMarkersCheck
            // 
            this.bspMarkersCheck.AutoSize = true;
            this.bspMarkersCheck.Location = new System.Drawing.Point(6, 19);
            this.bspMarkersCheck.Name = "bspMarkersCheck";
            this.bspMarkersCheck.Size = new System.Drawing.Size(88, 17);
            this.bspMarkersCheck.TabIndex = 14;
            this.bspMarkersCheck.Text = "BSP Markers";
            this.bspMarkersCheck.UseVisualStyleBackColor = true;
            // 
            // sceneryMarkersCheck
            // 
            this.sceneryMarkersCheck.AutoSize = true;
            this.sceneryMarkersCheck.Location = new System.Drawing.Point(6, 41);
            this.sceneryMarkersCheck.Name = "sceneryMarkersCheck";
            this.sceneryMarkersCheck.Size = new System.Drawing.Size(106, 17);
            this.sceneryMarkersCheck.TabIndex = 15;
            this.sceneryMarkersCheck.Text = "Scenery Markers";
            this.sceneryMarkersCheck.UseVisualStyleBackColor = true;
            // 
            // machineMarkersCheck
            // 
            this.machineMarkersCheck.AutoSize = true;
            this.machineMarkersCheck.Location = new System.Drawing.Point(6, 64);
            this.machineMarkersCheck.Name = "machineMarkersCheck";
            this.machineMarkersCheck.Size = new System.Drawing.Size(108, 17);
            this.machineMarkersCheck.TabIndex = 16;
            this.machineMarkersCheck.Text = "Machine Markers";
            this.machineMarkersCheck.UseVisualStyleBackColor = true;
            // 
            // controlMarkersCheck
            // 
            this.controlMarkersCheck.AutoSize = true;
            this.controlMarkersCheck.Location = new System.Drawing.Point(6, 87);
            this.controlMarkersCheck.Name = "controlMarkersCheck";
            this.controlMarkersCheck.Size = new System.Drawing.Size(100, 17);
            this.controlMarkersCheck.TabIndex = 17;
            this.controlMarkersCheck.Text = "Control Markers";
            this.controlMarkersCheck.UseVisualStyleBackColor = true;
            // 
            // lightFixtureMarkersCheck
            // 
            this.lightFixtureMarkersCheck.AutoSize = true;
            this.lightFixtureMarkersCheck.Location = new System.Drawing.Point(6, 110);
            this.lightFixtureMarkersCheck.Name = "lightFixtureMarkersCheck";
            this.lightFixtureMarkersCheck.Size = new System.Drawing.Size(124, 17);
            this.lightFixtureMarkersCheck.TabIndex = 18;
            this.lightFixtureMarkersCheck.Text = "Light Fixture Markers";
            this.lightFixtureMarkersCheck.UseVisualStyleBackColor = true;
            // 
            // soundScenMarkersCheck
            // 
            this.soundScenMarkersCheck.AutoSize = true;
            this.soundScenMarkersCheck.Location = new System.Drawing.Point(6, 133);
            this.soundScenMarkersCheck.Name = "soundScenMarkersCheck";
            this.soundScenMarkersCheck.Size = new System.Drawing.Size(140, 17);
            this.soundScenMarkersCheck.TabIndex = 19;
            this.soundScenMarkersCheck.Text = "Sound Scenery Markers";
            this.soundScenMarkersCheck.UseVisualStyleBackColor = true;
            // 
            // bitmExportNoneRadio
            // 
            this.bitmExportNoneRadio.AutoSize = true;
            this.bitmExportNoneRadio.Location = new System.Drawing.Point(10, 19);
            this.bitmExportNoneRadio.Name = "bitmExportNoneRadio";
            this.bitmExportNoneRadio.Size = new System.Drawing.Size(51, 17);
            this.bitmExportNoneRadio.TabIndex = 9;
            this.bitmExportNoneRadio.TabStop = true;
            this.bitmExportNoneRadio.Text = "None";
            this.bitmExportNoneRadio.UseVisualStyleBackColor = true;
            // 
            // lightmapObjFilenameText
            // 
            this.lightmapObjFilenameText.Location = new System.Drawing.Point(94, 65);
            this.lightmapObjFilenameText.Name = "lightmapObjFilenameText";
            this.lightmapObjFilenameText.Size = new System.Drawing.Size(259, 20);
            this.lightmapObjFilenameText.TabIndex = 3;
            // 
            // lightmapObjCheck
            // 
            this.lightmapObjCheck.AutoSize = true;
            this.lightmapObjCheck.Checked = true;
            this.lightmapObjCheck.CheckState = System.Windows.Forms.CheckState.Checked;
            this.lightmapObjCheck.Location = new System.Drawing.Point(359, 68);
            this.lightmapObjCheck.Name = "lightmapObjCheck";
            this.lightmapObjCheck.Size = new System.Drawing.Size(15, 14);
            this.lightmapObjCheck.TabIndex = 4;
            this.lightmapObjCheck.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lightmapObjCheck.UseVisualStyleBackColor = true;
            // 
            // bspBox
            // 
            this.bspBox.Controls.Add(this.bspObjCheck);
            this.bspBox.Controls.Add(this.fogPlanesObjCheck);
            this.bspBox.Controls.Add(this.portalsObjCheck);
            this.bspBox.Controls.Add(this.label6);
            this.bspBox.Controls.Add(this.label5);
            this.bspBox.Controls.Add(this.label4);
            this.bspBox.Controls.Add(this.label1);
            this.bspBox.Controls.Add(this.fogPlanesObjFilenameText);
            this.bspBox.Controls.Add(this.portalsObjFilenameText);
            this.bspBox.Controls.Add(this.saveFolderText);
            this.bspBox.Controls.Add(this.label3);
            this.bspBox.Controls.Add(this.bspObjFilenameText);
            this.bspBox.Controls.Add(this.lightmapObjCheck);
            this.bspBox.Controls.Add(this.lightmapObjFilenameText);
            this.bspBox.Location = new System.Drawing.Point(12, 12);
            this.bspBox.Name = "bspBox";
            this.bspBox.Size = new System.Drawing.Size(381, 146);
            this.bspBox.TabIndex = 13;
            this.bspBox.TabStop = false;
            this.bspBox.Text = "BSP Export";
            // 
            // bspObjCheck
            // 
            this.bspObjCheck.AutoSize = true;
            this.bspObjCheck.Checked = true;
            this.bspObjCheck.CheckState = System.Windows.Forms.CheckState.Checked;
            this.bspObjCheck.Location = new System.Drawing.Point(359, 43);
            this.bspObjCheck.Name = "bspObjCheck";
            this.bspObjCheck.Size = new System.Drawing.Size(15, 14);
            this.bspObjCheck.TabIndex = 2;
            this.bspObjCheck.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.bspObjCheck.UseVisualStyleBackColor = true;
            // 
            // fogPlanesObjCheck
            // 
            this.fogPlanesObjCheck.AutoSize = true;
            this.fogPlanesObjCheck.Checked = true;
            this.fogPlanesObjCheck.CheckState = System.Windows.Forms.CheckState.Checked;
            this.fogPlanesObjCheck.Location = new System.Drawing.Point(359, 120);
            this.fogPlanesObjCheck.Name = "fogPlanesObjCheck";
            this.fogPlanesObjCheck.Size = new System.Drawing.Size(15, 14);
            this.fogPlanesObjCheck.TabIndex = 8;
            this.fogPlanesObjCheck.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.fogPlanesObjCheck.UseVisualStyleBackColor = true;
            // 
            // portalsObjCheck
            // 
            this.portalsObjCheck.AutoSize = true;
            this.portalsObjCheck.Checked = true;
            this.portalsObjCheck.CheckState = System.Windows.Forms.CheckState.Checked;
            this.portalsObjCheck.Location = new System.Drawing.Point(359, 94);
            this.portalsObjCheck.Name = "portalsObjCheck";
            this.portalsObjCheck.Size = new System.Drawing.Size(15, 14);
            this.portalsObjCheck.TabIndex = 6;
            this.portalsObjCheck.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.portalsObjCheck.UseVisualStyleBackColor = true;
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(38, 43);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(50, 13);
            this.label6.TabIndex = 22;
            this.label6.Text = "BSP File:";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(11, 68);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(77, 13);
            this.label5.TabIndex = 21;
            this.label5.Text = "Lightmaps File:";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(27, 94);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(61, 13);
            this.label4.TabIndex = 20;
            this.label4.Text = "Portals File:";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(6, 120);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(82, 13);
            this.label1.TabIndex = 19;
            this.label1.Text = "Fog Planes File:";
            // 
            // fogPlanesObjFilenameText
            // 
            this.fogPlanesObjFilenameText.Location = new System.Drawing.Point(94, 117);
            this.fogPlanesObjFilenameText.Name = "fogPlanesObjFilenameText";
            this.fogPlanesObjFilenameText.Size = new System.Drawing.Size(259, 20);
            this.fogPlanesObjFilenameText.TabIndex = 7;
            // 
            // portalsObjFilenameText
            // 
            this.portalsObjFilenameText.Location = new System.Drawing.Point(94, 91);
            this.portalsObjFilenameText.Name = "portalsObjFilenameText";
            this.portalsObjFilenameText.Size = new System.Drawing.Size(259, 20);
            this.portalsObjFilenameText.TabIndex = 5;
            // 
            // saveFolderText
            // 
            this.saveFolderText.Enabled = false;
            this.saveFolderText.Location = new System.Drawing.Point(94, 14);
            this.saveFolderText.Name = "saveFolderText";
            this.saveFolderText.Size = new System.Drawing.Size(259, 20);
            this.saveFolderText.TabIndex = 0;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(21, 17);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(67, 13);
            this.label3.TabIndex = 15;
            this.label3.Text = "Save Folder:";
            // 
            // bspObjFilenameText
            // 
            this.bspObjFilenameText.Location = new System.Drawing.Point(94, 40);
            this.bspObjFilenameText.Name = "bspObjFilenameText";
            this.bspObjFilenameText.Size = new System.Drawing.Size(259, 20);
            this.bspObjFilenameText.TabIndex = 1;
            // 
            // bitmapBox
            // 
            this.bitmapBox.Controls.Add(this.label2);
            this.bitmapBox.Controls.Add(this.formatCombo);
            this.bitmapBox.Controls.Add(this.bitmExportDiffRadio);
            this.bitmapBox.Controls.Add(this.bitmExportAllRadio);
            this.bitmapBox.Controls.Add(this.lightmapExportCheck);
            this.bitmapBox.Controls.Add(this.bitmExportNoneRadio);
            this.bitmapBox.Location = new System.Drawing.Point(12, 164);
            this.bitmapBox.Name = "bitmapBox";
            this.bitmapBox.Size = new System.Drawing.Size(105, 154);
            this.bitmapBox.TabIndex = 14;
            this.bitmapBox.TabStop = false;
            this.bitmapBox.Text = "Bitmap Export";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(7, 111);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(42, 13);
            this.label2.TabIndex = 17;
            this.label2.Text = "Format:";
            // 
            // formatCombo
            // 
            this.formatCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.formatCombo.Items.AddRange(new object[] {
            "DDS",
            "TGA",
            "TIF",
            "PNG",
            "BMP",
            "JPG"});
            this.formatCombo.Location = new System.Drawing.Point(9, 127);
            this.formatCombo.Name = "formatCombo";
            this.formatCombo.Size = new System.Drawing.Size(90, 21);
            this.formatCombo.TabIndex = 13;
            // 
            // bitmExportDiffRadio
            // 
            this.bitmExportDiffRadio.AutoSize = true;
            this.bitmExportDiffRadio.Location = new System.Drawing.Point(10, 65);
            this.bitmExportDiffRadio.Name = "bitmExportDiffRadio";
            this.bitmExportDiffRadio.Size = new System.Drawing.Size(82, 17);
            this.bitmExportDiffRadio.TabIndex = 11;
            this.bitmExportDiffRadio.TabStop = true;
            this.bitmExportDiffRadio.Text = "Diffuse Only";
            this.bitmExportDiffRadio.UseVisualStyleBackColor = true;
            // 
            // bitmExportAllRadio
            // 
            this.bitmExportAllRadio.AutoSize = true;
            this.bitmExportAllRadio.Location = new System.Drawing.Point(10, 42);
            this.bitmExportAllRadio.Name = "bitmExportAllRadio";
            this.bitmExportAllRadio.Size = new System.Drawing.Size(36, 17);
            this.bitmExportAllRadio.TabIndex = 10;
            this.bitmExportAllRadio.TabStop = true;
            this.bitmExportAllRadio.Text = "All";
            this.bitmExportAllRadio.UseVisualStyleBackColor = true;
            // 
            // lightmapExportCheck
            // 
            this.lightmapExportCheck.AutoSize = true;
            this.lightmapExportCheck.Location = new System.Drawing.Point(10, 90);
            this.lightmapExportCheck.Name = "lightmapExportCheck";
            this.lightmapExportCheck.Size = new System.Drawing.Size(74, 17);
            this.lightmapExportCheck.TabIndex = 12;
            this.lightmapExportCheck.Text = "Lightmaps";
            this.lightmapExportCheck.UseVisualStyleBackColor = true;
            // 
            // markerBox
            // 
            this.markerBox.Controls.Add(this.sceneryMarkersCheck);
            this.markerBox.Controls.Add(this.soundScenMarkersCheck);
            this.markerBox.Controls.Add(this.machineMarkersCheck);
            this.markerBox.Controls.Add(this.controlMarkersCheck);
            this.markerBox.Controls.Add(this.bspMarkersCheck);
            this.markerBox.Controls.Add(this.lightFixtureMarkersCheck);
            this.markerBox.Location = new System.Drawing.Point(123, 164);
            this.markerBox.Name = "markerBox";
            this.markerBox.Size = new System.Drawing.Size(169, 154);
            this.markerBox.TabIndex = 15;
            this.markerBox.TabStop = false;
            this.markerBox.Text = "Marker Export";
            // 
            // otherBox
            // 
            this.otherBox.Controls.Add(this.mayaExportCheck);
            this.otherBox.Controls.Add(this.overwriteCheck);
            this.otherBox.Location = new System.Drawing.Point(298, 164);
            this.otherBox.Name = "otherBox";
            this.otherBox.Size = new System.Drawing.Size(95, 154);
            this.otherBox.TabIndex = 16;
            this.otherBox.TabStop = false;
            this.otherBox.Text = "Other";
            // 
            // mayaExportCheck
            // 
            this.mayaExportCheck.AutoSize = true;
            this.mayaExportCheck.Location = new System.Drawing.Point(6, 42);
            this.mayaExportCheck.Name = "mayaExportCheck";
            this.mayaExportCheck.Size = new System.Drawing.Size(85, 17);
            this.mayaExportCheck.TabIndex = 21;
            this.mayaExportCheck.Text = "Maya Export";
            this.mayaExportCheck.UseVisualStyleBackColor = true;
            // 
            // overwriteCheck
            // 
            this.overwriteCheck.AutoSize = true;
            this.overwriteCheck.Location = new System.Drawing.Point(6, 19);
            this.overwriteCheck.Name = "overwriteCheck";
            this.overwriteCheck.Size = new System.Drawing.Size(71, 17);
            this.overwriteCheck.TabIndex = 20;
            this.overwriteCheck.Text = "Overwrite";
            this.overwriteCheck.UseVisualStyleBackColor = true;
            // 
            // exportButton
            // 
            this.exportButton.Location = new System.Drawing.Point(298, 324);
            this.exportButton.Name = "exportButton";
            this.exportButton.Size = new System.Drawing.Size(95, 23);
            this.exportButton.TabIndex = 21;
            this.exportButton.Text = "Export";
            this.exportButton.UseVisualStyleBackColor = true;
            this.exportButton.Click += new System.EventHandler(this.ExportBsp);
            // 
            // errorButton
            // 
            this.errorButton.Enabled = false;
            this.errorButton.Location = new System.Drawing.Point(190, 324);
            this.errorButton.Name = "errorButton";
            this.errorButton.Size = new System.Drawing.Size(102, 23);
            this.errorButton.TabIndex = 22;
            this.errorButton.Text = "Show Errors";
            this.errorButton.UseVisualStyleBackColor = true;
            this.errorButton.Visible = false;
            this.errorButton.Click += new System.EventHandler(this.ShowErrorDialog);
            // 
            // errorLabel
            // 
            this.errorLabel.AutoSize = true;
            this.errorLabel.Location = new System.Drawing.Point(7, 329);
            this.errorLabel.Name = "errorLabel";
            this.errorLabel.Size = new System.Drawing.Size(177, 13);
            this.errorLabel.TabIndex = 4;
            this.errorLabel.Text = "Errors occured during the last export";
            this.errorLabel.Visible = false;
            // 
            // Export
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(406, 353);
            this.Controls.Add(this.errorLabel);
            this.Controls.Add(this.errorButton);
            this.Controls.Add(this.exportButton);
            this.Controls.Add(this.otherBox);
            this.Controls.Add(this.markerBox);
            this.Controls.Add(this.bitmapBox);
            this.Controls.Add(this.bspBox);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Export";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Export";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Export_FormClosing);
            this.bspBox.ResumeLayout(false);
            this.bspBox.PerformLayout();
            this.bitmapBox.ResumeLayout(false);
            this.bitmapBox.PerformLayout();
            this.markerBox.ResumeLayout(false);
            this.markerBox.PerformLayout();
            this.otherBox.ResumeLayout(false);
            this.otherBox.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
    }
}
