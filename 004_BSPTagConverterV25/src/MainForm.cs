/*
 * Reads a scenario_structure_bsp tag and exports its geometry as a Wavefront OBJ with a matching
 * MTL file, plus optional bitmap images and a marker text file. On load the form reads or creates
 * the configuration and mirrors it into the option controls, whose handlers write each change back
 * into Settings, which is saved on close. OpenBSP checks the tag header and calls LoadBSP, which
 * parses the BSP, loads each distinct shader into ShadersArray and fills the shader tree.
 * ConvertBSP needs a loaded BSP: it parses mesh sections into RawData and writes every output
 * under the tag path with "tags" swapped for "data".
 */
using System;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Windows.Forms;
using BSP_Tag_Converter_V2_5.Properties;
using TagInterfaceV2;
using BEDLL;
using HexTools;

namespace BSP_Tag_Converter_V2_5
{
    public partial class MainForm : Form
    {
        /// <summary>
        /// Builds the controls and attaches every event handler here. MainForm_Load runs later, so
        /// the Checked and SelectedIndex assignments made there already fire the change handlers
        /// that copy values into Settings.
        /// </summary>
        public MainForm()
        {
            InitializeComponent();
        }
        /// <summary>
        /// Option values shared by the whole form. The checkbox and combo handlers write into it,
        /// ConvertBSP, MakeMtlFile and BitmExtract read from it, and MainForm_FormClosed saves it.
        /// Its initial defaults last only until MainForm_Load reads the configuration or the
        /// settings editor produces one.
        /// </summary>
        private SettingsStruct Settings = new SettingsStruct();
        /// <summary>
        /// When true, MainForm_FormClosed skips saving Settings, and MainForm_Load returns after
        /// editing an empty configuration file without applying options to the controls.
        /// </summary>
        private bool CloseNoSave = false;

        #region Variables
        /// <summary>
        /// Full path of the loaded tag. It is set only after LoadBSP succeeds, and the obj, mtl and
        /// marker paths are all derived from it by swapping "tags" for "data".
        /// </summary>
        public string CurrentBSP;
        /// <summary>
        /// Parsed tag from the last successful LoadBSP. A failed parse leaves the previous value
        /// here, so ConvertBSP keeps working on the BSP loaded before.
        /// </summary>
        private BSPStruct BSP;
        /// <summary>
        /// Mesh sections produced by ParseBSPData during the latest conversion. Each section's
        /// vertex, normal and texture lists are written in order, and its triangles are indexed
        /// against those lists.
        /// </summary>
        public RawDataStruct[] RawData;
        /// <summary>
        /// Distinct shaders loaded for the current BSP. MakeMtlFile writes one material per entry
        /// and BitmExtract gathers their bitmap references; shaders whose file was missing or
        /// failed to parse have no entry.
        /// </summary>
        public ShaderBase[] ShadersArray;
        #endregion

