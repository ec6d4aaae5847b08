/*
 * Checks the Project class against the tags Hek writes: building a project from a scenario, saving
 * and reopening it, and reporting missing or damaged tags. Save writes 16 zero bytes and then the
 * project, and every reader here sets Position to 16 before Load, so the two must agree on that
 * lead. Each test makes its own Hek, which clears the static error list that the assertions on
 * ErrorHandler.ErrorsHaveOccured read.
 */
using System.IO;
using Aether.ProjectClass;
using TagInterfaceV2;
using Xunit;
using static Aether.ProjectClass.ProjectTag;

namespace Aether.Tests
{
    public class ProjectTests
    {
        [Fact]
        public void NewProjectReadsThePlacementsAndEveryBsp()
        {
            using (Hek hek = new Hek())
            {
                // Reads the scenario and the BSPs it names from the hek folder that Hek set.
                Project project = new Project(hek.Scenario());

                Assert.False(ErrorHandler.ErrorsHaveOccured);
                // The scenario reference is the path under the hek folder, kept without its
                // extension.
                Assert.Equal("tags\\levels\\test\\test", project.scenarioTag.Value);
                // The placement with palette index -1 is left out.
                Assert.Equal(2, project.sceneryObjects.Elements.Count);
                // Element 1 is the third placement written (x = 3), since the one with index -1 is
                // gone; its position is therefore (3, 4, 5).
                project_object_markers scenery = (project_object_markers)project.sceneryObjects.Elements[1];
                Assert.Equal("scenery\\rocks\\boulder", scenery.objectTag.Value);
                Assert.Equal(new float[] { 3, 4, 5 }, scenery.position.Value);
                // The rotation was written as Euler angles (90, 0, 0); the first angle is expected
                // back as Y, to three decimals.
                Assert.Equal(90, scenery.rotation.Y, 3);
                Assert.Equal("levels\\test\\door", ((project_object_markers)project.machineObjects.Elements[0]).objectTag.Value);
                Assert.Equal("levels\\test\\switch", ((project_object_markers)project.controlObjects.Elements[0]).objectTag.Value);
                Assert.Equal("levels\\test\\lamp", ((project_object_markers)project.lightFixtureObjects.Elements[0]).objectTag.Value);
                Assert.Equal("sound\\wind", ((project_object_markers)project.soundSceneryObjects.Elements[0]).objectTag.Value);

                Assert.Equal(2, project.bsps.Elements.Count);
                project_bsp bsp = (project_bsp)project.bsps.Elements[0];
                Assert.Equal("levels\\test\\test_a", bsp.bspFile.Value);
                Assert.Equal("levels\\test\\test_a_lightmaps", bsp.lightmapBitmap.Value);
                // Lightmap 1 holds the wall material, with surface start 2, count 1 and three
                // vertices.
                project_bsp.lightmap.material wall = (project_bsp.lightmap.material)((project_bsp.lightmap)bsp.lightmaps.Elements[1]).materials.Elements[0];
                Assert.Equal("levels\\test\\shaders\\wall", wall.shader.Value);
                Assert.Equal(3, wall.vertices.Elements.Count);
                // A material takes its run of the BSP's surfaces: surface 2 of test_a.
                surface face = (surface)Assert.Single(wall.surfaces.Elements);
                Assert.Equal(new ushort[] { 0, 2, 1 }, new ushort[] { face.V1.Value, face.V2.Value, face.V3.Value });
                vertex v = (vertex)wall.vertices.Elements[2];
                // Vertex 2 was written at (2, 2, 0.5); the project holds it scaled by 100.
                Assert.Equal(new float[] { 200, 200, 50 }, v.position.Value);
                // Texture (2 / 4, 0.25) comes back as (0.5, 0.75, 0), and lightmap (0.2, 0.75)
                // comes back as (0.2, 0.25): the second coordinate becomes 1 minus its value.
                Assert.Equal(new float[] { 0.5f, 0.75f, 0 }, v.textureCoords.Value);
                Assert.Equal(0.2f, v.lightmapCoords.X, 5);
                Assert.Equal(0.25f, v.lightmapCoords.Y, 5);
                Assert.Equal(2, bsp.portals.Elements.Count);
                // Portal 1's third corner, written as (1, 1, 1), is also scaled by 100.
                Assert.Equal(new float[] { 100, 100, 100 }, ((vertex)((project_bsp.portal)bsp.portals.Elements[1]).vertices.Elements[2]).position.Value);
                Assert.Equal(3, ((project_bsp.fog_plane)Assert.Single(bsp.fogPlanes.Elements)).vertices.Elements.Count);
                project_bsp.bsp_marker marker = (project_bsp.bsp_marker)bsp.bspMarkers.Elements[1];
                Assert.Equal("light_1", marker.Name.Value);
                Assert.Equal(new float[] { 1.5f, 2.5f, 3.5f }, marker.Position.Value);
                Assert.Equal(1, marker.Rotation.W);
                // test_b stays in the list but has no lightmaps.
                Assert.Empty(((project_bsp)project.bsps.Elements[1]).lightmaps.Elements);
            }
        }

