/*
 * Checks what the project's export paths write, as files read back as text or bytes. The first
 * test runs the Export dialog's handler as a whole; the others call the OBJ writer of one BSP, the
 * marker exports and the bitmap exports one by one. Each test builds a scenario in a Hek folder
 * and loads it as a Project, and some change the static SettingsManager.settings before exporting.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using Aether.ProjectClass;
using Aether.Settings;
using Xunit;
using static Aether.ProjectClass.ProjectTag;

namespace Aether.Tests
{
    public class ExportTests
    {
        /// <summary>
        /// The Export dialog's Export button, as a user runs it with the default settings and PNG:
        /// meshes, diffuse bitmaps, lightmap frames and marker files, under data\ beside the BSP.
        /// </summary>
        [Fact]
        public void ExportDialogWritesMeshesBitmapsAndMarkersUnderData()
        {
            using (Hek hek = new Hek())
            {
                CurrentProject.Project = new Project(hek.Scenario());
                hek.ShadersAndBitmaps();
                SettingsManager.settings.bitmapFormat = SettingsObject.BitmapFormat.PNG;
                // ExportBsp is the private handler of the Export button, so it is invoked with a
                // null sender and EventArgs.Empty.
                using (Export export = new Export(0))
                    typeof(Export).GetMethod("ExportBsp", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(export, new object[] { null, EventArgs.Empty });

                Assert.False(ErrorHandler.ErrorsAreStored);
                // There is one OBJ per mesh kind and one .aemk per marker kind. The BSP's files
                // carry its name, test_a, and the scenario's marker files carry test.
                foreach (string file in new string[] { "test_a.obj", "test_a_Lightmap.obj", "test_a_Portals.obj", "test_a_FogPlanes.obj",
                    "test_a_bspmarkers.aemk", "test_scenerymarkers.aemk", "test_machinemarkers.aemk", "test_controlmarkers.aemk",
                    "test_lightfixturemarkers.aemk", "test_soundscenerymarkers.aemk" })
                    Assert.True(File.Exists(hek.Path_("data\\levels\\test\\" + file)), file);
                foreach (string image in new string[] { "bitmaps\\floor.png", "bitmaps\\wall.png", "test_a_lightmaps_0.png", "test_a_lightmaps_1.png" })
                {
                    byte[] png = File.ReadAllBytes(hek.Path_("data\\levels\\test\\" + image));
                    // A PNG file starts with byte 0x89 followed by the ASCII letters PNG, so bytes
                    // 1 to 3 prove real PNG content, not just the extension.
                    Assert.Equal("PNG", System.Text.Encoding.ASCII.GetString(png, 1, 3));
                }
                // The detail map is not a base map, so a diffuse-only export leaves it out.
                Assert.False(File.Exists(hek.Path_("data\\levels\\test\\bitmaps\\detail.png")));
            }
        }

        [Fact]
        public void MeshesAreTrianglesOverAllVerticesInOrder()
        {
            using (Hek hek = new Hek())
            {
                CurrentProject.Project = new Project(hek.Scenario());
                Project_BSP bsp = new Project_BSP(CurrentProject.Project.bsps[0] as project_bsp);
                string file = hek.Folder + "mesh.obj";

                bsp.SaveOBJ(file, Project_BSP.ExportType.TexturedMesh);
                string[] lines = File.ReadAllLines(file);
                // The floor's two triangles share vertices 2 and 3, giving 4 vertices, and the
                // wall adds 3, for 7 in all.
                Assert.Equal(7, Array.FindAll(lines, l => l.StartsWith("v ")).Length);
                // The face lines compared below keep the space written after their last index, and
                // the exact comparison depends on it.
                Assert.Contains("vt 0.25 0.75 0", lines);
                // Faces of the second material are moved past the 4 vertices of the first.
                Assert.Equal(new string[] { "usemtl \"floor\"", "f 1/1/1 2/2/2 3/3/3 ", "f 2/2/2 4/4/4 3/3/3 ", "usemtl \"wall\"", "f 5/5/5 7/7/7 6/6/6 " },
                    lines.Skip(Array.IndexOf(lines, "g test_a") + 1));

                bsp.SaveOBJ(file, Project_BSP.ExportType.LightmapMesh);
                lines = File.ReadAllLines(file);
                // In lightmap mode, materials take the lightmap frame's name, the same name as the
                // exported test_a_lightmaps_1 image.
                Assert.Contains("vt 0.1 0.25 0", lines);
                Assert.Contains("usemtl \"test_a_lightmaps_1\"", lines);

                // Each portal polygon becomes a fan of triangles.
                bsp.SaveOBJ(file, Project_BSP.ExportType.Portals);
                lines = File.ReadAllLines(file);
                // Two four-sided portals give 8 vertices. Each fan joins the first vertex to each
                // following pair: 1-2-3, then 1-3-4.
                Assert.Equal(8, Array.FindAll(lines, l => l.StartsWith("v ")).Length);
                Assert.Equal(new string[] { "f 1/1/1 2/2/2 3/3/3 ", "f 1/1/1 3/3/3 4/4/4 ", "f 5/5/5 6/6/6 7/7/7 ", "f 5/5/5 7/7/7 8/8/8 " },
                    Array.FindAll(lines, l => l.StartsWith("f ")));

                bsp.SaveOBJ(file, Project_BSP.ExportType.FogPlanes);
                lines = File.ReadAllLines(file);
                Assert.Contains("v 100 100 200", lines);
                Assert.Single(Array.FindAll(lines, l => l.StartsWith("f ")));

                // The Maya export turns Z up into Y up.
                SettingsManager.settings.exportMaya = true;
                bsp.SaveOBJ(file, Project_BSP.ExportType.TexturedMesh);
                Assert.Contains("v 100 50 -100", File.ReadAllLines(file));
            }
        }

        [Fact]
        public void MarkerFilesAreKeptUnlessOverwriteIsSet()
        {
            using (Hek hek = new Hek())
            {
                Project project = new Project(hek.Scenario());
                project.ExportMarkers(Project.MarkerType.Scenery);
                project.ExportBspMarkers(0);
                string scenery = hek.Path_("data\\levels\\test\\test_scenerymarkers.aemk");
                string[] lines = File.ReadAllLines(scenery);
                Assert.Equal(new string[] { "# Created using Aether", "# Scenery Markers", "# ", "n boulder", "p 1 2 3" }, lines.Take(5));
                // Only the start of the rotation line is compared, so the formatting of its later
                // values doesn't matter.
                Assert.StartsWith("re 90", lines[5]);
                // The BSP marker file has the same three header lines, and each marker ends with
                // an empty line.
                Assert.Equal(new string[] { "n spawn", "p 1.5 2.5 3.5", "rq 0 0 0 1", "" },
                    File.ReadAllLines(hek.Path_("data\\levels\\test\\test_a_bspmarkers.aemk")).Skip(3).Take(4));

                // While overwriteFiles is false, an existing marker file is left as it is.
                File.WriteAllText(scenery, "kept");
                project.ExportMarkers(Project.MarkerType.Scenery);
                Assert.Equal("kept", File.ReadAllText(scenery));
                SettingsManager.settings.overwriteFiles = true;
                project.ExportMarkers(Project.MarkerType.Scenery);
                Assert.Equal("n boulder", File.ReadAllLines(scenery)[3]);
            }
        }

        /// <summary>
        /// "Diffuse only" takes the shaders' base maps, "All" every map they name. As DDS the frame
        /// is written behind a DDS header, which for the float formats sets the linear size flag.
        /// </summary>
        [Fact]
        public void BitmapsExportDiffuseOnlyOrAll()
        {
            using (Hek hek = new Hek())
            {
                Project project = new Project(hek.Scenario());
                hek.ShadersAndBitmaps();
                SettingsManager.settings.bitmapFormat = SettingsObject.BitmapFormat.DDS;
                string folder = hek.Path_("data\\levels\\test\\bitmaps\\");

                project.ExportDiffBitmaps(0);
                Assert.Equal(new string[] { "floor.dds", "wall.dds" }, Directory.GetFiles(folder).Select(Path.GetFileName).OrderBy(f => f));
                // Deleting the folder keeps the second listing to the All export's files and stops
                // old files from being kept as existing ones.
                Directory.Delete(folder, true);

                project.ExportAllBitmaps(0);
                Assert.Equal(new string[] { "detail.dds", "floor.dds", "wall.dds", "wall_bump.dds" }, Directory.GetFiles(folder).Select(Path.GetFileName).OrderBy(f => f));
                byte[] bump = File.ReadAllBytes(folder + "wall_bump.dds");
                // A DDS file starts with the 4-byte magic and a 124-byte header, 128 bytes in all,
                // followed by 8x8 pixels at 4 bytes each.
                Assert.Equal(128 + 8 * 8 * 4, bump.Length);
                // Offset 8 is the header's flags word. 0x8100F is caps, height, width and pitch
                // (0xF), pixel format (0x1000) and linear size (0x80000).
                Assert.Equal(0x8100F, BitConverter.ToInt32(bump, 8));
                Assert.False(ErrorHandler.ErrorsHaveOccured);
            }
        }
    }
}
