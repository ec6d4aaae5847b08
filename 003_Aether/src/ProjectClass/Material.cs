    /*
     * Converts structure BSP lightmap blocks into project lightmaps. Lightmap copies the bitmap
     * index and wraps each material block in a Material, in block order. Each Material copies the
     * shader reference and surface range, then decodes the raw uncompressed vertex bytes into
     * vertex elements.
     */
    using TagInterfaceV2;
    using static Aether.ProjectClass.ProjectTag;
    using Aether.TagDefinitions;
    using System.IO;

    namespace Aether.ProjectClass
    {
        public class Material : project_bsp.lightmap.material
        {
            public int surfaceStart = 0;
            public int surfaceCount = 0;
            public Material(structure_bsp_group.structure_bsp_lightmap_block.structure_bsp_material_block Mat)
            {
                //material info
                shader.FieldValue = Mat.Shader.FieldValue;
                // The surface start and count are stored but not used during the vertex decoding
                // below.
                surfaceStart = Mat.Surfaces.Value;
                surfaceCount = (int)Mat.SurfaceCount;

                //vertexes
                BinaryReader r = new BinaryReader(new MemoryStream(Mat.UncompressedVertices.Value));
                // The first buffer holds VertexBuffersCount[0] records of 56 bytes; each record is
                // found by seeking, so a short read cannot shift later ones.
                for (int v = 0; v < Mat.VertexBuffersCount[0]; v++)
                {
                    vertex Vert = new vertex();
                    r.BaseStream.Position = v * 56;
                    // Positions are multiplied by 100 on import.
                    Vert.position.X = r.ReadSingle() * 100;
                    Vert.position.Y = r.ReadSingle() * 100;
                    Vert.position.Z = r.ReadSingle() * 100;
                    Vert.normal.I = r.ReadSingle();
                    Vert.normal.J = r.ReadSingle();
                    Vert.normal.K = r.ReadSingle();
                    // These 24 bytes of each record are skipped.
                    r.ReadBytes(24);
                    Vert.textureCoords.X = r.ReadSingle();
                    // V is flipped as 1 - v, so 0.25 becomes 0.75.
                    Vert.textureCoords.Y = (r.ReadSingle() * -1) + 1;
                    Vert.textureCoords.Z = 0;
                    // Lightmap coordinates are read only when both buffer counts match; otherwise
                    // they keep their default values.
                    if (Mat.VertexBuffersCount[0] == Mat.VertexBuffersCount[1])
                    {
                        // The second buffer starts right after the first and uses 20-byte records,
                        // e.g. with 10 vertices vertex 3 is at 10*56 + 3*20 = 620.
                        r.BaseStream.Position = (long)((Mat.VertexBuffersCount[0] * 56) + (v * 20));
                        r.ReadBytes(12);
                        Vert.lightmapCoords.X = r.ReadSingle();
                        Vert.lightmapCoords.Y = (r.ReadSingle() * -1) + 1;
                        Vert.lightmapCoords.Z = 0;
                    }
                    vertices.Elements.Add(Vert);
                }

                r.Close();
            }
        }
        public class Lightmap : project_bsp.lightmap
        {
            public Lightmap(structure_bsp_group.structure_bsp_lightmap_block LM)
            {
                bitmapIndex.FieldValue = LM.Bitmap.FieldValue;
                foreach (structure_bsp_group.structure_bsp_lightmap_block.structure_bsp_material_block M in LM.Materials.Elements)
                {
                    Material Mat = new Material(M);
                    materials.Elements.Add(Mat);
                }
            }
        }
    }