        /// <summary>
        /// The project file is 16 zero bytes, then the project: "AetherProject" in 32 bytes, the
        /// scenario reference and the six block headers (136 bytes for an empty project), then the
        /// blocks' elements and the paths.
        /// </summary>
        [Fact]
        public void ProjectFileReadsBackWhatWasSaved()
        {
            using (Hek hek = new Hek())
            {
                string empty = hek.Folder + "empty.aeth";
                Project blank = new Project();
                blank.Header.Value = "AetherProject";
                Save(blank, empty);
                byte[] bytes = File.ReadAllBytes(empty);
                // The length includes the 16 lead bytes, so the empty project itself takes 120.
                Assert.Equal(136, bytes.Length);
                // The header starts right after the 16 lead bytes; 13 is the length of
                // AetherProject.
                Assert.Equal("AetherProject", System.Text.Encoding.ASCII.GetString(bytes, 16, 13));

                Project project = new Project(hek.Scenario());
                string file = hek.Folder + "test.aeth";
                Save(project, file);
                Project opened = new Project();
                // Read in the byte order Save used, skipping the same 16 bytes.
                using (EndianReader reader = new EndianReader(file, EndianState.Little))
                {
                    reader.Position = 16;
                    opened.Load(reader);
                }

                Assert.Equal("AetherProject", opened.Header.Value);
                Assert.Equal(project.scenarioTag.Value, opened.scenarioTag.Value);
                project_object_markers scenery = (project_object_markers)opened.sceneryObjects.Elements[1];
                Assert.Equal("scenery\\rocks\\boulder", scenery.objectTag.Value);
                Assert.Equal(new float[] { 3, 4, 5 }, scenery.position.Value);
                Assert.Equal(90, scenery.rotation.Y, 3);
                Assert.Single(opened.soundSceneryObjects.Elements);
                project_bsp bsp = (project_bsp)opened.bsps.Elements[0];
                Assert.Equal("levels\\test\\test_a", bsp.bspFile.Value);
                Assert.Equal("levels\\test\\test_a_lightmaps", bsp.lightmapBitmap.Value);
                project_bsp.lightmap lightmap = (project_bsp.lightmap)bsp.lightmaps.Elements[1];
                // The index comes back as the value 1 that Hek.WriteBsp wrote for the second
                // lightmap.
                Assert.Equal(1, lightmap.bitmapIndex.Value);
                project_bsp.lightmap.material wall = (project_bsp.lightmap.material)lightmap.materials.Elements[0];
                Assert.Equal("levels\\test\\shaders\\wall", wall.shader.Value);
                // A reference's group tag survives the round trip along with its path.
                Assert.Equal("senv", new string(wall.shader.GroupTag));
                Assert.Equal(new float[] { 200, 200, 50 }, ((vertex)wall.vertices.Elements[2]).position.Value);
                Assert.Equal(2, ((surface)wall.surfaces.Elements[0]).V2.Value);
                Assert.Equal(4, ((project_bsp.portal)bsp.portals.Elements[0]).vertices.Elements.Count);
                Assert.Single(bsp.fogPlanes.Elements);
                Assert.Equal("light_1", ((project_bsp.bsp_marker)bsp.bspMarkers.Elements[1]).Name.Value);
                Assert.Equal(2, opened.bsps.Elements.Count);
            }
        }

        /// <summary>
        /// As MainForm saves: 16 zero bytes, then the project.
        /// </summary>
        internal static void Save(Project project, string file)
        {
            // WindowTests also uses this to write the project a window opens; disposing the writer
            // closes the file before anyone reads it.
            using (EndianWriter writer = new EndianWriter(file, EndianState.Little, true))
            {
                writer.Write(new byte[16]);
                project.Save(writer);
            }
        }

        [Fact]
        public void MissingOrShortTagsAreReportedAndLeftOut()
        {
            using (Hek hek = new Hek())
            {
                // A path with no file behind it.
                new Project(hek.Folder + "tags\\none.scenario");
                Assert.True(ErrorHandler.ErrorsHaveOccured);
                ErrorHandler.ClearErrors();

                // 1000 zero bytes is less than the 64-byte header plus the 1456-byte scenario body
                // that TagLayoutTests lays out.
                File.WriteAllBytes(hek.Folder + "short.scenario", new byte[1000]);
                new Project(hek.Folder + "short.scenario");
                Assert.True(ErrorHandler.ErrorsHaveOccured);
                ErrorHandler.ClearErrors();

                // A BSP that is missing, or cut short, is reported and dropped from the project.
                string scenario = hek.Scenario();

                // A scenario outside the hek folder has no tag path, so it is reported too.
                string outside = Path.GetTempFileName();
                // A copy of the hek folder's scenario, so only its location differs.
                File.Copy(scenario, outside, true);
                new Project(outside);
                File.Delete(outside);
                Assert.True(ErrorHandler.ErrorsHaveOccured);
                ErrorHandler.ClearErrors();

                // test_b is deleted and test_a cut to 800 bytes, which covers the 64-byte header
                // and 648-byte body but not the block elements after them.
                File.Delete(hek.Path_("tags\\levels\\test\\test_b.scenario_structure_bsp"));
                using (FileStream bsp = File.OpenWrite(hek.Path_("tags\\levels\\test\\test_a.scenario_structure_bsp")))
                    bsp.SetLength(800);
                Project project = new Project(scenario);
                Assert.True(ErrorHandler.ErrorsHaveOccured);
                // Both BSPs are dropped, the cut one as well as the missing one.
                Assert.Empty(project.bsps.Elements);
                // A Project_BSP built straight from the deleted test_b reference holds no
                // elements.
                Assert.Empty(new Project_BSP(new TagReference("sbsp".ToCharArray(), "levels\\test\\test_b")));
            }
        }
    }
}
