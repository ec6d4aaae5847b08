using System;
using System.IO;
using System.Text;

namespace BSP_Tag_Converter_V2_5.Tests
{
    /// <summary>
    /// Writes the files the jobs read, laid out as the program reads them: a level tag ("sbsp" at
    /// 36, little-endian counts in a 712-byte header, records from 712 in section order), shader
    /// tags and bitmap tags (big-endian).
    /// </summary>
    static class LevelFiles
    {
        public const string Shaders = "levels\\test\\shaders\\";
        public const string Bitmaps = "levels\\test\\bitmaps\\";

        /// <summary>
        /// Three materials (floor: environment shader, wall: model shader, missing: no tag) of
        /// four vertices and two triangles each, one lens flare and its marker, one quad portal,
        /// one triangle fog plane and one marker. With everySection, every other section holds
        /// one record too, with names and child data, and the marker comes last after them all.
        /// </summary>
        public static byte[] Level(bool everySection)
        {
            byte[] head = new byte[712];
            Encoding.ASCII.GetBytes("sbsp").CopyTo(head, 36);
            MemoryStream body = new MemoryStream();
            BinaryWriter w = new BinaryWriter(body);
            Action<int, int> count = (at, n) => BitConverter.GetBytes(n).CopyTo(head, at);
            Action<int, int[]> record = (size, fields) =>
            {
                byte[] r = new byte[size];
                for (int i = 0; i < fields.Length; i += 2) BitConverter.GetBytes(fields[i + 1]).CopyTo(r, fields[i]);
                w.Write(r);
            };
            Action<string> name = s => { w.Write(Encoding.ASCII.GetBytes(s)); w.Write((byte)0); };
            Action<float[]> floats = fs => { foreach (float f in fs) w.Write(f); };
            float[] quad = { 0, 0, 0, 1, 0, 0, 1, 1, 0, 0, 1, 0 };

            if (everySection)
            {
                count(72, 21); name("levels\\test\\lightmaps");
                count(228, 1); record(20, new[] { 8, 5 }); name("metal");
                count(240, 1); record(96, new[] { 0, 1, 12, 1, 24, 1, 36, 1, 48, 1, 60, 1, 72, 1, 84, 1 }); w.Write(new byte[116]);
                count(252, 1); count(288, 1); count(300, 1); w.Write(new byte[6 + 16 + 8]);
            }
            string[] materials = { "senv", "floor", "soso", "wall", "senv", "missing" };
            count(312, 6);
            for (int i = 0; i < 3; i++) foreach (short s in new short[] { 0, 1, 2, 0, 2, 3 }) w.Write(s);
            count(324, 1); record(32, new[] { 20, 3 });
            for (int m = 0; m < 3; m++)
            {
                byte[] r = new byte[256];
                Encoding.ASCII.GetBytes(materials[m * 2]).CopyTo(r, 0);
                foreach (int[] f in new[] { new[] { 8, (Shaders + materials[m * 2 + 1]).Length }, new[] { 20, m * 2 }, new[] { 24, 2 }, new[] { 180, 4 }, new[] { 216, 4 * 56 } })
                    BitConverter.GetBytes(f[1]).CopyTo(r, f[0]);
                w.Write(r);
            }
            for (int m = 0; m < 3; m++)
            {
                name(Shaders + materials[m * 2 + 1]);
                for (int v = 0; v < 4; v++)
                {
                    floats(new[] { quad[v * 3] + m, quad[v * 3 + 1], 0, 0, 0, 1 });
                    w.Write(new byte[24]);
                    floats(new[] { quad[v * 3], quad[v * 3 + 1] });
                }
            }
            count(348, 1); record(16, new[] { 8, 22 }); name("levels\\test\\flares\\sun");
            count(360, 1); floats(new[] { 1.5f, 2.5f, 3.5f }); w.Write(new byte[4]);
            if (everySection)
            {
                count(372, 1); record(104, new[] { 40, 1, 52, 1, 68, 1, 80, 1, 92, 2 });
                w.Write(new byte[8]);
                record(36, new[] { 24, 2 }); w.Write(new byte[8]);
                w.Write(new byte[4]);
                record(64, new[] { 44, 6, 52, 3 }); name("mirror"); w.Write(new byte[36]);
                w.Write(new byte[4]);
                count(384, 10); w.Write(new byte[10]);
            }
            count(404, 1); record(64, new[] { 52, 4 }); floats(quad);
            if (everySection) { count(428, 1); w.Write(new byte[48]); }
            count(440, 1); record(32, new[] { 20, 3 }); floats(new float[] { 0, 0, 2, 1, 0, 2, 1, 1, 2 });
            if (everySection)
            {
                count(452, 1); w.Write(new byte[40]);
                count(464, 1); record(136, new[] { 40, 3 }); name("fog");
                count(500, 1); record(240, new[] { 40, 4, 136, 4 }); name("rain"); name("wind");
                count(512, 1); record(32, new[] { 20, 2 }); w.Write(new byte[32]);
                count(548, 3); count(560, 2); w.Write(new byte[5]);
                count(572, 1); record(116, new[] { 40, 5 }); name("waves");
                count(584, 1); record(80, new[] { 40, 4 }); name("cave");
                count(596, 7); w.Write(new byte[7]);
            }
            count(640, 1);
            w.Write(Encoding.ASCII.GetBytes("spawn".PadRight(32, '\0')));
            floats(new float[] { 0, 0, 0, 1, 4, 5, 6 });
            byte[] result = new byte[712 + body.Length];
            head.CopyTo(result, 0);
            body.ToArray().CopyTo(result, 712);
            return result;
        }

