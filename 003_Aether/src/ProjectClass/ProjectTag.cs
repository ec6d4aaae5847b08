/*
 * Describes the layout of a project tag as a tree of definitions. The root holds a header string,
 * a scenario reference, five blocks of placed object markers and a block of BSP entries. Each BSP
 * entry nests lightmaps with per-shader materials, portals, fog planes and named markers. Every
 * definition creates its field objects as initializers and registers them with Add in its
 * constructor, in the order written there. Vertex and surface are shared element types, and the
 * Portal and FogPlane classes fill the vertices blocks of portal and fog_plane entries.
 */
using System;
using TagInterfaceV2;
using Aether;
using Aether.TagDefinitions;

namespace Aether.ProjectClass
{
    public class ProjectTag : Definition
    {
        #region Fields

        public TagInterfaceV2.String Header = new TagInterfaceV2.String();
        public TagReference scenarioTag = new TagReference(TagGroups.scen.Tag, false);

        /// <summary>
        /// All five object lists use the same marker element, so scenery, machines, controls, light
        /// fixtures and sound scenery differ only by which block holds them.
        /// </summary>
        public Block sceneryObjects = new Block(new project_object_markers(), 2000);
        public Block machineObjects = new Block(new project_object_markers(), 2000);
        public Block controlObjects = new Block(new project_object_markers(), 2000);
        public Block lightFixtureObjects = new Block(new project_object_markers(), 2000);
        public Block soundSceneryObjects = new Block(new project_object_markers(), 2000);

        public Block bsps = new Block(new project_bsp(), 2000);

        #endregion

        #region Constructors

        /// <summary>
        /// Registers fields in the order header, scenario reference, the five marker blocks, then
        /// BSPs; a new field needs a line here as well as its declaration.
        /// </summary>
        public ProjectTag()
        {
            // Initialize all fields
            this.Add(Header);
            this.Add(scenarioTag);

            this.Add(sceneryObjects);
            this.Add(machineObjects);
            this.Add(controlObjects);
            this.Add(lightFixtureObjects);
            this.Add(soundSceneryObjects);

            this.Add(bsps);
        }
        //---------------------------------------------------------------------

        #endregion

        #region Definitions

        public class vertex : Definition
        {
            #region Constructors

            /// <summary>
            /// Registers position, normal, texture coordinates and lightmap coordinates; FogPlane
            /// and Portal set only position and texture coordinates, leaving normal and lightmap
            /// coordinates as constructed.
            /// </summary>
            public vertex()
            {
                //Vertex
                this.Add(position);
                this.Add(normal);
                this.Add(textureCoords);
                this.Add(lightmapCoords);
            }

            #endregion

            #region Fields

            public RealPoint3D position = new RealPoint3D();
            public RealVector3D normal = new RealVector3D();
            public RealPoint3D textureCoords = new RealPoint3D();
            public RealPoint3D lightmapCoords = new RealPoint3D();

            #endregion

            #region Methods

            /// <summary>
            /// Packs position then normal into a new six-float array in the order X, Y, Z, I, J, K;
            /// for position (1, 2, 3) with normal (0, 0, 1) it returns {1, 2, 3, 0, 0, 1}. Texture
            /// and lightmap coordinates are not included.
            /// </summary>
            public float[] GetPosNorm()
            {
                float[] array = new float[6] { this.position.X, this.position.Y, this.position.Z, this.normal.I, this.normal.J, this.normal.K };

                return array;
            }
            //-----------------------------------------------------------------

            #endregion
        }
        //---------------------------------------------------------------------

        public class surface : Definition
        {
            #region Constructors

            /// <summary>
            /// Holds three unsigned 16-bit values V1, V2 and V3, registered in that order.
            /// </summary>
            public surface()
            {
                //Surface
                this.Add(V1);
                this.Add(V2);
                this.Add(V3);
            }

            #endregion

            #region Fields

            public UShortInteger V1 = new UShortInteger();
            public UShortInteger V2 = new UShortInteger();
            public UShortInteger V3 = new UShortInteger();

            #endregion
        }
        //---------------------------------------------------------------------

        public class project_object_markers : Definition
        {
            #region Constructors

            public project_object_markers()
            {
                // Initialize all fields
                this.Add(objectTag);
                this.Add(position);
                this.Add(rotation);
                // Four bytes of padding follow the rotation; the Pad is added directly and kept in
                // no field, so code cannot reach it by name.
                this.Add(new Pad(4));
            }

            #endregion

            #region Fields

