/*
 * Drives the converter's main window through its menus, on level, shader and bitmap tags that
 * LevelFiles writes into a fresh temp folder for each test. Answering is the core: a UI-thread
 * timer finds each window a step opens, fills in an answer or records its caption, and accepts or
 * closes it, so modal dialogs never block a test. Start saves a config naming the temp tags folder
 * before creating MainForm; Menu, Control and Data must run after it because they read Form or the
 * files the run produced. The constructor and Dispose delete the config beside the exe so no test
 * sees another's settings.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace BSP_Tag_Converter_V2_5.Tests
{
    /// <summary>
    /// The jobs run through MainForm as the program joins it, on files made in a temp folder. The
    /// program keeps BTCConfig.BTC beside its exe, so every test writes its own first.
    /// </summary>
    public class MainFormTests : IDisposable
    {
        /// <summary>
        /// The "N" format gives 32 hex digits with no dashes, so every test instance gets its own
        /// folder, which Dispose deletes with all its contents.
        /// </summary>
        readonly string Root = Path.Combine(Path.GetTempPath(), "BSPTagConverterV25.Tests-" + Guid.NewGuid().ToString("N"));
        readonly string Config = Application.StartupPath + "\\BTCConfig.BTC";
        /// <summary>
        /// Captions of the windows that had no answer box, in the order they were closed; tests
        /// compare the whole list, so an extra or missing message fails them.
        /// </summary>
        readonly List<string> Captions = new List<string>();
        readonly string Level;
        MainForm Form;

        /// <summary>
        /// xUnit builds a new instance for each test, so each test starts with fresh tags, no data
        /// folder and no config; Level is the path TagsFolder returns.
        /// </summary>
        public MainFormTests()
        {
            Level = LevelFiles.TagsFolder(Root);
            File.Delete(Config);
        }

        public void Dispose()
        {
            if (Form != null) Form.Dispose();
            File.Delete(Config);
            Directory.Delete(Root, true);
        }

        /// <summary>
        /// Output is read from root/data/levels/test, the data-side twin of the level's folder
        /// under root/tags.
        /// </summary>
        string Tags { get { return Path.Combine(Root, "tags"); } }
        string Data(string name) { return Path.Combine(Root, "data", "levels", "test", name); }

        /// <summary>
        /// Runs job while a timer answers what it opens: the settings form gets answer as its tags
        /// folder, a file dialog gets it typed into its name box; a message box's caption is kept;
        /// each is then accepted (a window without an accept button is closed), and what that
        /// opens in turn is answered the same way.
        /// </summary>
        void Answering(string answer, Action job)
        {
            // A Windows Forms timer ticks through the message loop that a modal dialog runs
            // itself, so it still fires while job is blocked inside ShowDialog or a message box;
            // one tick every 100 ms.
            Timer ticker = new Timer { Interval = 100 };
            ticker.Tick += delegate
            {
                // The last open form that is modal, or the settings form (checked by type, since
                // it is matched whether or not it is modal); with none open the tick does nothing
                // and waits for the next one.
                Form dialog = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Modal || f is SettingsFrm);
                if (dialog == null) return;
                // Stopping first keeps this handler from running again while the nested Answering
                // below sits in another modal loop.
                ticker.Stop();
                // A plain ComboBox only (the exact type, not a subclass), skipping any whose text
                // ends with ")", such as a file-type list.
                Control answerBox = dialog is SettingsFrm ? dialog.Controls["TagsDir"]
                    : dialog.Controls.OfType<ComboBox>().FirstOrDefault(b => b.GetType() == typeof(ComboBox) && !b.Text.EndsWith(")"));
                // A window with no answer box is treated as a message, so only its caption is
                // kept.
                if (answerBox == null) Captions.Add(dialog.Text); else answerBox.Text = answer;
                IButtonControl accept = dialog is SettingsFrm ? (Button)dialog.Controls["SaveBtn"] : dialog.AcceptButton;
                // Accepting can itself open another window (a message after an invalid file, for
                // example), so the click runs under a nested Answering with the same answer.
                Answering(answer, accept != null ? (Action)accept.PerformClick : dialog.Close);
                // Restarted so that a later window opened by the original job is answered too.
                ticker.Start();
            };
            ticker.Start();
            // The timer is disposed even when job throws, so it cannot go on answering windows in
            // a later step.
            try { job(); } finally { ticker.Dispose(); }
        }

        /// <summary>
        /// With TagsFolder saved beforehand the form finds a config on show; the first test covers
        /// the start without one.
        /// </summary>
        void Start(SettingsStruct settings)
        {
            settings.TagsFolder = Tags;
            new ConfigurationProcessor().SaveConfig(settings);
            Form = new MainForm();
            Answering(null, Form.Show);
        }

        /// <summary>
        /// Walks the menu by item text; First throws if a text is not found, and path must name at
        /// least one item.
        /// </summary>
        void Menu(string answer, params string[] path)
        {
            ToolStripItemCollection items = Form.MainMenuStrip.Items;
            ToolStripMenuItem item = null;
            foreach (string text in path)
            {
                item = items.OfType<ToolStripMenuItem>().First(i => i.Text == text);
                items = item.DropDownItems;
            }
            Answering(answer, item.PerformClick);
        }

        /// <summary>
        /// Depth-first search of all controls under Form: each control, then its descendants. all
        /// starts as null so the lambda can call itself. A null text takes the first control of
        /// type T.
        /// </summary>
        T Control<T>(string text) where T : Control
        {
            Func<Control, IEnumerable<Control>> all = null;
            all = c => c.Controls.Cast<Control>().SelectMany(x => new[] { x }.Concat(all(x)));
            return all(Form).OfType<T>().First(c => c.Text == text || text == null);
        }

        [Fact]
        public void FirstStartAsksForTheTagsFolderAndLaterStartsReadIt()
        {
            // No config exists yet, so showing asks first with an "Information" message and then
            // the settings form, which gets Tags.
            Form = new MainForm();
            Answering(Tags, Form.Show);
            Assert.Equal(new[] { "Information" }, Captions);
            Assert.Equal(Tags, new ConfigurationProcessor().ReadConfig().TagsFolder);
            Form.Close();

            // The second start reads the saved config: no further caption appears, and both
            // options come up ticked.
            Form = new MainForm();
            Answering(null, Form.Show);
            Assert.Single(Captions);
            Assert.True(Control<CheckBox>("Use Quotations on Image Links").Checked);
            Assert.True(Control<CheckBox>("Extract Bitmaps").Checked);
        }

        [Fact]
        public void SettingsChangesTheTagsFolder()
        {
            Start(new SettingsStruct());
            string other = Directory.CreateDirectory(Path.Combine(Root, "other", "tags")).FullName;
            Menu(other, "File", "Settings");
            Assert.Equal(other, new ConfigurationProcessor().ReadConfig().TagsFolder);
        }

        [Fact]
        public void OpenBSPRejectsOtherFilesAndListsTheShadersFound()
        {
            Start(new SettingsStruct());
            // 712 zero bytes lack "sbsp" at offset 36, so the file is refused and conversion stays
            // disabled.
            string other = LevelFiles.Write(Tags, "levels\\other.scenario_structure_bsp", new byte[712]);
            Menu(other, "File", "Open BSP");
            Assert.Equal(new[] { "Invalid File!" }, Captions);
            Assert.False(Control<Button>("Convert Model").Enabled);

            // The third material points to a shader that has no tag, hence "Invalid Shaders"; the
            // tree lists only the two shaders found, each with its maps by bitmap file name.
            Menu(Level, "File", "Open BSP");
            Assert.Equal(new[] { "Invalid File!", "Invalid Shaders" }, Captions);
            Assert.True(Control<Button>("Convert Model").Enabled);
            TreeView tree = Control<TreeView>(null);
            Assert.Equal(new[] { "Shader: floor.shader_environment", "Shader: wall.shader_model" }, tree.Nodes.Cast<TreeNode>().Select(n => n.Text));
            Assert.Equal("Diffuse Map: floor.bitmap", tree.Nodes[0].Nodes[0].Text);
            Assert.Equal("Primary Detail Map: detail.bitmap", tree.Nodes[0].Nodes[1].Text);
            Assert.Equal("Diffuse Map: wall.bitmap", tree.Nodes[1].Nodes[0].Text);
        }

        [Fact]
        public void ConvertWritesEveryPartThatIsTicked()
        {
            Start(new SettingsStruct { FormatIndex = 3, QuotesBool = true, ExtractBitmapsBool = true, SeperateMatsBool = true, LensMarkersBool = true, MarkersBool = true, PortalsBool = true, FogPlanesBool = true });
            Menu(Level, "File", "Open BSP");
            Directory.CreateDirectory(Path.Combine(Root, "data", "levels", "test", "bitmaps"));
            // A file already in place stays as it is, because OverwriteBool is off.
            File.WriteAllText(Data("bitmaps/floor.png"), "kept");
            // 500 bytes is longer than the new markers file, so the exact line check below shows
            // the file is replaced whole, with no old bytes left at its end.
            File.WriteAllText(Data("test_markers.txt"), new string('x', 500));
            Answering(null, Form.ConvertBSP);

            Assert.Equal(new[] { "Invalid Shaders", "Done!" }, Captions);
            string[] obj = File.ReadAllLines(Data("test.obj")).Where(l => l != "").ToArray();
            Assert.Equal("mtllib \"Material_test.mtl\"", obj[0]);
            Assert.Equal(new[] { "g \"floor\"", "v 0 0 0", "v 100 0 0", "v 100 100 0", "v 0 100 0", "vn 0 0 1" }, obj.Skip(1).Take(6));
            Assert.Contains("vt 1 1 0", obj);
            // Indices are 1-based and each triangle's order is reversed: triangle 0,1,2 gives "f
            // 3/3/3 2/2/2 1/1/1". The wall is offset by one unit in x, so its first vertex is 100
            // 0 0.
            Assert.Equal(new[] { "usemtl \"floor\"", "f 3/3/3 2/2/2 1/1/1", "f 4/4/4 3/3/3 1/1/1", "g \"wall\"", "v 100 0 0" }, obj.Skip(14).Take(5));
            Assert.Contains("f 7/7/7 6/6/6 5/5/5", obj);
            // Vertex numbers run on across groups, so the portal starts at 13 and the fog plane at
            // 17; its z of 2 becomes 200.
            Assert.Equal(new[] { "g \"Portal_0\"", "v 0 0 0", "v 100 0 0", "v 100 100 0", "v 0 100 0", "usemtl \"\"", "f 15 14 13", "f 15 13 16",
                "g \"Fog_Plane_0\"", "v 0 0 200", "v 100 0 200", "v 100 100 200", "f 19 18 17" }, obj.Skip(obj.Length - 13));

            string[] mtl = File.ReadAllLines(Data("Material_test.mtl"));
            Assert.Equal(new[] { "newmtl \"floor\"", "newmtl \"wall\"" }, mtl.Where(l => l.StartsWith("newmtl")));
            // With QuotesBool set, the map path is quoted and ends in the extension of the chosen
            // format, here png.
            Assert.Equal("map_Kd \"" + Root + "/data\\" + LevelFiles.Bitmaps + "wall.png\"", mtl.Last());

            // The two markers are the lens flare marker and spawn, and neither position is scaled;
            // spawn's level floats 0 0 0 1 then 4 5 6 come out as position first, then rotation.
            Assert.Equal(new[] { "Made_by_BSP_Tag_Converter_V2.5", "2", "sun", "1.5\t2.5\t3.5", "0\t0\t-0.707107\t0.707107", "spawn", "4\t5\t6", "0\t0\t0\t1" },
                File.ReadAllLines(Data("test_markers.txt")));

            Assert.Equal("kept", File.ReadAllText(Data("bitmaps/floor.png")));
            // The wall bitmap was written as red, so the decoded PNG must be pure red; the detail
            // map is extracted as well, since DiffuseOnlyBool is off.
            using (var wall = new System.Drawing.Bitmap(Data("bitmaps/wall.png")))
                Assert.Equal(System.Drawing.Color.FromArgb(255, 0, 0), wall.GetPixel(1, 1));
            Assert.True(File.Exists(Data("bitmaps/detail.png")));
        }

        [Fact]
        public void ConvertLeavesOutWhatIsNotTicked()
        {
            // Format 2 gives DDS; separate materials, markers, portals and fog planes are all off.
            Start(new SettingsStruct { FormatIndex = 2, ExtractBitmapsBool = true, DiffuseOnlyBool = true, OverwriteBool = true });
            Menu(Level, "File", "Open BSP");
            Directory.CreateDirectory(Path.Combine(Root, "data", "levels", "test", "bitmaps"));
            File.WriteAllText(Data("bitmaps/floor.dds"), "old");
            Answering(null, Form.ConvertBSP);

            string[] obj = File.ReadAllLines(Data("test.obj"));
            // Without separate materials the whole level is the single group named after the
            // level, yet each material still gets its usemtl, including the one with no shader
            // tag.
            Assert.Equal(new[] { "g test" }, obj.Where(l => l.StartsWith("g ")));
            Assert.Equal(new[] { "usemtl \"floor\"", "usemtl \"wall\"", "usemtl \"missing\"" }, obj.Where(l => l.StartsWith("usemtl")));
            // 3 materials × 4 vertices = 12; no portal or fog vertices are added.
            Assert.Equal(12, obj.Count(l => l.StartsWith("v ")));
            Assert.Equal("map_Kd " + Root + "/data\\" + LevelFiles.Bitmaps + "wall.dds", File.ReadAllLines(Data("Material_test.mtl")).Last());
            Assert.False(File.Exists(Data("test_markers.txt")));
            // OverwriteBool replaces "old" with a real DDS file, whose first four bytes are the
            // "DDS " magic.
            Assert.Equal("DDS ", File.ReadAllText(Data("bitmaps/floor.dds")).Substring(0, 4));
            Assert.False(File.Exists(Data("bitmaps/detail.dds")));
        }

        [Fact]
        public void OptionsAndFormatAreSavedWhenExitClosesTheForm()
        {
            Start(new SettingsStruct { QuotesBool = true });
            Control<CheckBox>("Include Portals").Checked = true;
            Control<CheckBox>("Use Quotations on Image Links").Checked = false;
            Control<ComboBox>("TIF").SelectedIndex = 5;
            // Exit must both close the form and save the options and format as they stand at that
            // moment.
            Menu(null, "File", "Exit");

            Assert.True(Form.IsDisposed);
            SettingsStruct saved = new ConfigurationProcessor().ReadConfig();
            Assert.Equal(new object[] { 5, false, true, false, Tags }, new object[] { saved.FormatIndex, saved.QuotesBool, saved.PortalsBool, saved.FogPlanesBool, saved.TagsFolder });
        }

        [Fact]
        public void GetScriptWritesTheScriptOverAnOlderFile()
        {
            Start(new SettingsStruct());
            string script = Path.Combine(Root, "post.ms");
            // The older file is longer than the script, so the byte comparison shows nothing is
            // left past the script's end.
            File.WriteAllText(script, new string('x', 500));
            // Mono's file dialog would otherwise open in the last folder it used, or the desktop,
            // and stop on a message when that folder is gone.
            ((FileDialog)typeof(MainForm).GetField("SaveScriptDlg", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(Form)).InitialDirectory = Root;
            Menu(script, "Get Script");
            Assert.Equal(Properties.Resources.ScriptFile, File.ReadAllBytes(script));
        }

        [Fact]
        public void DebugFileFoldersAndAbout()
        {
            // The folders and the debug file open through the explorer.exe stand-in (stubs/explorer).
            string log = Path.Combine(Root, "explorer.log");
            string path = Environment.GetEnvironmentVariable("PATH");
            // The stubs/explorer folder is found five levels above the test binaries and put first
            // in PATH, with ":" as the Unix separator, so explorer.exe resolves there;
            // EXPLORER_LOG tells it where to record each call.
            Environment.SetEnvironmentVariable("PATH", Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/explorer")) + ":" + path);
            Environment.SetEnvironmentVariable("EXPLORER_LOG", log);
            try
            {
                Start(new SettingsStruct());
                string debug = Application.StartupPath + "\\BEDLLDebug.txt";
                File.WriteAllText(debug, "error");
                // With the debug file present, viewing opens it; deleting asks "Delete Debug?" and
                // is accepted; viewing again with no file shows "No Errors".
                Menu(null, "File", "View Bitmap Debug File");
                Menu(null, "File", "Goto...", "Data Folder");
                Menu(null, "File", "Goto...", "Tags Folder");
                Menu(null, "File", "Delete Bitmap Debug File");
                Assert.False(File.Exists(debug));
                Menu(null, "File", "View Bitmap Debug File");
                Menu(null, "About...");
                Assert.Equal(new[] { "Delete Debug?", "No Errors", "About" }, Captions);
                // The launched processes run on their own, so the test polls up to 50 × 100 ms for
                // all three log lines.
                for (int wait = 0; wait < 50 && (!File.Exists(log) || File.ReadAllLines(log).Length < 3); wait++) System.Threading.Thread.Sleep(100);
                Assert.Equal(new[] { "explorer.exe " + debug, "explorer.exe " + Root + "/data", "explorer.exe " + Tags }, File.ReadAllLines(log));
            }
            finally
            {
                // Only PATH is restored; EXPLORER_LOG stays set.
                Environment.SetEnvironmentVariable("PATH", path);
            }
        }

        [Fact]
        public void EverySectionIsWalkedInOrder()
        {
            string level = LevelFiles.Write(Root, "full.scenario_structure_bsp", LevelFiles.Level(true));
            // Parsed directly rather than through the menu; Show still answers any window the
            // parser opens.
            BSPStruct bsp = Show(() => new BSPParser().LoadBSP(level));

            Assert.Equal("levels\\test\\lightmaps", bsp.LightmapsBitmap);
            Assert.Equal("metal", bsp.Collision_Mats[0].Shader);
            Assert.Equal(new[] { "senv", "soso", "senv" }, bsp._Lightmaps[0].Materials.Select(m => m.ShaderType));
            LightMaps_Materials wall = bsp._Lightmaps[0].Materials[1];
            // The wall is material 1: its surfaces start at 1 × 2 and number 2, and vertex 2 is
            // quad corner (1,1) shifted one unit in x, so x is 2 while U and V stay 1.
            Assert.Equal(new object[] { LevelFiles.Shaders + "wall", 2, 2, 2f, 1f, 1f, 1f }, new object[] { wall.Shader, wall.SurfaceStartIndex, wall.SurfaceCount, wall.RawVertices[2].x, wall.RawVertices[2].NormZ, wall.RawVertices[2].U, wall.RawVertices[2].V });
            Assert.Equal(new object[] { "levels\\test\\flares\\sun", 3.5f }, new object[] { bsp.Lens_Flares[0].LensFlare, bsp.Lens_Flare_Markers[0].z });
            Assert.Equal("mirror", bsp._Clusters[0]._Mirrors[0].Shader);
            Assert.Equal(new object[] { 1f, 2f }, new object[] { bsp.Cluster_Portals[0].Vertices[3].y, bsp.Fog_Planes[0].Vertices[2].z });
            Assert.Equal(new[] { "fog", "rain", "wind", "waves", "cave" }, new[] { bsp.Fog_Palette[0].Fog, bsp.Weather_Palette[0].ParticleSystem, bsp.Weather_Palette[0].Wind, bsp.Background_Sound_Palette[0].BackSound, bsp.Sound_Environment_Palette[0].SoundEnvironment });
            Markers spawn = bsp._Markers[0];
            Assert.Equal(new object[] { "spawn", 4f, 5f, 6f, 1f }, new object[] { spawn.MarkerName, spawn.x, spawn.y, spawn.z, spawn.w });
        }

        [Fact]
        public void ADamagedLevelIsReportedAndCancelled_TheLoadedOneStays()
        {
            Start(new SettingsStruct());
            Menu(Level, "File", "Open BSP");
            // 2000 bytes keep the "sbsp" header but end partway through the material vertices, so
            // loading fails after the check has passed.
            string cut = LevelFiles.Write(Tags, "levels\\cut.scenario_structure_bsp", LevelFiles.Level(false).Take(2000).ToArray());
            Menu(cut, "File", "Open BSP");
            Assert.Equal(new[] { "Invalid Shaders", "BSP Error" }, Captions);
            // After the error no progress window stays open, the form is usable again, and the
            // previous level is still loaded with its two shaders.
            Assert.Empty(Application.OpenForms.OfType<ProgressForm>());
            Assert.True(Form.Enabled && Control<Button>("Convert Model").Enabled);
            Assert.NotNull(Control<Label>("Current BSP: test"));
            Assert.Equal(2, Control<TreeView>(null).Nodes.Count);
        }

        [Fact]
        public void ShaderLayoutsFollowTheExtension()
        {
            ShaderParser parser = new ShaderParser();
            Func<string, byte[], ShaderBase> shader = (name, data) => parser.GetShader(LevelFiles.Write(Root, name, data));

            // The arguments go in offset order, the order in which the paths follow the fixed
            // part. The main diffuse comes from the length at 208, not 120, and with no length at
            // 256 the primary detail map stays null.
            ShaderBase env = shader("a.shader_environment", LevelFiles.Shader(900, 120, "base", 208, "diffuse", 876, "cube"));
            Assert.Equal(new[] { "diffuse", null, "cube" }, new[] { env.MainDiffuse, env.Shader_Environment.PrimaryDetailMap, env.Shader_Environment.CubeMap });
            ShaderBase model = shader("b.shader_model", LevelFiles.Shader(504, 236, "diffuse", 292, "detail"));
            Assert.Equal(new[] { "diffuse", "detail" }, new[] { model.MainDiffuse, model.Shader_Model.DetailMap });
            ShaderBase plasma = shader("c.shader_transparent_plasma", LevelFiles.Shader(396, 284, "primary", 356, "secondary"));
            Assert.Equal(new[] { "primary", "secondary" }, new[] { plasma.MainDiffuse, plasma.Shader_Transparent_Plasma.SecondaryNoiseMap });
            // For glass the first path, at 172, is the back tint map, and the main diffuse is the
            // one at 416.
            ShaderBase glass = shader("d.shader_transparent_glass", LevelFiles.Shader(544, 172, "tint", 416, "diffuse"));
            Assert.Equal(new[] { "diffuse", "tint" }, new[] { glass.MainDiffuse, glass.Shader_Transparent_Glass.BackTintMap });

            // Chicago: base map path at 172, then 220-byte map elements (path length at +116),
            // then their paths; an element without a path is left out of Maps.
            byte[] chicago = LevelFiles.Shader(172, 128, "base");
            Array.Resize(ref chicago, 177 + 3 * 220);
            // The low byte of a big-endian int at 148, giving three map elements.
            chicago[151] = 3;
            // Element 0 gets length 5 ("first") and element 2 length 6 ("second"); element 1 keeps
            // length zero, so it is left out.
            chicago[177 + 116 + 3] = 5;
            chicago[177 + 440 + 116 + 3] = 6;
            chicago = chicago.Concat(System.Text.Encoding.ASCII.GetBytes("first\0second\0")).ToArray();
            ShaderBase c = shader("e.shader_transparent_chicago", chicago);
            Assert.Equal(new[] { "first", "second" }, c.Shader_Transparent_Chicago.Maps);
            Assert.Equal("first", c.MainDiffuse);

            // Chicago extended: base map path at 184, the four-stage elements and their paths,
            // then the two-stage elements and theirs.
            byte[] extended = LevelFiles.Shader(184, 128, "base");
            Array.Resize(ref extended, 189 + 220);
            // The low bytes of the big-endian ints at 148 and 160: one four-stage element and one
            // two-stage element.
            extended[151] = 1;
            extended[163] = 1;
            extended[189 + 116 + 3] = 4;
            extended = extended.Concat(System.Text.Encoding.ASCII.GetBytes("four\0")).Concat(new byte[220]).Concat(System.Text.Encoding.ASCII.GetBytes("two\0")).ToArray();
            // The two-stage element starts at 414: 409 for the four-stage part plus 5 bytes for
            // "four" and its zero byte.
            extended[414 + 116 + 3] = 3;
            ShaderBase x = shader("f.shader_transparent_chicago_extended", extended);
            Assert.Equal(new[] { "four" }, x.Shader_Transparent_Chicago_Extended.FourStageMaps);
            Assert.Equal(new[] { "two" }, x.Shader_Transparent_Chicago_Extended.TwoStageMaps);
        }

        [Fact]
        public void ConfigRoundTrip()
        {
            SettingsStruct settings = new SettingsStruct { TagsFolder = Tags, FormatIndex = 4, DiffuseOnlyBool = true, LensMarkersBool = true, FogPlanesBool = true };
            new ConfigurationProcessor().SaveConfig(settings);
            // Assert.Equal compares the whole settings value, so every field set here must come
            // back unchanged after saving and reading.
            Assert.Equal(settings, new ConfigurationProcessor().ReadConfig());
        }

        /// <summary>
        /// Runs job under Answering so a window it opens cannot block, and returns what job
        /// produced.
        /// </summary>
        T Show<T>(Func<T> job)
        {
            T result = default(T);
            Answering(null, () => result = job());
            return result;
        }
    }
}