        /// <summary>
        /// A shader tag: zeros up to start, the big-endian length of each map path at its offset,
        /// then the paths back to back, each followed by a zero byte.
        /// </summary>
        public static byte[] Shader(int start, params object[] lengthAtThenMap)
        {
            byte[] fixedPart = new byte[start];
            MemoryStream paths = new MemoryStream();
            for (int i = 0; i < lengthAtThenMap.Length; i += 2)
            {
                string map = (string)lengthAtThenMap[i + 1];
                BigEndian(map.Length).CopyTo(fixedPart, (int)lengthAtThenMap[i]);
                paths.Write(Encoding.ASCII.GetBytes(map + "\0"), 0, map.Length + 1);
            }
            byte[] result = new byte[start + paths.Length];
            fixedPart.CopyTo(result, 0);
            paths.ToArray().CopyTo(result, start);
            return result;
        }

        /// <summary>
        /// A bitmap tag holding one 2x2 A8R8G8B8 bitmap of one colour (bytes B, G, R, A).
        /// </summary>
        public static byte[] Bitmap(byte r, byte g, byte b)
        {
            byte[] tag = new byte[172 + 16 + 48];
            tag[163] = 1;
            BigEndian(16).CopyTo(tag, 112);
            for (int p = 0; p < 4; p++) new byte[] { b, g, r, 255 }.CopyTo(tag, 172 + p * 4);
            int rec = 172 + 16;
            foreach (int[] f in new[] { new[] { 4, 2 }, new[] { 6, 2 }, new[] { 8, 1 }, new[] { 12, 11 }, new[] { 20, 1 } })
            {
                tag[rec + f[0]] = (byte)(f[1] >> 8);
                tag[rec + f[0] + 1] = (byte)f[1];
            }
            BigEndian(16).CopyTo(tag, rec + 28);
            return tag;
        }

        /// <summary>
        /// Writes the level, the floor (environment: diffuse and primary detail maps) and wall
        /// (model: diffuse map) shaders and their bitmap tags under root\tags; returns the level's
        /// path.
        /// </summary>
        public static string TagsFolder(string root)
        {
            string tags = Path.Combine(root, "tags");
            Write(tags, "levels\\test\\test.scenario_structure_bsp", Level(false));
            Write(tags, Shaders + "floor.shader_environment", Shader(900, 208, Bitmaps + "floor", 256, Bitmaps + "detail"));
            Write(tags, Shaders + "wall.shader_model", Shader(504, 236, Bitmaps + "wall"));
            Write(tags, Bitmaps + "floor.bitmap", Bitmap(0, 0, 255));
            Write(tags, Bitmaps + "detail.bitmap", Bitmap(0, 255, 0));
            Write(tags, Bitmaps + "wall.bitmap", Bitmap(255, 0, 0));
            return Path.Combine(tags, "levels", "test", "test.scenario_structure_bsp");
        }

        public static string Write(string folder, string relative, byte[] data)
        {
            string file = Path.Combine(folder, relative.Replace('\\', Path.DirectorySeparatorChar));
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            File.WriteAllBytes(file, data);
            return file;
        }

        static byte[] BigEndian(int value)
        {
            byte[] b = BitConverter.GetBytes(value);
            Array.Reverse(b);
            return b;
        }
    }
}