        #region General Voids
        /// <summary>
        /// Handles three cases: no config file, a zero-length one, or a readable one. The first two
        /// open the settings editor, which saves a fresh config; the third reads it directly. The
        /// tags folder is then checked, and finally the stored options are pushed into the
        /// controls.
        /// </summary>
        private void MainForm_Load(object sender, EventArgs e)
        {
            if (!File.Exists(Application.StartupPath + "\\BTCConfig.BTC"))
            {
                MessageBox.Show("Configuration file not found.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information);
                SettingsEdit();
                // Setting Checked fires UseQuotesChk_CheckedChanged and
                // ExtractBitmChk_CheckedChanged, which write true into Settings. The apply block
                // below reads that true back, so a newly created configuration starts with quoted
                // image links and bitmap extraction on, and those values are saved on close.
                UseQuotesChk.Checked = true;
                ExtractBitmChk.Checked = true;
            }
            else
            {
                FileInfo FI = new FileInfo(Application.StartupPath + "\\BTCConfig.BTC");
                // A zero-length file is treated as corrupt; a file of any other length is handed
                // to ReadConfig with no further checks here.
                if (FI.Length == 0L)
                {
                    MessageBox.Show("Configuration file is corrupt.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    SettingsEdit();
                    // Returns before the tags-folder check and the option apply when CloseNoSave
                    // is set, leaving the controls as SettingsEdit last set them.
                    if (CloseNoSave == true) { return; }
                    UseQuotesChk.Checked = true;
                    ExtractBitmChk.Checked = true;
                }
                else
                {
                    ConfigurationProcessor ConfigProc = new ConfigurationProcessor();
                    // ReadConfig replaces the whole Settings value, so the constructor defaults
                    // are not used once a config file has been read.
                    Settings = ConfigProc.ReadConfig();
                }
            }

            // An empty path or a folder that no longer exists reopens the settings editor. The |
            // operator evaluates both sides, and Directory.Exists returns false for an empty
            // string as well.
            if (Settings.TagsFolder == "" | !Directory.Exists(Settings.TagsFolder))
            {
                MessageBox.Show("Please enter your tags directory.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information);
                SettingsEdit();
            }

            //Apply settings
            UseQuotesChk.Checked = Settings.QuotesBool;
            // The stored index picks one of the six combo entries in order TIF, TGA, DDS, PNG,
            // BMP, JPG, and the same index later picks the file extension in MakeMtlFile and
            // BitmExtract. A value outside -1 to 5 makes the SelectedIndex setter throw.
            BitmFormatCombo.SelectedIndex = Settings.FormatIndex;
            ExtractBitmChk.Checked = Settings.ExtractBitmapsBool;
            JustDiffChk.Checked = Settings.DiffuseOnlyBool;
            BitmOverwriteChk.Checked = Settings.OverwriteBool;
            SeperateMatChk.Checked = Settings.SeperateMatsBool;
            IncLensMarkersChk.Checked = Settings.LensMarkersBool;
            IncMarkersChk.Checked = Settings.MarkersBool;
            IncPortals.Checked = Settings.PortalsBool;
            IncFogPlanes.Checked = Settings.FogPlanesBool;
        }
        /// <summary>
        /// Opens the settings window modelessly and imitates a modal wait: this form is disabled
        /// while Application.DoEvents pumps messages until the settings window is no longer
        /// created, that is, until it closes. Settings then goes through a save and a re-read of
        /// the config file, and the controls are refreshed from the result.
        /// </summary>
        public void SettingsEdit()
        {
            SettingsFrm SF = new SettingsFrm();
            SF.SettingsS = Settings;
            SF.Show();
            this.Enabled = false;
            while (SF.Created == true)
            {
                Application.DoEvents();
            }
            // Only the tags folder is taken from the settings window; every other field keeps the
            // value this form already holds, and those values are what the save below writes.
            Settings.TagsFolder = SF.SettingsS.TagsFolder;

            // The settings window is expected to write the config file. When it still does not
            // exist, the user is told and the form is closed.
            if (!File.Exists(Application.StartupPath + "\\BTCConfig.BTC"))
            {
                MessageBox.Show("Configuration file has not been made. Program will now close.", "File Missing", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                this.Close();
            }

            this.Enabled = true;
            this.Activate();

            // Saving then reading back means Settings holds what ReadConfig produces from the
            // stored file rather than the in-memory copy.
            ConfigurationProcessor ConfigProc = new ConfigurationProcessor();
            ConfigProc.SaveConfig(Settings);
            Settings = ConfigProc.ReadConfig();

            // Re-applying fires each control's change handler, which writes the same value into
            // Settings again; a value equal to the current state raises no event.
            UseQuotesChk.Checked = Settings.QuotesBool;
            BitmFormatCombo.SelectedIndex = Settings.FormatIndex;
            ExtractBitmChk.Checked = Settings.ExtractBitmapsBool;
            JustDiffChk.Checked = Settings.DiffuseOnlyBool;
            BitmOverwriteChk.Checked = Settings.OverwriteBool;
            SeperateMatChk.Checked = Settings.SeperateMatsBool;
            IncLensMarkersChk.Checked = Settings.LensMarkersBool;
            IncMarkersChk.Checked = Settings.MarkersBool;
            IncPortals.Checked = Settings.PortalsBool;
            IncFogPlanes.Checked = Settings.FogPlanesBool;
        }
        /// <summary>
        /// Lets the user pick a single .scenario_structure_bsp file, starting in the tags folder,
        /// checks its header and loads it. CurrentBSP, the label and the convert controls change
        /// only after LoadBSP succeeds, and the material library box is cleared because its name
        /// belongs to the previous conversion.
        /// </summary>
        public void OpenBSP()
        {
            OpenBSPDlg.Title = "Select a scenario_structure_bsp tag.";
            OpenBSPDlg.CheckFileExists = true;
            OpenBSPDlg.InitialDirectory = Settings.TagsFolder;
            OpenBSPDlg.Multiselect = false;
            OpenBSPDlg.Filter = "BSP Tags (*.scenario_structure_bsp)|*.scenario_structure_bsp";
            if (OpenBSPDlg.ShowDialog() == DialogResult.OK)
            {
                if (File.Exists(OpenBSPDlg.FileName))
                {
                    // Reads big-endian. The four ASCII characters at offset 36 must be "sbsp" for
                    // the file to be accepted, so a file of another type given the bsp extension
                    // is rejected before any parsing.
                    EndianReader Test = new EndianReader(OpenBSPDlg.FileName, EndianState.Big);
                    Test.Position = 36;
                    if (Test.ReadASCIIString(4) == "sbsp")
                    {
                        // A tag that fails to parse is cancelled: the BSP loaded before stays.
                        if (!LoadBSP(OpenBSPDlg.FileName)) { Test.Close(); return; }
                        CurrentBSP = OpenBSPDlg.FileName;
                        // Shows the file name without folder or extension.
                        CurrentBSPLbl.Text = "Current BSP: " + Path.GetFileNameWithoutExtension(CurrentBSP);
                        // Both convert entry points start disabled in the designer and are enabled
                        // only here, so ConvertBSP never runs without CurrentBSP and BSP set.
                        convertBSPToolStripMenuItem.Enabled = true;
                        ConvModelBtn.Enabled = true;
                        MatLibTxt.Text = "";
                    }
                    else
                    {
                        MessageBox.Show("That is not valid BSP file.", "Invalid File!", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    }
                    // Closes the reader on both the accept and the reject path; the failed-load
                    // path closes it itself before returning.
                    Test.Close();
                }
            }
        }
        /// <summary>
        /// Runs the whole export on the UI thread with the main form disabled and a ProgressForm
        /// showing each phase; Application.DoEvents in every loop keeps both windows painting.
        /// Order: parse mesh sections, create the obj, extract bitmaps if enabled, write the mtl,
        /// write mesh groups, then optional portal and fog plane groups, close the obj, and last
        /// write the marker file if markers were requested and found.
        /// </summary>
        public void ConvertBSP()
        {
            ProgressForm PF = new ProgressForm();
            PF.Text = "Converting BSP";
            PF.CurrentProgBar.Step = 1;
            PF.Show();
            this.Enabled = false;

            //Start Parsing Data
            RawDataParser DataParser = new RawDataParser();
            // The parser also advances the progress bar through PF. The result is kept on the form
            // in RawData.
            RawData = DataParser.ParseBSPData(BSP, PF);

            //Start Writing OBJ
            string BSPLocation = Path.ChangeExtension(CurrentBSP.Replace("tags", "data"), ".obj");
            // Example: C:\h\tags\levels\a\a.scenario_structure_bsp becomes
            // C:\h\data\levels\a\a.obj. string.Replace swaps every case-sensitive occurrence of
            // "tags" in the full path. The folder is created when missing and any existing obj is
            // deleted before a new one is created.
            if (!Directory.Exists(Path.GetDirectoryName(BSPLocation))) Directory.CreateDirectory(Path.GetDirectoryName(BSPLocation));
            if (File.Exists(BSPLocation))
            {
                File.Delete(BSPLocation);
            }
            // This writer stays open across bitmap extraction and mtl writing and is closed only
            // after the fog plane groups.
            StreamWriter SW = new StreamWriter(File.Create(BSPLocation));

            //Bitm Extraction
            if (Settings.ExtractBitmapsBool)
            {
                // Runs before MakeMtlFile, so the images the mtl points to are written in the same
                // conversion when extraction is on.
                BitmExtract(PF);
            }
            string MatFile = MakeMtlFile(PF);

            // The library is named by file name only, so a reader looks for it in the obj's own
            // folder, which is where MakeMtlFile writes it.
            SW.WriteLine("mtllib \"" + Path.GetFileName(MatFile) + "\"");
            // Without separation by material, the whole mesh goes under one group named after the
            // BSP; with it, each section opens its own group named after its material.
            if (!Settings.SeperateMatsBool)
            {
                SW.WriteLine("g " + Path.GetFileNameWithoutExtension(CurrentBSP));
                SW.WriteLine("");
                SW.WriteLine("");
            }
            // OBJ indices are 1-based and global across the file. CurrentFace is the index the
            // current section's first vertex will get, so it starts at 1 and grows by each
            // section's vertex count (Cols). The portal and fog plane groups continue the same
            // count.
            int CurrentFace = 1;
            int Cols = 0;
            PF.LoadingLbl.Text = "Running: Writing BSP Mesh Data to File";
            // Each phase resets the bar's maximum to its own item count and its value to 0; with
            // Step 1, one PerformStep per item fills it.
            PF.CurrentProgBar.Maximum = RawData.Length;
            PF.CurrentProgBar.Value = 0;
            foreach (RawDataStruct Sect in RawData)
            {
                Application.DoEvents();
                PF.CurrentProgBar.PerformStep();
                Cols = 0;
                if (Settings.SeperateMatsBool)
                {
                    // The material name is quoted so a name with spaces stays one group name.
                    SW.WriteLine("g \"" + Sect.Material + "\"");
                    SW.WriteLine("");
                    SW.WriteLine("");
                }
                // Cols counts positions only. Normals and texture coordinates get no offset of
                // their own, so the shared v/vt/vn index in each face line stays aligned only
                // while every section has as many normals and texture coordinates as positions.
                foreach (VertexGeo Geo in Sect.Vertex_Geometric)
                {
                    SW.WriteLine(string.Format(CultureInfo.InvariantCulture, "v {0} {1} {2}", Geo.X, Geo.Y, Geo.Z));
                    Cols++;
                }
                foreach (VertexNorm Norm in Sect.Vertex_Normals)
                {
                    SW.WriteLine(string.Format(CultureInfo.InvariantCulture, "vn {0} {1} {2}", Norm.X, Norm.Y, Norm.Z));
                }
                foreach (VertexTex Tex in Sect.Vertex_Texture_Coords)
                {
                    // The third texture coordinate is always written as 0.
                    SW.WriteLine(string.Format(CultureInfo.InvariantCulture, "vt {0} {1} {2}", Tex.U, Tex.V, 0));
                }
                SW.WriteLine("");
                // This name must match a newmtl name that MakeMtlFile writes from ShaderName for
                // the faces to find their material.
                SW.WriteLine("usemtl \"" + Sect.Material + "\"");
                foreach (SurfaceData Tri in Sect.Surface_Data)
                {
                    // Triangle indices are treated as section-local and 0-based, and adding
                    // CurrentFace makes them global. Example: the first section has 4 vertices and
                    // CurrentFace is 1, so triangle (0,1,2) gives f 3/3/3 2/2/2 1/1/1; CurrentFace
                    // then becomes 5, and the next section's (0,1,2) maps to 5, 6 and 7.
                    string v1 = Convert.ToString((Tri.Vert1 + CurrentFace));
                    string v2 = Convert.ToString((Tri.Vert2 + CurrentFace));
                    string v3 = Convert.ToString((Tri.Vert3 + CurrentFace));
                    // Corners are written in reverse order, v3 then v2 then v1, which flips each
                    // triangle's winding. One index serves as position, texture and normal index.
                    SW.WriteLine("f " + v3 + "/" + v3 + "/" + v3 + " " + v2 + "/" + v2 + "/" + v2 + " " + v1 + "/" + v1 + "/" + v1);
                }
                SW.WriteLine("");
                SW.WriteLine("");
                // Advancing after the faces keeps every face of this section pointing at its own
                // vertices; moving this above the face loop would shift all of them by the
                // section's vertex count.
                CurrentFace += Cols;
            }

            //Parse Portal Data If Enabled
            if (Settings.PortalsBool == true)
            {
                // Portal clusters come from a separate parse of the same BSP. Each becomes a group
                // Portal_0, Portal_1 and so on, carrying positions only.
                RawDataStruct[] Clusters = DataParser.ParseClusterData(BSP, PF);
                int PortalNum = 0;

                PF.LoadingLbl.Text = "Running: Writing Portal Data to File";
                PF.CurrentProgBar.Maximum = Clusters.Length;
                PF.CurrentProgBar.Value = 0;
                foreach (RawDataStruct Sect in Clusters)
                {
                    Application.DoEvents();
                    PF.CurrentProgBar.PerformStep();
                    SW.WriteLine("g \"Portal_" + PortalNum.ToString() + "\"");
                    SW.WriteLine("");
                    SW.WriteLine("");
                    Cols = 0;
                    foreach (VertexGeo Geo in Sect.Vertex_Geometric)
                    {
                        SW.WriteLine(string.Format(CultureInfo.InvariantCulture, "v {0} {1} {2}", Geo.X, Geo.Y, Geo.Z));
                        Cols++;
                    }
                    SW.WriteLine("");
                    //Doesnt Reference a mtl sheet
                    SW.WriteLine("usemtl \"" + "" + "\"");
                    foreach (SurfaceData Tri in Sect.Surface_Data)
                    {
                        // Portal triangle indices are treated as 1-based: subtracting 1 before
                        // adding CurrentFace maps index 1 to the group's first vertex. Example:
                        // with CurrentFace 9, triangle (1,2,3) writes f 11 10 9. The faces carry
                        // position indices only.
                        string v1 = Convert.ToString((Tri.Vert1 - 1 + CurrentFace));
                        string v2 = Convert.ToString((Tri.Vert2 - 1 + CurrentFace));
                        string v3 = Convert.ToString((Tri.Vert3 - 1 + CurrentFace));
                        SW.WriteLine("f " + v3 + " " + v2 + " " + v1);
                    }
                    CurrentFace += Cols;
                    SW.WriteLine("");
                    SW.WriteLine("");
                    PortalNum++;
                }
            }

            if (Settings.FogPlanesBool == true)
            {
                // Fog planes follow the portal layout: groups Fog_Plane_0 upward, positions only,
                // the same 1-based shift and reversed winding, and no usemtl line.
                RawDataStruct[] FogData = DataParser.ParseFogPlanes(BSP, PF);
                int FogPlaneNum = 0;

                PF.LoadingLbl.Text = "Running: Writing Fog Plane Data to File";
                PF.CurrentProgBar.Maximum = FogData.Length;
                PF.CurrentProgBar.Value = 0;
                foreach (RawDataStruct Sect in FogData)
                {
                    Application.DoEvents();
                    PF.CurrentProgBar.PerformStep();
                    SW.WriteLine("g \"Fog_Plane_" + FogPlaneNum.ToString() + "\"");
                    SW.WriteLine("");
                    SW.WriteLine("");
                    Cols = 0;
                    foreach (VertexGeo Geo in Sect.Vertex_Geometric)
                    {
                        SW.WriteLine(string.Format(CultureInfo.InvariantCulture, "v {0} {1} {2}", Geo.X, Geo.Y, Geo.Z));
                        Cols++;
                    }
                    foreach (SurfaceData Tri in Sect.Surface_Data)
                    {
                        string v1 = Convert.ToString((Tri.Vert1 - 1 + CurrentFace));
                        string v2 = Convert.ToString((Tri.Vert2 - 1 + CurrentFace));
                        string v3 = Convert.ToString((Tri.Vert3 - 1 + CurrentFace));
                        SW.WriteLine("f " + v3 + " " + v2 + " " + v1);
                    }
                    CurrentFace += Cols;
                    SW.WriteLine("");
                    SW.WriteLine("");
                    FogPlaneNum++;
                }
            }

            // Closes the obj; the marker data goes to a separate text file.
            SW.Close();

            //Parse Markers
            if (Settings.LensMarkersBool == true | Settings.MarkersBool == true)
            {
                // Called when either marker kind is requested. Both flags are passed so the parser
                // decides which kinds to return.
                MarkerStruct[] Markers = DataParser.ParseMarkers(Settings.LensMarkersBool, Settings.MarkersBool, BSP, PF);

                // With no markers found, no marker file is created or replaced.
                if (Markers.Length != 0)
                {
                    // The file is named after the BSP with _markers.txt added, in the folder found
                    // by swapping "tags" for "data" in the tag's folder; File.Create replaces an
                    // existing file.
                    BSPLocation = Path.GetDirectoryName(CurrentBSP).Replace("tags", "data") + "\\" + Path.GetFileNameWithoutExtension(CurrentBSP) + "_markers.txt";
                    SW = new StreamWriter(File.Create(BSPLocation));
                    // Layout: this header line, the marker count, then three lines per marker: the
                    // name, the position as three tab-separated values, and the rotation as four.
                    // Invariant culture keeps a dot as the decimal separator.
                    SW.WriteLine("Made_by_BSP_Tag_Converter_V2.5");
                    SW.WriteLine(Markers.Length.ToString());

                    PF.LoadingLbl.Text = "Running: Writing Markers to File";
                    PF.CurrentProgBar.Maximum = Markers.Length;
                    PF.CurrentProgBar.Value = 0;
                    foreach (MarkerStruct Marker in Markers)
                    {
                        Application.DoEvents();
                        PF.CurrentProgBar.PerformStep();

                        SW.WriteLine(Marker.Name);
                        SW.WriteLine(string.Format(CultureInfo.InvariantCulture, "{0}\t{1}\t{2}", Marker.Px, Marker.Py, Marker.Pz));
                        SW.WriteLine(string.Format(CultureInfo.InvariantCulture, "{0}\t{1}\t{2}\t{3}", Marker.Rx, Marker.Ry, Marker.Rz, Marker.Rw));
                    }
                    SW.Close();
                }
            }

            // Closes the progress window before the completion message; the main form is
            // re-enabled only after that message is dismissed.
            PF.Dispose();
            MessageBox.Show("Conversion Complete!", "Done!", MessageBoxButtons.OK, MessageBoxIcon.Information);
            // Shows the mtl file name written by this conversion.
            MatLibTxt.Text = Path.GetFileName(MatFile);
            this.Enabled = true;
            this.Activate();
        }
        /// <summary>
        /// Writes one material per loaded shader into Material_ plus the BSP name with an .mtl
        /// extension and returns its full path. Each material gets fixed lighting values and, when
        /// the shader has a main diffuse map, a map_Kd line pointing at that image in the data
        /// folder.
        /// </summary>
        private string MakeMtlFile(ProgressForm PF)
        {
            // Example: C:\h\tags\levels\a\a.scenario_structure_bsp gives
            // C:\h\data\levels\a\Material_a.mtl. The folder is created when missing, and an
            // existing file is deleted before writing.
            string MatPath = Path.GetDirectoryName(CurrentBSP).Replace("tags", "data") + "\\Material_" + Path.GetFileNameWithoutExtension(CurrentBSP) + ".mtl";
            if (!Directory.Exists(Path.GetDirectoryName(MatPath))) Directory.CreateDirectory(Path.GetDirectoryName(MatPath));

            if (File.Exists(MatPath))
            {
                File.Delete(MatPath);
            }
            StreamWriter SW = new StreamWriter(MatPath);
            PF.LoadingLbl.Text = "Running: Writing Materials File";
            PF.CurrentProgBar.Maximum = ShadersArray.Length;
            PF.CurrentProgBar.Value = 0;
            // With no shaders loaded the file is still created, holding no materials.
            foreach(ShaderBase Shader in ShadersArray)
            {
                Application.DoEvents();
                PF.CurrentProgBar.PerformStep();
                // The quoted name must match the usemtl lines ConvertBSP writes for each section's
                // material.
                SW.WriteLine("newmtl \"" + Shader.ShaderName + "\"");

                // The same ambient, diffuse, specular, illumination model, opacity and shininess
                // values are written for every material; only the name and the texture line
                // differ.
                SW.WriteLine("Ka 0.20 0.20 0.20");
                SW.WriteLine("Kd 1.00 1.00 1.00");
                SW.WriteLine("Ks 0.00 0.00 0.00");
                SW.WriteLine("illum 2");
                SW.WriteLine("d 1.00");
                SW.WriteLine("Ns 0.00");

                string Ext = "";
                // The index order mirrors BitmFormatCombo's items. An index outside 0 to 5 leaves
                // the extension empty. BitmExtract uses the same table, so map_Kd names the file
                // that extraction writes.
                switch (Settings.FormatIndex)
                {
                    case 0:
                        Ext = ".tif";
                        break;
                    case 1:
                        Ext = ".tga";
                        break;
                    case 2:
                        Ext = ".dds";
                        break;
                    case 3:
                        Ext = ".png";
                        break;
                    case 4:
                        Ext = ".bmp";
                        break;
                    case 5:
                        Ext = ".jpg";
                        break;
                }

                // Quoting keeps a path with spaces together for readers that honour quotes. The
                // image path is the data folder, the diffuse reference and the extension: tags
                // folder C:\h\tags, reference levels\a\rock and TGA give
                // C:\h\data\levels\a\rock.tga.
                if (Settings.QuotesBool == true)
                {
                    // A shader without a main diffuse map gets a material with no texture line.
                    if (Shader.MainDiffuse != null)
                    {
                        SW.WriteLine("map_Kd \"" + Settings.TagsFolder.Replace("tags", "data") + "\\" + Shader.MainDiffuse + Ext + "\"");
                    }
                }
                else
                {
                    if (Shader.MainDiffuse != null)
                    {
                        SW.WriteLine("map_Kd " + Settings.TagsFolder.Replace("tags", "data") + "\\" + Shader.MainDiffuse + Ext);
                    }
                }                
            }
            SW.Close();
            // The returned path is used only for the mtllib line and the material library box.
            return MatPath;            
        }

        /// <summary>
        /// Collects the bitmap tags referenced by the loaded shaders, drops duplicates, and asks
        /// BitmExtract to write each one as an image in the chosen format under the data folder.
        /// The diffuse-only option limits environment, model, glass, plasma and water shaders to
        /// their first map; the transparent chicago, chicago extended and generic types add all
        /// their maps either way, and meter has one map.
        /// </summary>
        public void BitmExtract(ProgressForm PF)
        {
            string Extension = "";
            string[] BitmPaths = new string[0];

            // Each case appends tag paths built as tags folder, a backslash, the reference and
            // ".bitmap", growing the array by one per added path. A shader type not listed here
            // adds nothing.
            foreach (ShaderBase Shader in ShadersArray)
            {
                switch (Shader.ShaderType)
                {
                    case "shader_environment":
                        if (Shader.Shader_Environment.DiffuseMap != null)
                        {
                            Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                            BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Environment.DiffuseMap + ".bitmap";
                        }
                        // With diffuse-only set, only DiffuseMap is taken for this type; the
                        // detail, bump, self-illumination and cube maps are skipped.
                        if (Settings.DiffuseOnlyBool == false)
                        {
                            if (Shader.Shader_Environment.PrimaryDetailMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Environment.PrimaryDetailMap + ".bitmap";
                            }
                            if (Shader.Shader_Environment.SecondaryDetailMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Environment.SecondaryDetailMap + ".bitmap";
                            }
                            if (Shader.Shader_Environment.MicroDetailMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Environment.MicroDetailMap + ".bitmap";
                            }
                            if (Shader.Shader_Environment.BumpMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Environment.BumpMap + ".bitmap";
                            }
                            if (Shader.Shader_Environment.SelfIlluminationMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Environment.SelfIlluminationMap + ".bitmap";
                            }
                            if (Shader.Shader_Environment.CubeMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Environment.CubeMap + ".bitmap";
                            }
                        }
                        break;
                    case "shader_model":
                        if (Shader.Shader_Model.DiffuseMap != null)
                        {
                            Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                            BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Model.DiffuseMap + ".bitmap";
                        }
                        if (Settings.DiffuseOnlyBool == false)
                        {
                            if (Shader.Shader_Model.MultiPurposeMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Model.MultiPurposeMap + ".bitmap";
                            }
                            if (Shader.Shader_Model.DetailMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Model.DetailMap + ".bitmap";
                            }
                            if (Shader.Shader_Model.CubeMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Model.CubeMap + ".bitmap";
                            }
                        }
                        break;
                    case "shader_transparent_chicago":
                        foreach (string Map in Shader.Shader_Transparent_Chicago.Maps)
                        {
                            if (Map != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Map + ".bitmap";
                            }
                        }
                        break;
                    case "shader_transparent_chicago_extended":
                        foreach (string Map in Shader.Shader_Transparent_Chicago_Extended.FourStageMaps)
                        {
                            if (Map != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Map + ".bitmap";
                            }
                        }
                        foreach (string Map in Shader.Shader_Transparent_Chicago_Extended.TwoStageMaps)
                        {
                            if (Map != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Map + ".bitmap";
                            }
                        }
                        break;
                    case "shader_transparent_generic":
                        foreach (string Map in Shader.Shader_Transparent_Generic.Maps)
                        {
                            if (Map != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Map + ".bitmap";
                            }
                        }
                        break;
                    case "shader_transparent_glass":
                        if (Shader.Shader_Transparent_Glass.DiffuseMap != null)
                        {
                            Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                            BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Transparent_Glass.DiffuseMap + ".bitmap";
                        }
                        if (Settings.DiffuseOnlyBool == false)
                        {
                            if (Shader.Shader_Transparent_Glass.BackTintMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Transparent_Glass.BackTintMap + ".bitmap";
                            }
                            if (Shader.Shader_Transparent_Glass.ReflectionMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Transparent_Glass.ReflectionMap + ".bitmap";
                            }
                            if (Shader.Shader_Transparent_Glass.BumpMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Transparent_Glass.BumpMap + ".bitmap";
                            }
                            if (Shader.Shader_Transparent_Glass.DiffuseDetailMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Transparent_Glass.DiffuseDetailMap + ".bitmap";
                            }
                            if (Shader.Shader_Transparent_Glass.SpecularMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Transparent_Glass.SpecularMap + ".bitmap";
                            }
                            if (Shader.Shader_Transparent_Glass.SpecularDetailMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Transparent_Glass.SpecularDetailMap + ".bitmap";
                            }
                        }
                        break;
                    case "shader_transparent_meter":
                        if (Shader.Shader_Transparent_Meter.Map != null)
                        {
                            Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                            BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Transparent_Meter.Map + ".bitmap";
                        }
                        break;
                    case "shader_transparent_plasma":
                        // For plasma, the primary noise map is always taken and the secondary only
                        // when diffuse-only is off.
                        if (Shader.Shader_Transparent_Plasma.PrimaryNoiseMap != null)
                        {
                            Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                            BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Transparent_Plasma.PrimaryNoiseMap + ".bitmap";
                        }
                        if (Settings.DiffuseOnlyBool == false)
                        {
                            if (Shader.Shader_Transparent_Plasma.SecondaryNoiseMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Transparent_Plasma.SecondaryNoiseMap + ".bitmap";
                            }
                        }
                        break;
                    case "shader_transparent_water":
                        // For water, the base map is always taken; reflection and ripple maps only
                        // when diffuse-only is off.
                        if (Shader.Shader_Transparent_Water.BaseMap != null)
                        {
                            Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                            BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Transparent_Water.BaseMap + ".bitmap";
                        }
                        if (Settings.DiffuseOnlyBool == false)
                        {
                            if (Shader.Shader_Transparent_Water.ReflectionMap != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Transparent_Water.ReflectionMap + ".bitmap";
                            }
                            if (Shader.Shader_Transparent_Water.RippleMaps != null)
                            {
                                Array.Resize(ref BitmPaths, BitmPaths.Length + 1);
                                BitmPaths[BitmPaths.Length - 1] = Settings.TagsFolder + "\\" + Shader.Shader_Transparent_Water.RippleMaps + ".bitmap";
                            }
                        }
                        break;
                }

            }

            #region Remove Duplicate Bitms
            // Remove Duplicate Bitms
            for (int i = 0; i < BitmPaths.Length; i++)
            {
                // Every later copy of a path becomes null while the first copy survives, because
                // the first occurrence nulls its copies before they get their own turn. Example:
                // [a, b, a, b] becomes [a, b, null, null]. Null entries are skipped by the
                // extraction loop.
                for (int x = 0; x < BitmPaths.Length; x++)
                {
                    if (i != x)
                    {
                        if (BitmPaths[i] == BitmPaths[x])
                        {
                            BitmPaths[x] = null;
                        }
                    }
                }
            }
            #endregion

            #region Bitm Extraction
            // Overwrite follows the form's option; the extension comes from the same index table
            // as MakeMtlFile.
            BitmExtract Bitm = new BitmExtract();
            Bitm.Overwrite = Settings.OverwriteBool;

            switch (Settings.FormatIndex)
            {
                case 0:
                    Extension = ".tif";
                    break;
                case 1:
                    Extension = ".tga";
                    break;
                case 2:
                    Extension = ".dds";
                    break;
                case 3:
                    Extension = ".png";
                    break;
                case 4:
                    Extension = ".bmp";
                    break;
                case 5:
                    Extension = ".jpg";
                    break;
            }

            PF.LoadingLbl.Text = "Running: Extracting Bitmaps";
            // The maximum counts the nulled duplicates as well, and the step runs for them too, so
            // the bar still reaches its end.
            PF.CurrentProgBar.Maximum = BitmPaths.Length;
            PF.CurrentProgBar.Value = 0;
            bool TestThree = false;
            foreach (string BitmPath in BitmPaths)
            {
                Application.DoEvents();
                PF.CurrentProgBar.PerformStep();
                if (BitmPath != null)
                {
                    // Example: C:\h\tags\levels\a\rock.bitmap with PNG selected becomes
                    // C:\h\data\levels\a\rock.png.
                    string NewPath = Path.ChangeExtension(BitmPath, Extension).Replace("tags", "data");
                    // A true result marks a failed bitmap. Extraction carries on with the rest,
                    // and a single warning is shown after the loop.
                    if (Bitm.ExtractBitmap(1, BitmPath, NewPath)) TestThree = true;
                }
            }

            if (TestThree == true)
            {
                MessageBox.Show("There was an error extracting one or more bitmaps. See the debug file for more information", "Bitmap Extraction Errors", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
      
            #endregion
        }
        /// <summary>
        /// Opens the debug file kept in the application's startup folder, or reports that no errors
        /// were recorded when it does not exist.
        /// </summary>
        public void ViewDebug()
        {
            if (File.Exists(Application.StartupPath + "\\BEDLLDebug.txt"))
            {
                // explorer.exe opens the file (Mono cannot hand a bare document path to the shell);
                // the quotes keep the path one argument, backslash included.
                System.Diagnostics.Process.Start("explorer.exe", "\"" + Application.StartupPath + "\\BEDLLDebug.txt\"");
            }
            else
            {
                MessageBox.Show("No errors have been recorded.", "No Errors", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }
        /// <summary>
        /// Deletes the debug file after a Yes; when the file is absent nothing is shown or done.
        /// </summary>
        public void DelDebug()
        {
            if (File.Exists(Application.StartupPath + "\\BEDLLDebug.txt"))
            {
                DialogResult Result = MessageBox.Show("Are you sure?", "Delete Debug?", MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                if (Result == DialogResult.Yes)
                {
                    File.Delete(Application.StartupPath + "\\BEDLLDebug.txt");
                }
            }
        }
        /// <summary>
        /// explorer.exe opens the folder (Mono cannot hand a bare folder path to the shell). The data
        /// folder is the tags folder with "tags" swapped for "data", the same rule used for all
        /// output paths.
        /// </summary>
        public void GoToData()
        {
            System.Diagnostics.Process.Start("explorer.exe", Settings.TagsFolder.Replace("tags", "data"));
        }
        /// <summary>
        /// Opens the configured tags folder in Explorer, passing the path unchanged.
        /// </summary>
        public void GoToTags()
        {
            System.Diagnostics.Process.Start("explorer.exe", Settings.TagsFolder);
        }
        /// <summary>
        /// Parses the BSP, loads every distinct shader its lightmap materials reference and
        /// rebuilds the shader tree. The form is disabled for the duration. Returns false, with the
        /// BSP loaded before left as it was, when the parser fails.
        /// </summary>
        public bool LoadBSP(string BSPFile)
        {
            // The form stays disabled while parsing and loading shaders; both the failure return
            // and the normal end re-enable it.
            this.Enabled = false;

            //Load BSP YAY
            BSPParser Parser = new BSPParser();
            BSPStruct Parsed = Parser.LoadBSP(BSPFile);
            // A null lightmap list is the failure signal. BSP, ShadersArray and the shader tree
            // are left untouched, so the previously loaded BSP stays usable.
            if (Parsed._Lightmaps == null) { this.Enabled = true; return false; }
            BSP = Parsed;

            //Get Shaders From Shader Path Extracted From BSP
            ShadersArray = new ShaderBase[0];
            ShaderParser ShadeParse = new ShaderParser();
            string[] ShaderPaths = new string[0];

            foreach (Lightmaps BSPLightMap in BSP._Lightmaps)
            {
                foreach(LightMaps_Materials Mat in BSPLightMap.Materials)
                {
                    Array.Resize(ref ShaderPaths, ShaderPaths.Length + 1);
                    // Each lightmap material names a shader tag, and BlamType turns the material's
                    // shader type into the file extension, giving a path such as tags
                    // folder\levels\a\floor.shader_environment. Several materials can share one
                    // shader, which is why the duplicate pass follows.
                    ShaderPaths[ShaderPaths.Length - 1] = Settings.TagsFolder + "\\" + Mat.Shader + "." + ShadeParse.BlamType(Mat.ShaderType);
                }
            }

            #region Remove Duplicate Shaders
            // Remove Duplicate Shaders
            for (int i = 0; i < ShaderPaths.Length; i++)
            {
                // Keeps the first occurrence of each path and nulls later copies, the same way
                // BitmExtract does.
                for (int x = 0; x < ShaderPaths.Length; x++)
                {
                    if (i != x)
                    {
                        if (ShaderPaths[i] == ShaderPaths[x])
                        {
                            ShaderPaths[x] = null;
                        }
                    }
                }
            }
            #endregion

            //convert the Shader Path into Shader Class and add to array
            bool FoundMissingShaders = false;
            // A path is loaded only if its file exists. A missing file or an exception from
            // GetShader sets the warning flag and skips that shader, so ShadersArray can hold
            // fewer entries than there are distinct paths.
            foreach (string _Shader in ShaderPaths)
            {
                if (_Shader != null)
                {
                    if (File.Exists(_Shader))
                    {
                        try
                        {
                            ShaderBase _S = ShadeParse.GetShader(_Shader);
                            Array.Resize(ref ShadersArray, ShadersArray.Length + 1);
                            ShadersArray[ShadersArray.Length - 1] = _S;
                        }
                        catch(Exception e)
                        {
                            FoundMissingShaders = true;
                        }
                    }
                    else
                    {
                        FoundMissingShaders = true;
                    }

                }
            }

            // The tree is rebuilt from ShadersArray. Each shader node is named by ShaderName; each
            // map child carries its tag reference (null when absent) in Name and true in Tag, and
            // shows only the file name with .bitmap appended. A shader type not listed below gets
            // no node.
            ShaderView.Nodes.Clear();
            foreach (ShaderBase xShader in ShadersArray)
            {
                switch (xShader.ShaderType)
                {
                    case "shader":
                        ShaderView.Nodes.Add("Shader: " + xShader.ShaderName + "." + xShader.ShaderType);
                        break;
                    case "shader_environment":
                        // Seven fixed children for environment shaders, one per map slot, each
                        // shown as None when empty.
                        TreeNode[] SENodes = new TreeNode[7];
                        if (xShader.Shader_Environment.DiffuseMap == null)
                            { SENodes[0] = new TreeNode("Diffuse Map: None"); }
                        else
                            { SENodes[0] = new TreeNode("Diffuse Map: " + Path.GetFileName(xShader.Shader_Environment.DiffuseMap + ".bitmap")); }
                        SENodes[0].Name = xShader.Shader_Environment.DiffuseMap;
                        SENodes[0].Tag = true;

                        if (xShader.Shader_Environment.PrimaryDetailMap == null)
                            { SENodes[1] = new TreeNode("Primary Detail Map: None"); }
                        else
                            { SENodes[1] = new TreeNode("Primary Detail Map: " + Path.GetFileName(xShader.Shader_Environment.PrimaryDetailMap + ".bitmap")); }
                        SENodes[1].Name = xShader.Shader_Environment.PrimaryDetailMap;
                        SENodes[1].Tag = true;

                        if (xShader.Shader_Environment.SecondaryDetailMap == null)
                            { SENodes[2] = new TreeNode("Secondary Detail Map: None"); }
                        else
                            { SENodes[2] = new TreeNode("Secondary Detail Map: " + Path.GetFileName(xShader.Shader_Environment.SecondaryDetailMap + ".bitmap")); }
                        SENodes[2].Name = xShader.Shader_Environment.SecondaryDetailMap;
                        SENodes[2].Tag = true;

                        if (xShader.Shader_Environment.MicroDetailMap == null)
                            { SENodes[3] = new TreeNode("Micro Detail Map: None"); }
                        else
                            { SENodes[3] = new TreeNode("Micro Detail Map: " + Path.GetFileName(xShader.Shader_Environment.MicroDetailMap + ".bitmap")); }
                        SENodes[3].Name = xShader.Shader_Environment.MicroDetailMap;
                        SENodes[3].Tag = true;

                        if (xShader.Shader_Environment.BumpMap == null)
                            { SENodes[4] = new TreeNode("Bump Map: None"); }
                        else
                            { SENodes[4] = new TreeNode("Bump Map: " + Path.GetFileName(xShader.Shader_Environment.BumpMap + ".bitmap")); }
                        SENodes[4].Name = xShader.Shader_Environment.BumpMap;
                        SENodes[4].Tag = true;

                        if (xShader.Shader_Environment.SelfIlluminationMap == null)
                            { SENodes[5] = new TreeNode("Self Illumination Map: None"); }
                        else
                            { SENodes[5] = new TreeNode("Self Illumination Map: " + Path.GetFileName(xShader.Shader_Environment.SelfIlluminationMap + ".bitmap")); }
                        SENodes[5].Name = xShader.Shader_Environment.SelfIlluminationMap;
                        SENodes[5].Tag = true;

                        if (xShader.Shader_Environment.CubeMap == null)
                            { SENodes[6] = new TreeNode("Cube Map: None"); }
                        else
                            { SENodes[6] = new TreeNode("Cube Map: " + Path.GetFileName(xShader.Shader_Environment.CubeMap + ".bitmap")); }
                        SENodes[6].Name = xShader.Shader_Environment.CubeMap;
                        SENodes[6].Tag = true;

                        TreeNode SE = new TreeNode("Shader: " + xShader.ShaderName + "." + xShader.ShaderType, SENodes);
                        SE.Name = xShader.ShaderName;
                        ShaderView.Nodes.Add(SE);
                        break;
                    case "shader_model":
                        // Four fixed children for model shaders: diffuse, multipurpose, detail and
                        // cube map.
                        TreeNode[] SMNodes = new TreeNode[4];
                        if (xShader.Shader_Model.DiffuseMap == null)
                            { SMNodes[0] = new TreeNode("Diffuse Map: None"); }
                        else
                            { SMNodes[0] = new TreeNode("Diffuse Map: " + Path.GetFileName(xShader.Shader_Model.DiffuseMap + ".bitmap")); }
                        SMNodes[0].Name = xShader.Shader_Model.DiffuseMap;
                        SMNodes[0].Tag = true;

                        if (xShader.Shader_Model.MultiPurposeMap == null)
                            { SMNodes[1] = new TreeNode("Multipurpose Map: None"); }
                        else
                            { SMNodes[1] = new TreeNode("Multipurpose Map: " + Path.GetFileName(xShader.Shader_Model.MultiPurposeMap + ".bitmap")); }
                        SMNodes[1].Name = xShader.Shader_Model.MultiPurposeMap;
                        SMNodes[1].Tag = true;

                        if (xShader.Shader_Model.DetailMap == null)
                            { SMNodes[2] = new TreeNode("Detail Map: None"); }
                        else
                            { SMNodes[2] = new TreeNode("Detail Map: " + Path.GetFileName(xShader.Shader_Model.DetailMap + ".bitmap")); }
                        SMNodes[2].Name = xShader.Shader_Model.DetailMap;
                        SMNodes[2].Tag = true;

                        if (xShader.Shader_Model.CubeMap == null)
                            { SMNodes[3] = new TreeNode("Cube Map: None"); }
                        else
                            { SMNodes[3] = new TreeNode("Cube Map: " + Path.GetFileName(xShader.Shader_Model.CubeMap + ".bitmap")); }
                        SMNodes[3].Name = xShader.Shader_Model.CubeMap;
                        SMNodes[3].Tag = true;

                        TreeNode SM = new TreeNode("Shader: " + xShader.ShaderName + "." + xShader.ShaderType, SMNodes);
                        SM.Name = xShader.ShaderName;
                        ShaderView.Nodes.Add(SM);
                        break;
                    case "shader_transparent_chicago":
                        // With no maps the shader appears as a leaf; otherwise it gets one child
                        // per map entry in array order.
                        if (xShader.Shader_Transparent_Chicago.Maps.Length > 0)
                        {
                            TreeNode[] STCNodes = new TreeNode[xShader.Shader_Transparent_Chicago.Maps.Length];
                            for (int i = 0; i < xShader.Shader_Transparent_Chicago.Maps.Length; i++)
                            {
                                if (xShader.Shader_Transparent_Chicago.Maps[i] == null)
                                    { STCNodes[i] = new TreeNode("Map: None"); }
                                else
                                    { STCNodes[i] = new TreeNode("Map: " + Path.GetFileName(xShader.Shader_Transparent_Chicago.Maps[i] + ".bitmap")); }
                                STCNodes[i].Name = xShader.Shader_Transparent_Chicago.Maps[i];
                                STCNodes[i].Tag = true;
                            }
                            TreeNode STC = new TreeNode("Shader: " + xShader.ShaderName + "." + xShader.ShaderType, STCNodes);
                            STC.Name = xShader.ShaderName;
                            ShaderView.Nodes.Add(STC);
                        }
                        else
                        {
                            TreeNode STC = new TreeNode("Shader: " + xShader.ShaderName + "." + xShader.ShaderType);
                            STC.Name = xShader.ShaderName;
                            ShaderView.Nodes.Add(STC);
                        }
                        break;
                    case "shader_transparent_chicago_extended":
                        // Always two children, one for four-stage and one for two-stage maps. An
                        // empty list becomes a leaf labelled None, otherwise a parent holding one
                        // child per map; these two group nodes get no Name or Tag.
                        TreeNode[] STCENodes = new TreeNode[2];
                        if (xShader.Shader_Transparent_Chicago_Extended.FourStageMaps.Length > 0)
                        {
                            TreeNode[] STCE4Nodes = new TreeNode[xShader.Shader_Transparent_Chicago_Extended.FourStageMaps.Length];
                            for (int i = 0; i < xShader.Shader_Transparent_Chicago_Extended.FourStageMaps.Length; i++)
                            {
                                if (xShader.Shader_Transparent_Chicago_Extended.FourStageMaps[i] == null)
                                { STCE4Nodes[i] = new TreeNode("Map: None"); }
                                else
                                { STCE4Nodes[i] = new TreeNode("Map: " + Path.GetFileName(xShader.Shader_Transparent_Chicago_Extended.FourStageMaps[i] + ".bitmap")); }
                                STCE4Nodes[i].Name = xShader.Shader_Transparent_Chicago_Extended.FourStageMaps[i];
                                STCE4Nodes[i].Tag = true;
                            }
                            STCENodes[0] = new TreeNode("4 Stage Maps:", STCE4Nodes);
                        }
                        else
                        {
                            STCENodes[0] = new TreeNode("4 Stage Maps: None");
                        }
                        if (xShader.Shader_Transparent_Chicago_Extended.TwoStageMaps.Length > 0)
                        {
                            TreeNode[] STCE2Nodes = new TreeNode[xShader.Shader_Transparent_Chicago_Extended.TwoStageMaps.Length];
                            for (int i = 0; i < xShader.Shader_Transparent_Chicago_Extended.TwoStageMaps.Length; i++)
                            {
                                if (xShader.Shader_Transparent_Chicago_Extended.TwoStageMaps[i] == null)
                                    { STCE2Nodes[i] = new TreeNode("Map: None"); }
                                else
                                    { STCE2Nodes[i] = new TreeNode("Map: " + Path.GetFileName(xShader.Shader_Transparent_Chicago_Extended.TwoStageMaps[i] + ".bitmap")); }
                                STCE2Nodes[i].Name = xShader.Shader_Transparent_Chicago_Extended.TwoStageMaps[i];
                                STCE2Nodes[i].Tag = true;
                            }
                            STCENodes[1] = new TreeNode("2 Stage Maps:", STCE2Nodes);
                        }
                        else
                        {
                            STCENodes[1] = new TreeNode("2 Stage Maps: None");
                        }
                        TreeNode STCE = new TreeNode("Shader: " + xShader.ShaderName + "." + xShader.ShaderType, STCENodes);
                        STCE.Name = xShader.ShaderName;
                        ShaderView.Nodes.Add(STCE);
                        break;
                    case "shader_transparent_generic":
                        // An empty map list here still yields a parent node, with zero children.
                        TreeNode[] STGNodes = new TreeNode[xShader.Shader_Transparent_Generic.Maps.Length];
                        for (int i = 0; i < xShader.Shader_Transparent_Generic.Maps.Length; i++)
                        {
                            if (xShader.Shader_Transparent_Generic.Maps[i] == null)
                                { STGNodes[i] = new TreeNode("Map: None"); }
                            else
                                { STGNodes[i] = new TreeNode("Map: " + Path.GetFileName(xShader.Shader_Transparent_Generic.Maps[i] + ".bitmap")); }
                            STGNodes[i].Name = xShader.Shader_Transparent_Generic.Maps[i];
                            STGNodes[i].Tag = true;
                        }
                        TreeNode STG = new TreeNode("Shader: " + xShader.ShaderName + "." + xShader.ShaderType, STGNodes);
                        STG.Name = xShader.ShaderName;
                        ShaderView.Nodes.Add(STG);
                        break;
                    case "shader_transparent_glass":
                        // Seven fixed slots, with the background tint map first and the diffuse
                        // map fourth.
                        TreeNode[] STGlNodes = new TreeNode[7];
                        if (xShader.Shader_Transparent_Glass.BackTintMap == null)
                            { STGlNodes[0] = new TreeNode("Background Tint Map: None"); }
                        else
                            { STGlNodes[0] = new TreeNode("Background Tint Map: " + Path.GetFileName(xShader.Shader_Transparent_Glass.BackTintMap + ".bitmap")); }
                        STGlNodes[0].Name = xShader.Shader_Transparent_Glass.BackTintMap;
                        STGlNodes[0].Tag = true;
                        
                        if (xShader.Shader_Transparent_Glass.ReflectionMap == null)
                            { STGlNodes[1] = new TreeNode("Reflection Map: None"); }
                        else
                            { STGlNodes[1] = new TreeNode("Reflection Map: " + Path.GetFileName(xShader.Shader_Transparent_Glass.ReflectionMap + ".bitmap")); }
                        STGlNodes[1].Name = xShader.Shader_Transparent_Glass.ReflectionMap;
                        STGlNodes[1].Tag = true;
                        
                        if (xShader.Shader_Transparent_Glass.BumpMap == null)
                            { STGlNodes[2] = new TreeNode("Bump Map: None"); }
                        else
                            { STGlNodes[2] = new TreeNode("Bump Map: " + Path.GetFileName(xShader.Shader_Transparent_Glass.BumpMap + ".bitmap")); }
                        STGlNodes[2].Name = xShader.Shader_Transparent_Glass.BumpMap;
                        STGlNodes[2].Tag = true;
                        
                        if (xShader.Shader_Transparent_Glass.DiffuseMap == null)
                            { STGlNodes[3] = new TreeNode("Diffuse Map: None"); }
                        else
                            { STGlNodes[3] = new TreeNode("Diffuse Map: " + Path.GetFileName(xShader.Shader_Transparent_Glass.DiffuseMap + ".bitmap")); }
                        STGlNodes[3].Name = xShader.Shader_Transparent_Glass.DiffuseMap;
                        STGlNodes[3].Tag = true;  
                        
                        if (xShader.Shader_Transparent_Glass.DiffuseDetailMap == null)
                            { STGlNodes[4] = new TreeNode("Diffuse Detail Map: None"); }
                        else
                            { STGlNodes[4] = new TreeNode("Diffuse Detail Map: " + Path.GetFileName(xShader.Shader_Transparent_Glass.DiffuseDetailMap + ".bitmap")); }
                        STGlNodes[4].Name = xShader.Shader_Transparent_Glass.DiffuseDetailMap;
                        STGlNodes[4].Tag = true;
                        
                        if (xShader.Shader_Transparent_Glass.SpecularMap == null)
                            { STGlNodes[5] = new TreeNode("Specular Map: None"); }
                        else
                            { STGlNodes[5] = new TreeNode("Specular Map: " + Path.GetFileName(xShader.Shader_Transparent_Glass.SpecularMap + ".bitmap")); }
                        STGlNodes[5].Name = xShader.Shader_Transparent_Glass.SpecularMap;
                        STGlNodes[5].Tag = true;
                   
                        if (xShader.Shader_Transparent_Glass.SpecularDetailMap == null)
                            { STGlNodes[6] = new TreeNode("Specular Detail Map: None"); }
                        else
                            { STGlNodes[6] = new TreeNode("Specular Detail Map: " + Path.GetFileName(xShader.Shader_Transparent_Glass.SpecularDetailMap + ".bitmap")); }
                        STGlNodes[6].Name = xShader.Shader_Transparent_Glass.SpecularDetailMap;
                        STGlNodes[6].Tag = true;                        
                        
                        TreeNode STGl = new TreeNode("Shader: " + xShader.ShaderName + "." + xShader.ShaderType, STGlNodes);
                        STGl.Name = xShader.ShaderName;
                        ShaderView.Nodes.Add(STGl);
                        break;
                    case "shader_transparent_meter":
                        TreeNode[] STMNodes = new TreeNode[1];
                        if (xShader.Shader_Transparent_Meter.Map == null)
                            { STMNodes[0] = new TreeNode("Map: None"); }
                        else
                            { STMNodes[0] = new TreeNode("Map: " + Path.GetFileName(xShader.Shader_Transparent_Meter.Map + ".bitmap")); }
                        STMNodes[0].Name = xShader.Shader_Transparent_Meter.Map;
                        STMNodes[0].Tag = true;
                        TreeNode STM = new TreeNode("Shader: " + xShader.ShaderName + "." + xShader.ShaderType, STMNodes);
                        STM.Name = xShader.ShaderName;
                        ShaderView.Nodes.Add(STM);
                        break;
                    case "shader_transparent_plasma":
                        TreeNode[] STPNodes = new TreeNode[2];
                        if (xShader.Shader_Transparent_Plasma.PrimaryNoiseMap == null)
                            { STPNodes[0] = new TreeNode("Primary Noise Map: None"); }
                        else
                            { STPNodes[0] = new TreeNode("Primary Noise Map: " + Path.GetFileName(xShader.Shader_Transparent_Plasma.PrimaryNoiseMap + ".bitmap")); }
                        STPNodes[0].Name = xShader.Shader_Transparent_Plasma.PrimaryNoiseMap;
                        STPNodes[0].Tag = true;
                        if (xShader.Shader_Transparent_Plasma.SecondaryNoiseMap == null)
                            { STPNodes[1] = new TreeNode("Secondary Noise Map: None"); }
                        else
                            { STPNodes[1] = new TreeNode("Secondary Noise Map: " + Path.GetFileName(xShader.Shader_Transparent_Plasma.SecondaryNoiseMap + ".bitmap")); }
                        STPNodes[1].Name = xShader.Shader_Transparent_Plasma.SecondaryNoiseMap;
                        STPNodes[1].Tag = true;
                        TreeNode STP = new TreeNode("Shader: " + xShader.ShaderName + "." + xShader.ShaderType, STPNodes);
                        STP.Name = xShader.ShaderName;
                        ShaderView.Nodes.Add(STP);
                        break;
                    case "shader_transparent_water":
                        TreeNode[] STWNodes = new TreeNode[3];
                        if (xShader.Shader_Transparent_Water.BaseMap == null)
                            { STWNodes[0] = new TreeNode("Base Map: None"); }
                        else
                            { STWNodes[0] = new TreeNode("Base Map: " + Path.GetFileName(xShader.Shader_Transparent_Water.BaseMap + ".bitmap")); }
                        STWNodes[0].Name = xShader.Shader_Transparent_Water.BaseMap;
                        STWNodes[0].Tag = true;
                        if (xShader.Shader_Transparent_Water.ReflectionMap == null)
                            { STWNodes[1] = new TreeNode("Reflection Map: None"); }
                        else
                            { STWNodes[1] = new TreeNode("Reflection Map: " + Path.GetFileName(xShader.Shader_Transparent_Water.ReflectionMap + ".bitmap")); }
                        STWNodes[1].Name = xShader.Shader_Transparent_Water.ReflectionMap;
                        STWNodes[1].Tag = true;
                        if (xShader.Shader_Transparent_Water.RippleMaps == null)
                            { STWNodes[2] = new TreeNode("Ripple Maps: None"); }
                        else
                            { STWNodes[2] = new TreeNode("Ripple Maps: " + Path.GetFileName(xShader.Shader_Transparent_Water.RippleMaps + ".bitmap")); }
                        STWNodes[2].Name = xShader.Shader_Transparent_Water.RippleMaps;
                        STWNodes[2].Tag = true;
                        TreeNode STW = new TreeNode("Shader: " + xShader.ShaderName + "." + xShader.ShaderType, STWNodes);
                        STW.Name = xShader.ShaderName;
                        ShaderView.Nodes.Add(STW);
                        break;
                }
            }
            // One warning covers every missing or unreadable shader; the load still returns true
            // and the BSP counts as loaded.
            if (FoundMissingShaders == true)
            {
                MessageBox.Show("Some of the shaders could not be found or were corrupt. Expect missing bitmaps.", "Invalid Shaders", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }

            this.Enabled = true;
            this.Activate();
            return true;
        }
        #endregion

        #region Checkboxes
        /// <summary>
        /// Like every option handler in this form, copies the control's state straight into
        /// Settings; there is no separate apply step, and the value is saved when the form closes.
        /// </summary>
        private void UseQuotesChk_CheckedChanged(object sender, EventArgs e)
        {
            Settings.QuotesBool = UseQuotesChk.Checked;
        }
        private void IncMarkersChk_CheckedChanged(object sender, EventArgs e)
        {
            Settings.MarkersBool = IncMarkersChk.Checked;
        }
        #endregion

        #region Strip Menu
        /// <summary>
        /// Stores the raw index; MakeMtlFile and BitmExtract turn it into an extension at
        /// conversion time.
        /// </summary>
        private void BitmFormatCombo_SelectedIndexChanged(object sender, EventArgs e)
        {
            Settings.FormatIndex = BitmFormatCombo.SelectedIndex;
        }
        private void settingsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            SettingsEdit();
        }

        /// <summary>
        /// Persists Settings, including option changes made only through the checkboxes, unless
        /// CloseNoSave is set.
        /// </summary>
        private void MainForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (CloseNoSave == false)
            {
                ConfigurationProcessor ConfigProc = new ConfigurationProcessor();
                ConfigProc.SaveConfig(Settings);
            }
        }
        private void openBSPToolStripMenuItem_Click(object sender, EventArgs e)
        {
            OpenBSP();
        }
        private void dataFolderToolStripMenuItem_Click(object sender, EventArgs e)
        {
            GoToData();
        }
        private void tagsFolderToolStripMenuItem_Click(object sender, EventArgs e)
        {
            GoToTags();
        }


        #endregion

        #region Tooltip Checkbox Voids
        /// <summary>
        /// Same action as the Convert BSP menu item; both stay disabled until a BSP has loaded.
        /// </summary>
        private void ConvModelBtn_Click(object sender, EventArgs e)
        {
            ConvertBSP();
        }
        private void ExtractBitmChk_CheckedChanged(object sender, EventArgs e)
        {
            Settings.ExtractBitmapsBool = ExtractBitmChk.Checked;
        }
        private void JustDiffChk_CheckedChanged(object sender, EventArgs e)
        {
            Settings.DiffuseOnlyBool = JustDiffChk.Checked;
        }
        private void BitmOverwriteChk_CheckedChanged(object sender, EventArgs e)
        {
            Settings.OverwriteBool = BitmOverwriteChk.Checked;
        }

        #endregion

        private void convertBSPToolStripMenuItem_Click(object sender, EventArgs e)
        {
            ConvertBSP();
        }
        private void SeperateMatChk_CheckedChanged(object sender, EventArgs e)
        {
            Settings.SeperateMatsBool = SeperateMatChk.Checked;
        }
        private void IncLensMarkersChk_CheckedChanged(object sender, EventArgs e)
        {
            Settings.LensMarkersBool = IncLensMarkersChk.Checked;
        }
        private void IncPortals_CheckedChanged(object sender, EventArgs e)
        {
            Settings.PortalsBool = IncPortals.Checked;
        }
        /// <summary>
        /// Wired to IncFogPlanes, so it sets the fog plane option that ConvertBSP checks.
        /// </summary>
        private void IncWeatherPolys_CheckedChanged(object sender, EventArgs e)
        {
            Settings.FogPlanesBool = IncFogPlanes.Checked;
        }

        private void toolStripMenuItem1_Click(object sender, EventArgs e)
        {
            ViewDebug();
        }

        private void toolStripMenuItem2_Click(object sender, EventArgs e)
        {
            DelDebug();
        }

        /// <summary>
        /// Saves the bundled script resource to a file the user picks, with a suggested name. Any
        /// dialog result other than Cancel writes it, and File.Create replaces an existing file.
        /// </summary>
        private void getScriptToolStripMenuItem_Click(object sender, EventArgs e)
        {
            SaveScriptDlg.Title = "Save script to:";
            SaveScriptDlg.Filter = "MAX Script (*.ms)|*.ms";
            SaveScriptDlg.FileName = "Post BSP Conversion Script by CalraTix V1_0";
            if (SaveScriptDlg.ShowDialog() != DialogResult.Cancel)
            {
                BinaryWriter Writer = new BinaryWriter(File.Create(SaveScriptDlg.FileName));
                Writer.Write(Resources.ScriptFile);
                Writer.Close();
            }
        }

        /// <summary>
        /// Shown modally, so the main form waits until the about box closes.
        /// </summary>
        private void aboutToolStripMenuItem_Click(object sender, EventArgs e)
        {
            AboutForm About = new AboutForm();
            About.ShowDialog();
        }

        /// <summary>
        /// Closing raises MainForm_FormClosed, which saves Settings.
        /// </summary>
        private void exitToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.Close();
        }

    }
}