            /// <summary>
            /// References an object-group tag, unlike the root's scenario reference, which targets
            /// the scenario group.
            /// </summary>
            public TagReference objectTag = new TagReference(TagGroups.obje.Tag);

            public RealPoint3D position = new RealPoint3D();
            public RealEulerAngles3D rotation = new RealEulerAngles3D();

            #endregion
        }
        //---------------------------------------------------------------------

        public class project_bsp : Definition
        {
            #region Constructors

            /// <summary>
            /// Registers the BSP reference and lightmap bitmap reference before the four nested
            /// blocks, in this order.
            /// </summary>
            public project_bsp()
            {
                // Initialize all fields
                this.Add(bspFile);
                this.Add(lightmapBitmap);
                this.Add(lightmaps);
                this.Add(portals);
                this.Add(fogPlanes);
                this.Add(bspMarkers);
            }
            //-----------------------------------------------------------------

            #endregion

            #region Fields

            public TagReference bspFile = new TagReference(TagGroups.sbsp.Tag);
            public TagReference lightmapBitmap = new TagReference(TagGroups.bitm.Tag);

            public Block lightmaps = new Block(new lightmap(), 128);
            public Block portals = new Block(new portal(), 512);
            public Block fogPlanes = new Block(new fog_plane(), 32);
            public Block bspMarkers = new Block(new bsp_marker(), 128);
            #endregion

            #region Methods

            /// <summary>
            /// Returns the lightmapBitmap field with no lookup or checks.
            /// </summary>
            public TagReference GetLightmap()
            {
                return lightmapBitmap;
            }
            //-----------------------------------------------------------------

            #endregion

            #region Definitions

            public class lightmap : Definition
            {
                #region Constructors

                public lightmap()
                {
                    //Lightmap
                    this.Add(bitmapIndex);
                    // Two bytes of padding follow the signed 16-bit bitmapIndex and are kept in no
                    // field.
                    this.Add(new Pad(2));
                    this.Add(materials);
                }

                #endregion

                #region Fields

                public ShortInteger bitmapIndex = new ShortInteger();

                public Block materials = new Block(new material(), 2048);

                #endregion

                #region Definitions

                public class material : Definition
                {
                    #region Constructors

                    /// <summary>
                    /// Each material ties one shader reference to its own vertex and surface
                    /// blocks, so geometry is grouped per shader within a lightmap.
                    /// </summary>
                    public material()
                    {
                        //Material
                        this.Add(shader);

                        this.Add(vertices);
                        this.Add(surfaces);
                    }

                    #endregion

                    #region Fields

                    public TagReference shader = new TagReference(TagGroups.shdr.Tag);

                    public Block vertices = new Block(new vertex(), 131072);
                    public Block surfaces = new Block(new surface(), 131072);

                    #endregion
                }
                //-------------------------------------------------------------

                #endregion
            }
            //-----------------------------------------------------------------

            public class bsp_marker : Definition
            {
                #region Constructors

                /// <summary>
                /// Registers name, then rotation, then position; rotation is a quaternion here,
                /// whereas object markers store Euler angles.
                /// </summary>
                public bsp_marker()
                {
                    //BSP Markers
                    //Fields
                    this.Add(Name);
                    this.Add(Rotation);
                    this.Add(Position);
                }

                #endregion

                #region Fields

                public TagInterfaceV2.String Name = new TagInterfaceV2.String();
                public RealQuaternion Rotation = new RealQuaternion();
                public RealPoint3D Position = new RealPoint3D();

                #endregion
            }
            //-----------------------------------------------------------------
            public class portal : Definition
            {
                #region Constructors

                /// <summary>
                /// Same shape as fog_plane, a vertex block and a surface block; the Portal class
                /// fills the vertices with points scaled by 100 and zeroed texture coordinates.
                /// </summary>
                public portal()
                {
                    //Portals
                    this.Add(vertices);
                    this.Add(surfaces);
                }

                #endregion

                #region Fields

                public Block vertices = new Block(new vertex(), 131072);
                public Block surfaces = new Block(new surface(), 131072);

                #endregion
            }
            //-----------------------------------------------------------------
            public class fog_plane : Definition
            {
                #region Constructors

                public fog_plane()
                {
                    //Fog plane
                    this.Add(vertices);
                    this.Add(surfaces);
               }

                #endregion

                #region Fields

                /// <summary>
                /// Fog planes pass 127 as the block's second argument where portals and materials
                /// pass 131072.
                /// </summary>
                public Block vertices = new Block(new vertex(), 127);
                public Block surfaces = new Block(new surface(), 127);

                #endregion
            }
            //-----------------------------------------------------------------
            #endregion
        }
        #endregion
    }
}
