/*
 * Drives the real main window against the Hek folder. The constructor writes a project file
 * through ProjectTests.Save, along with the shaders and bitmaps the lightmap editor needs. Start
 * saves the settings, shows a MainForm and opens that project unless told not to. Steps that raise
 * dialogs run inside a using block of Answers built from handlers listed in the order they act. A
 * handler returns false while its form is not yet in the state it acts on, and true once it has
 * acted.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Aether.ProjectClass;
using Aether.Settings;
using Aether.TagDefinitions;
using TagInterfaceV2;
using Xunit;
using static Aether.Tests.Answers;
using Color = System.Drawing.Color;

namespace Aether.Tests
{
    /// <summary>
    /// The main window as a user starts it (config.cfg beside the program naming the hek folder),
    /// with the test project of Hek opened.
    /// </summary>
    public class WindowTests : IDisposable
    {
        /// <summary>
        /// Field initialisers run before the constructor, so the hek folder and its settings exist
        /// before the project is written.
        /// </summary>
        readonly Hek hek = new Hek();
        readonly string project;
        MainForm form;

        public WindowTests()
        {
            project = hek.Folder + "test.aeth";
            // Written as the window saves, with 16 lead bytes, to test.aeth in the hek folder.
            ProjectTests.Save(new Project(hek.Scenario()), project);
            hek.ShadersAndBitmaps();
            // The bitmap window's file dialogs start here (else in the last folder Mono's dialogs used).
            Directory.CreateDirectory(hek.Path_("data\\levels\\test"));
        }

        public void Dispose()
        {
            // Null when a test has already closed the form itself.
            if (form != null)
            {
                // Closing runs under Answers because the window can prompt on close, as it does
                // when the project has changed.
                using (new Answers())
                    form.Close();
                form.Dispose();
            }
            // Start's SettingsManager.Save leaves config.cfg beside the program; removing it keeps
            // the next test from starting with it.
            File.Delete(Application.StartupPath + "\\config.cfg");
            hek.Dispose();
        }

        void Start(bool open = true)
        {
            // Settings are saved first, so the window starts from the hek folder this test set.
            SettingsManager.Save();
            form = new MainForm(string.Empty);
            form.Show();
            if (open) form.OpenProject(project);
        }

        string[] Texts(params string[] names)
        {
            // Searches child controls at every depth and takes the first match's text.
            return names.Select(n => form.Controls.Find(n, true)[0].Text).ToArray();
        }

        [Fact]
        public void BspPanelShowsTheSelectedBsp()
        {
            Start();
            ProjectGroupBox PG = Field<ProjectGroupBox>(form, "PG");
            BspGroupBox BG = Field<BspGroupBox>(form, "BG");

            // BSPs are listed by file name, without their folders.
            Assert.Equal(new object[] { "test_a", "test_b" }, PG.bspList.Items.Cast<object>());
            Assert.Equal(new string[] { "Portal Count: 2", "Fog Plane Count: 1", "test_a_lightmaps.bitmap" }, Texts("portalCountLabel", "fogPlaneCountLabel", "lightmapsBitmapLabel"));
            Assert.Equal(new object[] { "spawn", "light_1" }, BG.bspMarkerList.Items.Cast<object>());
            Assert.True(BG.viewBitmapButton.Enabled);

            // Selecting test_b, which has no portals, fog planes, markers or lightmaps, updates
            // every label and disables the bitmap button.
            PG.bspList.SelectedIndex = 1;
            Assert.Equal(new string[] { "Portal Count: 0", "Fog Plane Count: 0", "This bsp has no lightmaps." }, Texts("portalCountLabel", "fogPlaneCountLabel", "lightmapsBitmapLabel"));
            Assert.Empty(BG.bspMarkerList.Items);
            Assert.False(BG.viewBitmapButton.Enabled);
        }

        /// <summary>
        /// Removing object markers in the project panel marks the project changed; on exit the
        /// program offers to save, and the saved project has lost them.
        /// </summary>
        [Fact]
        public void RemovedMarkersAreSavedWhenExitOffersToSave()
        {
            Start();
            ProjectGroupBox PG = Field<ProjectGroupBox>(form, "PG");
            // Both scenery placements use the boulder, yet the list has one entry; removing it
            // leaves the saved project with no scenery at all.
            Assert.Equal(new object[] { "boulder" }, PG.sceneryList.Items.Cast<object>());
            PG.sceneryList.SelectedIndex = 0;
            PG.removeButton.PerformClick();
            // Tab 1 holds the machines; Remove All clears them while the controls stay, as the
            // saved project shows.
            PG.objectTabs.SelectedIndex = 1;
            PG.removeAllButton.PerformClick();
            Assert.Empty(PG.sceneryList.Items);
            Assert.Empty(PG.machineList.Items);
            Assert.True(CurrentProject.ProjectChanged);

            // Yes to the warning saves to the project file before the window closes; form is then
            // cleared so Dispose does not close it again.
            using (Answers answers = new Answers(Click("Warning", "Yes")))
                form.Close();
            form = null;
            Project saved = new Project();
            using (EndianReader reader = new EndianReader(project, EndianState.Little))
            {
                reader.Position = 16;
                saved.Load(reader);
            }
            Assert.Empty(saved.sceneryObjects.Elements);
            Assert.Empty(saved.machineObjects.Elements);
            Assert.Single(saved.controlObjects.Elements);
        }

        static Func<Form, bool> Browse(string folder)
        {
            // Presets the dialog's path, so pressing Browse... picks the folder with no user
            // input.
            return On<SettingsForm>(f =>
            {
                Field<FolderBrowserDialog>(f, "folderBrowserDialog").SelectedPath = folder;
                Press(f, "Browse...");
                return true;
            });
        }

        /// <summary>
        /// Waits for a form that contains a TreeView, then presses OK on it.
        /// </summary>
        static readonly Func<Form, bool> AcceptFolder = f => { if (!All(f).OfType<TreeView>().Any()) return false; Press(f, "OK"); return true; };
        static readonly Func<Form, bool> CloseSettings = On<SettingsForm>(f => { Press(f, "OK"); return true; });

        /// <summary>
        /// The first start asks for the hek folder; one without data and tags, whose making the
        /// user declines, is refused and the window is left to Settings. Choosing a right one
        /// in Settings unlocks it.
        /// </summary>
        [Fact]
        public void SettingsTakesOnlyASuitableHekFolder()
        {
            // The prepared hek folder, kept so it can be chosen again later.
            string hekFolder = SettingsManager.settings.hekFolder;
            // A folder with neither data nor tags.
            string other = hek.Folder + "other";
            Directory.CreateDirectory(other);
            // An empty hek folder makes the window ask for one on start.
            SettingsManager.settings.hekFolder = string.Empty;
            // Handlers in order: confirm the prompt, browse to other, accept it, decline making
            // the missing folders, close Settings, dismiss the error.
            using (Answers answers = new Answers(Click("Attention", "OK"), Browse(other), AcceptFolder, Click("Missing Folders", "No"), CloseSettings, Click("Error", "OK")))
                Start(false);
            Assert.Equal(string.Empty, SettingsManager.settings.hekFolder);
            // Declining left other without a tags folder.
            Assert.False(Directory.Exists(other + "/tags"));
            // New Project stays disabled while no hek folder is set.
            Assert.False(Field<ToolStripMenuItem>(form, "newProjectToolStripMenuItem").Enabled);

            using (Answers answers = new Answers(Browse(hekFolder), AcceptFolder, CloseSettings))
                Field<ToolStripMenuItem>(form, "settingsToolStripMenuItem").PerformClick();
            // Choosing the prepared folder through Settings sets it and enables New Project.
            Assert.Equal(hekFolder, SettingsManager.settings.hekFolder);
            Assert.True(Field<ToolStripMenuItem>(form, "newProjectToolStripMenuItem").Enabled);
        }

        [Fact]
        public void AboutShowsTheAboutBox()
        {
            Start(false);
            string version = null;
            // The handler reads the label and closes the About form itself.
            using (Answers answers = new Answers(On<HexTools.AboutForm>(f => { version = Field<Label>(f, "versionLabel").Text; f.Close(); return true; })))
                Field<ToolStripMenuItem>(form, "aboutToolStripMenuItem").PerformClick();
            Assert.StartsWith("Version: ", version);
        }

        static bitmap_group.bitmap_data_block Frame(Project_Bitmap bitmap, int index)
        {
            return (bitmap_group.bitmap_data_block)bitmap.thisBitm.Bitmaps.Elements[index];
        }

        /// <summary>
        /// Edit on the lightmap bitmap: frame 0 (4x4) is exported as PNG, then an image is
        /// imported into it resized to 4x2 with a dither kind picked, and into frame 1 at the
        /// frame's size; Save Bitmap writes the tag. The colours are exact in R5G6B5, so no
        /// dithering changes them.
        /// </summary>
        [Fact]
        public void EditLightmapExportsAndImportsFramesAndSavesTheBitmap()
        {
            string folder = hek.Path_("data\\levels\\test\\");
            string image = folder + "in.png";
            // Each colour is exact in R5G6B5: 0xF8 keeps red's and blue's top five bits and 0xFC
            // green's top six, while (8, 4, 0) is the lowest red and green step, packing to
            // 0x0820.
            Color[] colours = { Color.FromArgb(0xF8, 0, 0), Color.FromArgb(0, 0xFC, 0), Color.FromArgb(0, 0, 0xF8), Color.Black,
                Color.FromArgb(0xF8, 0xFC, 0xF8), Color.FromArgb(8, 4, 0), Color.FromArgb(0, 0, 8), Color.FromArgb(0xF8, 0, 0) };
            using (Bitmap input = new Bitmap(4, 2, PixelFormat.Format32bppArgb))
            {
                // Pixel i goes to column i % 4, row i / 4, so the first four colours make the top
                // row.
                for (int i = 0; i < 8; i++) input.SetPixel(i % 4, i / 4, colours[i]);
                input.Save(image, ImageFormat.Png);
            }
            // With PNG chosen, Export writes frame0.png.
            SettingsManager.settings.bitmapFormat = SettingsObject.BitmapFormat.PNG;
            Start();
            BitmapGroupBox[] boxes = null;
            SettingsObject.DitherType dither = SettingsObject.DitherType.None;
            // Both frame boxes idle means the previous import has finished.
            Func<Form, bool> done = On<Import>(f => boxes[0].CurrentStatus == BitmapGroupBox.WorkStatus.None && boxes[1].CurrentStatus == BitmapGroupBox.WorkStatus.None);
            using (Answers answers = new Answers(
                On<Import>(f =>
                {
                    boxes = Field<FlowLayoutPanel>(f, "framePanel").Controls.OfType<BitmapGroupBox>().ToArray();
                    Press(boxes[0], "Export");
                    return true;
                }),
                Choose("frame0.png"),
                On<Import>(f =>
                {
                    boxes[0].ResizeBitmap = true;
                    // Dither index 7 is expected to show up as FilterLite, read from
                    // DevILInterface.DitherType once the import finishes.
                    Field<ComboBox>(boxes[0], "ditherSelectCombo").SelectedIndex = 7;
                    Press(boxes[0], "Import");
                    return true;
                }),
                Choose("in.png"),
                On<Import>(f =>
                {
                    // Waits until box 0 shows its resize dialog; the width stays 4 and the height
                    // is set to 2.
                    if (boxes[0].CurrentStatus != BitmapGroupBox.WorkStatus.ResizeDialog) return false;
                    ResizeControl resize = Field<ResizeControl>(boxes[0], "RC");
                    Field<NumericUpDown>(resize, "heightUpDown").Value = 2;
                    resize.continueButton.PerformClick();
                    return true;
                }),
                f => done(f) && On<Import>(i =>
                {
                    dither = DevILInterface.DitherType;
                    // Without resizing, frame 1 takes the image at its own 2 × 2 size.
                    boxes[1].ResizeBitmap = false;
                    Press(boxes[1], "Import");
                    return true;
                })(f),
                Choose("in.png"),
                f => done(f) && On<Import>(i => { i.saveButton.PerformClick(); i.Close(); return true; })(f)))
            {
                Field<BspGroupBox>(form, "BG").viewBitmapButton.PerformClick();
                // The test requires answers.Unexpected to be empty after the click.
                Assert.Empty(answers.Unexpected);
            }

            Assert.Equal(2, boxes.Length);
            using (Bitmap exported = new Bitmap(folder + "frame0.png"))
                Assert.Equal(new Size(4, 4), exported.Size);
            Assert.Equal(SettingsObject.DitherType.FilterLite, dither);
            // Reloads the tag from disk, so the checks see what Save Bitmap wrote.
            Project_Bitmap bitmap = new Project_Bitmap(new TagReference("bitm".ToCharArray(), "levels\\test\\test_a_lightmaps"));
            Assert.Equal(new int[] { 4, 2, 6, 0 }, new int[] { Frame(bitmap, 0).Width.Value, Frame(bitmap, 0).Height.Value, Frame(bitmap, 0).Format.Value, Frame(bitmap, 0).PixelsOffset.Value });
            // Frame 0 is 4 × 2 at two bytes a pixel, 16 bytes, so frame 1 starts at 16 and adds 8,
            // for 24 in all.
            Assert.Equal(new int[] { 2, 2, 6, 16 }, new int[] { Frame(bitmap, 1).Width.Value, Frame(bitmap, 1).Height.Value, Frame(bitmap, 1).Format.Value, Frame(bitmap, 1).PixelsOffset.Value });
            byte[] pixels = bitmap.thisBitm.ProcessedPixelData.Value;
            Assert.Equal(24, pixels.Length);
            // The first 16 bytes are frame 0, holding the input's colours in row order; (0, 0, 8)
            // packs to 0x0001.
            Assert.Equal(new ushort[] { 0xF800, 0x07E0, 0x001F, 0, 0xFFFF, 0x0820, 0x0001, 0xF800 },
                Enumerable.Range(0, 8).Select(i => BitConverter.ToUInt16(pixels, i * 2)));
            // Each frame's pixel data length is saved in the tag too.
            bitmap_group saved = new bitmap_group();
            using (EndianReader reader = new EndianReader(hek.Path_("tags\\levels\\test\\test_a_lightmaps.bitmap"), EndianState.Little))
            {
                // Skips the 64-byte header written before the body.
                reader.Position = 64;
                saved.Load(reader);
            }
            Assert.Equal(new int[] { 16, 8 }, saved.Bitmaps.Elements.Cast<bitmap_group.bitmap_data_block>().Select(f => (int)f.PixelDataLength.Value));
        }
    }
}
