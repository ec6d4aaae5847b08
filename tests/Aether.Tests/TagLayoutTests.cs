/*
 * Writes tag bodies by hand with no 64-byte header and loads them through the tag definitions, so
 * a wrong offset or element size in a definition shows as a wrong value. Int places a 32-bit count
 * or path length at an offset. Join appends element data and nul-terminated paths after the body
 * in the order the loader reads them. Load puts the bytes in a temp file and reads from its start.
 */
using System.IO;
using System.Text;
using Aether.TagDefinitions;
using TagInterfaceV2;
using Xunit;

namespace Aether.Tests
{
    /// <summary>
    /// Tag bodies written byte by byte, with block counts and reference lengths at the offsets
    /// that the other level converter reads them from (file offset less the 64-byte header), and
    /// the elements and paths after the body.
    /// </summary>
    public class TagLayoutTests
    {
        /// <summary>
        /// The reader starts at offset 0, so the body begins the file; the file is deleted once
        /// loaded.
        /// </summary>
        static Definition Load(Definition body, byte[] bytes, EndianState state)
        {
            string file = Path.GetTempFileName();
            File.WriteAllBytes(file, bytes);
            using (EndianReader reader = new EndianReader(file, state))
                body.Load(reader);
            File.Delete(file);
            return body;
        }

        static void Int(byte[] b, int at, int value, bool big = false)
        {
            // BitConverter gives host byte order; big reverses it, so on a little-endian host 4
            // becomes 00 00 00 04.
            byte[] v = System.BitConverter.GetBytes(value);
            if (big) System.Array.Reverse(v);
            v.CopyTo(b, at);
        }

        static byte[] Join(params byte[][] parts)
        {
            MemoryStream m = new MemoryStream();
            foreach (byte[] p in parts) m.Write(p, 0, p.Length);
            return m.ToArray();
        }

        /// <summary>
        /// The terminating nul makes rock five bytes.
        /// </summary>
        static byte[] CString(string s) { return Encoding.ASCII.GetBytes(s + "\0"); }

        [Fact]
        public void ScenarioBlocksSitAtTheirOffsets()
        {
            byte[] body = new byte[1456];
            Int(body, 528, 1);   // scenery
            Int(body, 540, 1);   // scenery palette
            Int(body, 1444, 1);  // structure BSPs
            byte[] scenery = new byte[72];
            // Float 5 at offset 8 of the 72-byte scenery element is read as Position.X.
            System.BitConverter.GetBytes(5f).CopyTo(scenery, 8);
            byte[] palette = new byte[48];
            // Name length 4 at offset 8 of the 48-byte palette element matches rock, whose string
            // follows the palette elements and precedes the BSP block.
            Int(palette, 8, 4);
            byte[] bsp = new byte[32];
            // Reference length 3 at offset 24 of the 32-byte BSP element matches bsp.
            Int(bsp, 24, 3);
            scenario_group scn = (scenario_group)Load(new scenario_group(), Join(body, scenery, palette, CString("rock"), bsp, CString("bsp")), EndianState.Little);

            Assert.Equal(5f, ((scenario_group.scenario_scenery_block)scn.Scenery[0]).Position.X);
            Assert.Equal("rock", scn.GetSceneryPalette(0).Name.Value);
            Assert.Equal("bsp", ((scenario_group.scenario_structure_bsp_block)scn.StructureBsps[0]).Reference.Value);
        }

        [Fact]
        public void StructureBspBlocksSitAtTheirOffsets()
        {
            byte[] body = new byte[648];
            Int(body, 8, 2);     // lightmaps bitmap path length: the path follows the body
            Int(body, 248, 1);   // surfaces
            Int(body, 576, 1);   // markers
            // Three little-endian shorts 1, 2 and 3; C is the third.
            byte[] surface = { 1, 0, 2, 0, 3, 0 };
            byte[] marker = new byte[60];
            // Name at offset 0 and position X at offset 48 of the 60-byte marker element.
            Encoding.ASCII.GetBytes("spawn").CopyTo(marker, 0);
            System.BitConverter.GetBytes(7f).CopyTo(marker, 48);
            structure_bsp_group sbsp = (structure_bsp_group)Load(new structure_bsp_group(), Join(body, CString("lm"), surface, marker), EndianState.Little);

            Assert.Equal("lm", sbsp.Lightmaps.Value);
            Assert.Equal(3, ((structure_bsp_group.structure_bsp_surface_block)sbsp.Surfaces[0]).C.Value);
            structure_bsp_group.structure_bsp_marker_block m = (structure_bsp_group.structure_bsp_marker_block)sbsp.Markers[0];
            Assert.Equal("spawn", m.Name.Value);
            Assert.Equal(7f, m.Position.X);
        }

        /// <summary>
        /// A material is 256 bytes: shader, surface run at 20 and 24, vertex counts at 180 and
        /// 200, vertex data at 216.
        /// </summary>
        [Fact]
        public void StructureBspMaterialFieldsSitAtTheirOffsets()
        {
            byte[] body = new byte[648];
            Int(body, 260, 1);   // lightmaps
            byte[] lightmap = new byte[32];
            // Material count at offset 20 of the 32-byte lightmap element.
            Int(lightmap, 20, 1);
            byte[] material = new byte[256];
            // Shader path length 6, matching shader.
            Int(material, 8, 6);
            Int(material, 20, 4);
            Int(material, 24, 2);
            Int(material, 180, 1);
            Int(material, 200, 1);
            // 76 bytes of vertex data, one 56-byte rendered vertex and one 20-byte lightmap vertex
            // as Hek.Vertices lays them out.
            Int(material, 216, 76);
            structure_bsp_group sbsp = (structure_bsp_group)Load(new structure_bsp_group(), Join(body, lightmap, material, CString("shader"), new byte[76]), EndianState.Little);

            var mat = (structure_bsp_group.structure_bsp_lightmap_block.structure_bsp_material_block)((structure_bsp_group.structure_bsp_lightmap_block)sbsp.LightmapsBlock[0]).Materials[0];
            Assert.Equal("shader", mat.Shader.Value);
            Assert.Equal(new int[] { 4, 2, 1, 1 }, new int[] { mat.Surfaces.Value, mat.SurfaceCount, mat.VertexBuffersCount[0], mat.VertexBuffersCount[1] });
            Assert.Equal(76, mat.UncompressedVertices.Value.Length);
        }

        /// <summary>
        /// Shader tags are big-endian; the paths follow the body in field order.
        /// </summary>
        [Fact]
        public void ShaderMapsSitAtTheirOffsets()
        {
            byte[] body = new byte[836];
            // Lengths are written big-endian to match the shader's byte order.
            Int(body, 144, 4, true);   // base map
            Int(body, 812, 4, true);   // reflection cube map
            shader_environment_group senv = (shader_environment_group)Load(new shader_environment_group(), Join(body, CString("base"), CString("cube")), EndianState.Big);
            Assert.Equal("base", senv.BaseMap.Value);
            Assert.Equal("cube", senv.ReflectionCubeMap.Value);

            body = new byte[108];
            // Maps count at offset 84; each map element is 220 bytes, with its path length at 116.
            Int(body, 84, 1, true);    // maps
            byte[] map = new byte[220];
            Int(map, 116, 3, true);
            shader_transparent_chicago_group schi = (shader_transparent_chicago_group)Load(new shader_transparent_chicago_group(), Join(body, map, CString("map")), EndianState.Big);
            Assert.Equal("map", ((shader_transparent_chicago_group.maps)schi.Maps[0]).Map.Value);
        }
    }
}
