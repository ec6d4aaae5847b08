using TagInterfaceV2;

namespace Aether.TagDefinitions
{
    /// <summary>
    /// The structure BSP tag body (648 bytes). Only the lightmaps bitmap, surfaces, lightmaps with
    /// their materials, cluster portals, fog planes and markers are read; the rest is padding, so
    /// the blocks it covers are expected to be empty.
    /// </summary>
    public class structure_bsp_group : Definition
    {
        public TagReference Lightmaps = new TagReference(TagGroups.bitm.Tag, false);
        public Block Surfaces = new Block(new structure_bsp_surface_block(), 131072);
        public Block LightmapsBlock = new Block(new structure_bsp_lightmap_block(), 128);
        public Block ClusterPortals = new Block(new structure_bsp_cluster_portal_block(), 512);
        public Block FogPlanes = new Block(new structure_bsp_fog_plane_block(), 32);
        public Block Markers = new Block(new structure_bsp_marker_block(), 1024);

        public structure_bsp_group()
        {
            this.Add(Lightmaps);
            // Vehicle floor and ceiling, default lighting, collision materials and BSP, nodes,
            // world bounds, leaves, leaf surfaces.
            this.Add(new Pad(232));
            this.Add(Surfaces);
            this.Add(LightmapsBlock);
            // Lens flares and their markers, clusters, cluster data.
            this.Add(new Pad(68));
            this.Add(ClusterPortals);
            // Breakable surfaces.
            this.Add(new Pad(24));
            this.Add(FogPlanes);
            // Fog regions and palette, weather, pathfinding, sound palettes and data.
            this.Add(new Pad(188));
            this.Add(Markers);
            // Detail objects, runtime decals, leaf map leaves and portals.
            this.Add(new Pad(60));
        }

        /// <summary>
        /// A triangle: three indices into its material's vertices.
        /// </summary>
        public class structure_bsp_surface_block : Definition
        {
            public UShortInteger A = new UShortInteger();
            public UShortInteger B = new UShortInteger();
            public UShortInteger C = new UShortInteger();

            public structure_bsp_surface_block()
            {
                this.Add(A);
                this.Add(B);
                this.Add(C);
            }
        }

        public class structure_bsp_lightmap_block : Definition
        {
            public ShortInteger Bitmap = new ShortInteger();
            public Block Materials = new Block(new structure_bsp_material_block(), 2048);

            public structure_bsp_lightmap_block()
            {
                this.Add(Bitmap);
                this.Add(new Pad(18));
                this.Add(Materials);
            }

            /// <summary>
            /// The shader, its run of surfaces and vertex counts, then the vertex data: all
            /// rendered vertices (56 bytes each) followed by all lightmap vertices (20 bytes each).
            /// </summary>
            public class structure_bsp_material_block : Definition
            {
                public TagReference Shader = new TagReference(TagGroups.shdr.Tag);
                public BlockIndex Surfaces = new BlockIndex(FieldType.Long_Block_Index);
                public LongInteger SurfaceCount = new LongInteger();
                public LongInteger RenderedVerticesCount = new LongInteger();
                public LongInteger LightmapVerticesCount = new LongInteger();
                public Data UncompressedVertices = new Data();
                public Data CompressedVertices = new Data();

                /// <summary>
                /// Rendered vertex count at 0, lightmap vertex count at 1.
                /// </summary>
                public int[] VertexBuffersCount
                {
                    get { return new int[] { RenderedVerticesCount, LightmapVerticesCount }; }
                }

                public structure_bsp_material_block()
                {
                    this.Add(Shader);
                    // Shader permutation, flags.
                    this.Add(new Pad(4));
                    this.Add(Surfaces);
                    this.Add(SurfaceCount);
                    // Centroid, lighting, plane, breakable surface, rendered vertices type.
                    this.Add(new Pad(152));
                    this.Add(RenderedVerticesCount);
                    // Offset, index pointer, lightmap vertices type.
                    this.Add(new Pad(16));
                    this.Add(LightmapVerticesCount);
                    this.Add(new Pad(12));
                    this.Add(UncompressedVertices);
                    this.Add(CompressedVertices);
                }
            }
        }

        public class structure_bsp_cluster_portal_block : Definition
        {
            public Block Vertices = new Block(new structure_bsp_cluster_portal_vertex_block(), 128);

            public structure_bsp_cluster_portal_block()
            {
                // Clusters, plane, centroid, radius, flags.
                this.Add(new Pad(52));
                this.Add(Vertices);
            }

            public class structure_bsp_cluster_portal_vertex_block : Definition
            {
                public RealPoint3D Point = new RealPoint3D();

                public structure_bsp_cluster_portal_vertex_block()
                {
                    this.Add(Point);
                }
            }
        }

        public class structure_bsp_fog_plane_block : Definition
        {
            public Block Vertices = new Block(new structure_bsp_fog_plane_vertex_block(), 4096);

            public structure_bsp_fog_plane_block()
            {
                // Front region, plane.
                this.Add(new Pad(20));
                this.Add(Vertices);
            }

            public class structure_bsp_fog_plane_vertex_block : Definition
            {
                public RealPoint3D Point = new RealPoint3D();

                public structure_bsp_fog_plane_vertex_block()
                {
                    this.Add(Point);
                }
            }
        }

        public class structure_bsp_marker_block : Definition
        {
            public String Name = new String();
            public RealQuaternion Rotation = new RealQuaternion();
            public RealPoint3D Position = new RealPoint3D();

            public structure_bsp_marker_block()
            {
                this.Add(Name);
                this.Add(Rotation);
                this.Add(Position);
            }
        }
    }
}
