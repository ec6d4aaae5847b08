/*
 * Builds a throwaway hek folder for one test and fills it with tags written through the tag
 * definitions. The constructor resets the static settings, error list and current project, so each
 * test that makes one starts from the same shared state; because that state is shared, the
 * assembly attribute runs tests one at a time. Scenario writes the scenario and both BSPs and
 * returns the scenario's path. ShadersAndBitmaps adds the shaders and bitmaps that test_a's
 * materials and lightmaps name. Every tag goes through WriteTag, and Dispose deletes the whole
 * folder.
 */
using System;
using System.IO;
using Aether;
using Aether.Settings;
using Aether.TagDefinitions;
using TagInterfaceV2;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Aether.Tests
{
    /// <summary>
    /// A hek folder in a temp folder, made the settings' hek folder, with tags written through the
    /// tag definitions: a scenario placing each object kind and naming two BSPs (test_a with two
    /// lightmaps, portals, a fog plane and markers; test_b empty), two environment shaders and
    /// their bitmaps.
    /// </summary>
    public class Hek : IDisposable
    {
        /// <summary>
        /// Ends with a directory separator, so paths are made by plain concatenation, as in Folder
        /// + "data".
        /// </summary>
        public readonly string Folder;

        public Hek()
        {
            // The GUID in "N" form is 32 hex digits with no dashes, giving each instance a fresh
            // folder of its own.
            Folder = Path.Combine(Path.GetTempPath(), "aether-" + Guid.NewGuid().ToString("N")) + Path.DirectorySeparatorChar;
            Directory.CreateDirectory(Folder + "data");
            Directory.CreateDirectory(Folder + "tags");
            // A new settings object replaces whatever an earlier test left in the static
            // SettingsManager.settings before the hek folder is pointed here.
            SettingsManager.settings = new SettingsObject();
            SettingsManager.settings.hekFolder = Folder;
            // Errors and the current project are static too; clearing them lets a test read
            // ErrorHandler.ErrorsHaveOccured as coming from its own steps only.
            ErrorHandler.ClearErrors();
            CurrentProject.Project = null;
        }

        public void Dispose()
        {
            // Deletes recursively, removing every tag, project file and image a test wrote inside
            // Folder.
            Directory.Delete(Folder, true);
        }

        public string Path_(string relative)
        {
            // Relative paths are written with backslashes, as tag paths are, and these become the
            // platform separator: tags\a\b becomes Folder + tags/a/b where the separator is '/'.
            return Folder + relative.Replace('\\', Path.DirectorySeparatorChar);
        }

        public void WriteTag(string relative, string group, EndianState state, Definition body)
        {
            string file = Path_(relative);
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            using (EndianWriter w = new EndianWriter(file, state, true))
            {
                // 36 zero bytes, the four-character group and 24 zero bytes make a 64-byte header,
                // which WindowTests skips with Position = 64; only the group is filled in.
                w.Write(new byte[36]);
                w.WriteTag(group);
                w.Write(new byte[24]);
                // The definition saves its own body in the byte order given by state, and the
                // using block closes the file before any test reads it.
                body.Save(w);
            }
        }

        /// <summary>
        /// Sets fields by position in the definition: field 0 is the palette index, field 2 the
        /// position and field 3 the rotation, while field 1 keeps its default. For x = 3 the
        /// position is (3, 4, 5), which ProjectTests expects of the surviving third scenery
        /// placement.
        /// </summary>
        static T Place<T>(int type, float x) where T : Definition, new()
        {
            T p = new T();
            ((BlockIndex)p[0]).Value = type;
            ((RealPoint3D)p[2]).Value = new float[] { x, x + 1, x + 2 };
            ((RealEulerAngles3D)p[3]).Value = new float[] { 90, 0, 0 };
            return p;
        }

        static scenario_group.scenario_object_palette_block Palette(string name)
        {
            scenario_group.scenario_object_palette_block p = new scenario_group.scenario_object_palette_block();
            p.Name.Value = name;
            return p;
        }

        public string Scenario()
        {
            // Each placement gets a distinct x from 1 to 7, so a test can tell by its position
            // which one it reads back.
            scenario_group scn = new scenario_group();
            scn.Scenery.Elements.Add(Place<scenario_group.scenario_scenery_block>(0, 1));
            // Palette index -1 names no palette entry; ProjectTests expects this placement to be
            // dropped, leaving two scenery objects.
            scn.Scenery.Elements.Add(Place<scenario_group.scenario_scenery_block>(-1, 2));
            scn.Scenery.Elements.Add(Place<scenario_group.scenario_scenery_block>(0, 3));
            scn.SceneryPalette.Elements.Add(Palette("scenery\\rocks\\boulder"));
            scn.Machines.Elements.Add(Place<scenario_group.scenario_machine_block>(0, 4));
            scn.MachinePalette.Elements.Add(Palette("levels\\test\\door"));
            scn.Controls.Elements.Add(Place<scenario_group.scenario_control_block>(0, 5));
            scn.ControlPalette.Elements.Add(Palette("levels\\test\\switch"));
            scn.LightFixtures.Elements.Add(Place<scenario_group.scenario_light_fixture_block>(0, 6));
            scn.LightFixturePalette.Elements.Add(Palette("levels\\test\\lamp"));
            scn.SoundScenery.Elements.Add(Place<scenario_group.scenario_sound_scenery_block>(0, 7));
            scn.SoundSceneryPalette.Elements.Add(Palette("sound\\wind"));
            foreach (string bsp in new string[] { "levels\\test\\test_a", "levels\\test\\test_b" })
            {
                scenario_group.scenario_structure_bsp_block b = new scenario_group.scenario_structure_bsp_block();
                b.Reference.Value = bsp;
                b.Reference.GroupTag = "sbsp".ToCharArray();
                scn.StructureBsps.Elements.Add(b);
            }
            // The scenario is written little-endian, as are the BSPs and bitmaps, whereas
            // ShadersAndBitmaps writes the shaders big-endian.
            WriteTag("tags\\levels\\test\\test.scenario", "scnr", EndianState.Little, scn);
            WriteBsp("levels\\test\\test_a", "levels\\test\\test_a_lightmaps", true);
            // An empty lightmaps path and no blocks, so the window reports that test_b has no
            // lightmaps.
            WriteBsp("levels\\test\\test_b", "", false);
            return Path_("tags\\levels\\test\\test.scenario");
        }

        /// <summary>
        /// Vertices for one material: n rendered vertices (position (i, i, 0.5), normal (0, 0, 1),
        /// texture (i / 4, 0.25)), then n lightmap vertices (coordinates (i / 10, 0.75)).
        /// </summary>
        static byte[] Vertices(int n)
        {
            // Each rendered vertex is six floats, 24 zero bytes and two floats, 56 bytes; each
            // lightmap vertex is five floats, 20 bytes. For n = 3 the buffer is 3 × 56 + 3 × 20 =
            // 228 bytes, written little-endian by BinaryWriter.
            MemoryStream m = new MemoryStream();
            BinaryWriter w = new BinaryWriter(m);
            for (int i = 0; i < n; i++)
            {
                foreach (float f in new float[] { i, i, 0.5f, 0, 0, 1 }) w.Write(f);
                w.Write(new byte[24]);
                w.Write(i / 4f); w.Write(0.25f);
            }
            // The lightmap vertices come after all the rendered ones rather than interleaved with
            // them, so the second run starts n × 56 bytes in.
            for (int i = 0; i < n; i++)
            {
                foreach (float f in new float[] { 0, 0, 1, i / 10f, 0.75f }) w.Write(f);
            }
            return m.ToArray();
        }

        void WriteBsp(string name, string lightmaps, bool full)
        {
            structure_bsp_group bsp = new structure_bsp_group();
            bsp.Lightmaps.Value = lightmaps;
            if (full)
            {
                // Three triangles by vertex index; the third, (0, 2, 1), is the one the wall
                // material claims.
                foreach (ushort[] s in new ushort[][] { new ushort[] { 0, 1, 2 }, new ushort[] { 1, 3, 2 }, new ushort[] { 0, 2, 1 } })
                {
                    structure_bsp_group.structure_bsp_surface_block surf = new structure_bsp_group.structure_bsp_surface_block();
                    surf.A.Value = s[0]; surf.B.Value = s[1]; surf.C.Value = s[2];
                    bsp.Surfaces.Elements.Add(surf);
                }
                // Lightmap 0: floor shader, surfaces 0-1, 4 vertices. Lightmap 1: wall, surface 2, 3.
                string[] shaders = { "levels\\test\\shaders\\floor", "levels\\test\\shaders\\wall" };
                for (int l = 0; l < 2; l++)
                {
                    structure_bsp_group.structure_bsp_lightmap_block lm = new structure_bsp_group.structure_bsp_lightmap_block();
                    // Lightmap l points at frame l of test_a_lightmaps, which ShadersAndBitmaps
                    // gives two frames.
                    lm.Bitmap.Value = (short)l;
                    structure_bsp_group.structure_bsp_lightmap_block.structure_bsp_material_block mat = new structure_bsp_group.structure_bsp_lightmap_block.structure_bsp_material_block();
                    mat.Shader.GroupTag = "senv".ToCharArray();
                    mat.Shader.Value = shaders[l];
                    mat.Surfaces.Value = l * 2;
                    mat.SurfaceCount.Value = 2 - l;
                    // Both counts match the n passed to Vertices, whose buffer holds n of each
                    // vertex kind.
                    mat.RenderedVerticesCount.Value = mat.LightmapVerticesCount.Value = 4 - l;
                    mat.UncompressedVertices.FieldValue = Vertices(4 - l);
                    lm.Materials.Elements.Add(mat);
                    bsp.LightmapsBlock.Elements.Add(lm);
                }
                // Two square portals and a triangular fog plane.
                for (int p = 0; p < 2; p++)
                {
                    structure_bsp_group.structure_bsp_cluster_portal_block portal = new structure_bsp_group.structure_bsp_cluster_portal_block();
                    // Portal p is the unit square at height p, so portal 1's third corner is (1,
                    // 1, 1).
                    foreach (float[] v in new float[][] { new float[] { 0, 0, p }, new float[] { 1, 0, p }, new float[] { 1, 1, p }, new float[] { 0, 1, p } })
                    {
                        structure_bsp_group.structure_bsp_cluster_portal_block.structure_bsp_cluster_portal_vertex_block pv = new structure_bsp_group.structure_bsp_cluster_portal_block.structure_bsp_cluster_portal_vertex_block();
                        pv.Point.Value = v;
                        portal.Vertices.Elements.Add(pv);
                    }
                    bsp.ClusterPortals.Elements.Add(portal);
                }
                structure_bsp_group.structure_bsp_fog_plane_block fog = new structure_bsp_group.structure_bsp_fog_plane_block();
                foreach (float[] v in new float[][] { new float[] { 0, 0, 2 }, new float[] { 1, 0, 2 }, new float[] { 1, 1, 2 } })
                {
                    structure_bsp_group.structure_bsp_fog_plane_block.structure_bsp_fog_plane_vertex_block fv = new structure_bsp_group.structure_bsp_fog_plane_block.structure_bsp_fog_plane_vertex_block();
                    fv.Point.Value = v;
                    fog.Vertices.Elements.Add(fv);
                }
                bsp.FogPlanes.Elements.Add(fog);
                foreach (string m in new string[] { "spawn", "light_1" })
                {
                    structure_bsp_group.structure_bsp_marker_block marker = new structure_bsp_group.structure_bsp_marker_block();
                    marker.Name.Value = m;
                    // (0, 0, 0, 1) is the identity quaternion with W last; both markers share this
                    // pose.
                    marker.Rotation.Value = new float[] { 0, 0, 0, 1 };
                    marker.Position.Value = new float[] { 1.5f, 2.5f, 3.5f };
                    bsp.Markers.Elements.Add(marker);
                }
            }
            // The file name is the reference path plus the .scenario_structure_bsp extension,
            // under tags.
            WriteTag("tags\\" + name + ".scenario_structure_bsp", "sbsp", EndianState.Little, bsp);
        }

        /// <summary>
        /// Two environment shaders (floor: base and detail map; wall: base and bump map) and their
        /// one-frame bitmaps (A8R8G8B8, the bump map ARGBFP32), and the two-frame R5G6B5 lightmap
        /// bitmap of test_a.
        /// </summary>
        public void ShadersAndBitmaps()
        {
            shader_environment_group floor = new shader_environment_group();
            floor.BaseMap.Value = "levels\\test\\bitmaps\\floor";
            floor.PrimaryDetailMap.Value = "levels\\test\\bitmaps\\detail";
            WriteTag("tags\\levels\\test\\shaders\\floor.shader_environment", "senv", EndianState.Big, floor);
            shader_environment_group wall = new shader_environment_group();
            wall.BaseMap.Value = "levels\\test\\bitmaps\\wall";
            wall.BumpMap.Value = "levels\\test\\bitmaps\\wall_bump";
            WriteTag("tags\\levels\\test\\shaders\\wall.shader_environment", "senv", EndianState.Big, wall);
            // 8 × 8 at four bytes a pixel: each of these three bitmaps holds 256 bytes of pixels.
            foreach (string b in new string[] { "floor", "detail", "wall" })
                WriteBitmap("levels\\test\\bitmaps\\" + b, 8, 8, 11);
            WriteBitmap("levels\\test\\bitmaps\\wall_bump", 8, 8, 0x13);
            // Frames of 4 × 4 and 2 × 2 at two bytes a pixel: frame 0 takes 32 bytes from offset
            // 0, frame 1 starts at 32, and the data is 40 bytes long.
            WriteBitmap("levels\\test\\test_a_lightmaps", 4, 4, 6, 2, 2);
        }

        /// <summary>
        /// A bitmap tag with one frame per (width, height) pair, all in one format, every pixel
        /// 0xAB bytes (two bytes a pixel for 6 R5G6B5, else four).
        /// </summary>
        public void WriteBitmap(string name, int width, int height, short format, params int[] more)
        {
            bitmap_group bitm = new bitmap_group();
            // Flattens the width and height pairs into one array, so more must hold whole pairs;
            // with no extra arguments there is a single frame.
            int[] sizes = new int[2 + more.Length];
            sizes[0] = width; sizes[1] = height; more.CopyTo(sizes, 2);
            // Running byte offset: each frame starts where the previous one ended, and the final
            // value is the total data length.
            int offset = 0;
            for (int i = 0; i < sizes.Length; i += 2)
            {
                bitmap_group.bitmap_data_block frame = new bitmap_group.bitmap_data_block();
                frame.Signature.Value = "bitm".ToCharArray();
                frame.Width.Value = (ushort)sizes[i];
                frame.Height.Value = (ushort)sizes[i + 1];
                frame.Depth.Value = 1;
                frame.Format.Value = format;
                frame.PixelsOffset.Value = offset;
                offset += sizes[i] * sizes[i + 1] * (format == 6 ? 2 : 4);
                bitm.Bitmaps.Elements.Add(frame);
            }
            byte[] pixels = new byte[offset];
            // Every byte is 0xAB, so no frame's data reads as zeros.
            for (int i = 0; i < offset; i++) pixels[i] = 0xAB;
            bitm.ProcessedPixelData.FieldValue = pixels;
            WriteTag("tags\\" + name + ".bitmap", "bitm", EndianState.Little, bitm);
        }
    }
}
