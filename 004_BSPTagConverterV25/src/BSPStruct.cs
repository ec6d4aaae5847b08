/*
 * Parses a BSP tag's binary layout into nested structs by walking the file with a running
 * BlockOffset cursor. Fixed header positions give the lightmap bitmap path and the element count
 * of each section. Initialise allocates one array per count, then visits the sections in file
 * order and calls each element's Initialise with the section start and the element's index. Each
 * element seeks to Offset plus index times its fixed BlockSize. Sections that carry strings hold
 * them in a tail after all their fixed blocks, located by a running StringOffset. After each
 * section BlockOffset advances by count times block size plus any tail, so every later section
 * depends on every earlier size being right.
 */
using System;
using System.Windows.Forms;
using TagInterfaceV2;

namespace BSP_Tag_Converter_V2_5
{
    /// <summary>
    /// A value type: Initialise mutates this instance, so it must be called on a variable (as
    /// LoadBSP does); a call on a copy would leave the original unfilled.
    /// </summary>
    struct BSPStruct
    {

        /// <summary>
        /// Path read at the initial BlockOffset of 712, with its length taken from header offset
        /// 72.
        /// </summary>
        public string LightmapsBitmap;
        /// <summary>
        /// Cursor for the start of the next section; after Initialise it holds the position just
        /// past the marker blocks.
        /// </summary>
        public int BlockOffset;
        /// <summary>
        /// Running byte count into the current section's trailing data; reset to 0 before each
        /// string-bearing section, and again for each lightmap and each cluster.
        /// </summary>
        public int StringOffset;
        /// <summary>
        /// Element counts read from fixed header positions; each one sizes the matching public
        /// array below.
        /// </summary>
        private int CollisionMaterialsCount;
        private int CollisionBSPCount;
        private int NodesCount;
        private int LeavesCount;
        private int LeafSurfacesCount;
        private int SurfacesCount;
        private int LightmapsCount;
        private int LensFlaresCount;
        private int LensFlareMarkerscount;
        private int ClustersCount;
        private int ClusterPortalsCount;
        private int BreakableSurfacesCount;
        private int FogPlanesCount;
        private int FogPaletteCount;
        private int FogRegionsCount;
        private int WeatherPaletteCount;
        private int WeatherPolyhedraCount;
        private int PathfindingSurfacesCount;
        private int PathfindingEdgesCount;
        private int BackgroundSoundPaletteCount;
        private int SoundEnvironmentPaletteCount;
        private int MarkersCount;
        /// <summary>
        /// A byte length, not a count: it is added whole to BlockOffset after all per-cluster data.
        /// </summary>
        private int ClusterData;
        /// <summary>
        /// A byte length added to BlockOffset after the sound environment palette, just before the
        /// markers.
        /// </summary>
        private int SoundEnvironmentData;

        /// <summary>
        /// Array elements are variables, so calling Initialise on an element such as
        /// Collision_Mats[i] fills that slot in place; sections that are only skipped keep default
        /// elements.
        /// </summary>
        public CollisionMaterials[] Collision_Mats;
        public CollisionBSP[] Collision_BSP;
        public Nodes[] _Nodes;
        public Leaves[] _Leaves;
        public LeafSurfaces[] Leaf_Surfaces;
        public Surfaces[] _Surfaces;
        public Lightmaps[] _Lightmaps;
        public LensFlares[] Lens_Flares;
        public LensFlareMarkers[] Lens_Flare_Markers;
        public Clusters[] _Clusters;
        public ClusterPortals[] Cluster_Portals;
        public BreakableSurfaces[] Breakable_Surfaces;
        public FogPlanes[] Fog_Planes;
        public FogPalette[] Fog_Palette;
        public FogRegions[] Fog_Regions;
        public WeatherPalette[] Weather_Palette;
        public WeatherPolyhedra[] Weather_Polyhedra;
        public PathfindingSurfaces[] Pathfinding_Surfaces;
        public PathfindingEdges[] Pathfinding_Edges;
        public BackgroundSoundPalette[] Background_Sound_Palette;
        public SoundEnvironmentPalette[] Sound_Environment_Palette;
        public Markers[] _Markers;

        /// <summary>
        /// Shows a ProgressForm whose bar steps by one per element, then runs the parse; exceptions
        /// from the parse still reach LoadBSP after the form is disposed.
        /// </summary>
        public void Initialise(EndianReader EReader)
        {
            //build a progress form
            ProgressForm ProgForm = new ProgressForm();
            ProgForm.CurrentProgBar.Step = 1;
            ProgForm.Show();
            // The progress form closes once the sections are read, or once one fails to read.
            try { Initialise(EReader, ProgForm); }
            finally { ProgForm.Dispose(); }
        }

        /// <summary>
        /// Single pass over the file: the sections below must stay in file order, because each
        /// section's start is derived from the end of the one before it.
        /// </summary>
        private void Initialise(EndianReader EReader, ProgressForm ProgForm)
        {
            //set header stuff first for reading lightmaps bitmap string
            this.BlockOffset = 712;
            // Header offset 72 holds the length of the bitmap path, which is read at the initial
            // BlockOffset of 712.
            EReader.Position = 72;
            int LBmapSize = EReader.ReadInt32();
            EReader.Position = this.BlockOffset;
            this.LightmapsBitmap = EReader.ReadASCIIString(LBmapSize);

            // A non-empty string takes its length plus one extra byte, and an empty string takes
            // none; for example, length 30 moves BlockOffset from 712 to 743.
            if (LBmapSize > 0)
            {
                this.BlockOffset += (LBmapSize + 1);
            }

            // These two values are byte sizes that are added directly to BlockOffset later, not
            // element counts.
            EReader.Position = 384;
            this.ClusterData = EReader.ReadInt32();

            EReader.Position = 596;
            this.SoundEnvironmentData = EReader.ReadInt32();


            //now init structs
            //get sizes
            EReader.BaseStream.Position = 228;
            this.CollisionMaterialsCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 240;
            this.CollisionBSPCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 252;
            this.NodesCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 288;
            this.LeavesCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 300;
            this.LeafSurfacesCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 312;
            this.SurfacesCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 324;
            this.LightmapsCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 348;
            this.LensFlaresCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 360;
            this.LensFlareMarkerscount = EReader.ReadInt32();

            EReader.BaseStream.Position = 372;
            this.ClustersCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 404;
            this.ClusterPortalsCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 428;
            this.BreakableSurfacesCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 440;
            this.FogPlanesCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 452;
            this.FogRegionsCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 464;
            this.FogPaletteCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 500;
            this.WeatherPaletteCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 512;
            this.WeatherPolyhedraCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 548;
            this.PathfindingSurfacesCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 560;
            this.PathfindingEdgesCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 572;
            this.BackgroundSoundPaletteCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 584;
            this.SoundEnvironmentPaletteCount = EReader.ReadInt32();

            EReader.BaseStream.Position = 640;
            this.MarkersCount = EReader.ReadInt32();

            //initialise all arrays
            this.Collision_Mats = new CollisionMaterials[this.CollisionMaterialsCount];
            this.Collision_BSP = new CollisionBSP[this.CollisionBSPCount];
            this._Nodes = new Nodes[this.NodesCount];
            this._Leaves = new Leaves[this.LeavesCount];
            this.Leaf_Surfaces = new LeafSurfaces[this.LeafSurfacesCount];
            this._Surfaces = new Surfaces[this.SurfacesCount];
            this._Lightmaps = new Lightmaps[this.LightmapsCount];
            this.Lens_Flares = new LensFlares[this.LensFlaresCount];
            this.Lens_Flare_Markers = new LensFlareMarkers[this.LensFlareMarkerscount];
            this._Clusters = new Clusters[this.ClustersCount];
            this.Cluster_Portals = new ClusterPortals[this.ClusterPortalsCount];
            this.Breakable_Surfaces = new BreakableSurfaces[this.BreakableSurfacesCount];
            this.Fog_Planes = new FogPlanes[this.FogPlanesCount];
            this.Fog_Palette = new FogPalette[this.FogPaletteCount];
            this.Fog_Regions = new FogRegions[this.FogRegionsCount];
            this.Weather_Palette = new WeatherPalette[this.WeatherPaletteCount];
            this.Weather_Polyhedra = new WeatherPolyhedra[this.WeatherPolyhedraCount];
            this.Pathfinding_Surfaces = new PathfindingSurfaces[this.PathfindingSurfacesCount];
            this.Pathfinding_Edges = new PathfindingEdges[this.PathfindingEdgesCount];
            this.Background_Sound_Palette = new BackgroundSoundPalette[this.BackgroundSoundPaletteCount];
            this.Sound_Environment_Palette = new SoundEnvironmentPalette[this.SoundEnvironmentPaletteCount];
            this._Markers = new Markers[this.MarkersCount];

            //go through arrays in order in tag
            //collision materials first
            ProgForm.LoadingLbl.Text = "Loading: Collision Materials";
            // Each progress phase sets Maximum to the element count and restarts at 0, and
            // PerformStep then advances by the Step of 1.
            ProgForm.CurrentProgBar.Maximum = this.Collision_Mats.Length;
            ProgForm.CurrentProgBar.Value = 0;

            this.StringOffset = 0;

            // Materials are 20-byte blocks followed by a tail of shader names. Each element reads
            // its name at the tail start plus StringOffset, so StringOffset must advance after
            // each read. For example, names of length 10 and 0 give offsets 0 and 11, and the
            // section ends 40 + 11 bytes after it began.
            for (int i = 0; i < this.Collision_Mats.Length; i++)
            {
                Application.DoEvents();
                ProgForm.CurrentProgBar.PerformStep();
                this.Collision_Mats[i].Initialise(EReader, this.BlockOffset, i, this.StringOffset, this.Collision_Mats.Length);

                if (this.Collision_Mats[i].Shader.Length > 0)
                {
                    this.StringOffset += (this.Collision_Mats[i].Shader.Length + 1);
                }


            }
            this.BlockOffset += (this.Collision_Mats.Length * 20) + this.StringOffset;

            //collision bsp
            for (int i = 0; i < this.Collision_BSP.Length; i++)
            {
                Application.DoEvents();
                ProgForm.CurrentProgBar.PerformStep();
                this.Collision_BSP[i].Initialise(EReader, this.BlockOffset, i);
            }
            this.BlockOffset += this.Collision_BSP.Length * 96;

            //setup transfer variable
            for (int i = 0; i < this.Collision_BSP.Length; i++)
            {
                this.BlockOffset += (this.Collision_BSP[i].BSP3DNodes.Length * 12);
                this.BlockOffset += (this.Collision_BSP[i].Planes.Length * 16);
                this.BlockOffset += (this.Collision_BSP[i].Leaves.Length * 8);
                this.BlockOffset += (this.Collision_BSP[i].BSP2DRefs.Length * 8);
                this.BlockOffset += (this.Collision_BSP[i].BSP2DNodes.Length * 20);
                this.BlockOffset += (this.Collision_BSP[i].Surfaces.Length * 12);
                this.BlockOffset += (this.Collision_BSP[i].Edges.Length * 24);
                this.BlockOffset += (this.Collision_BSP[i].Vertices.Length * 16);
            }

            // Nodes, leaves and leaf surfaces are skipped unread, at 6, 16 and 8 bytes each.
            this.BlockOffset += this._Nodes.Length * 6;
            this.BlockOffset += this._Leaves.Length * 16;
            this.BlockOffset += this.Leaf_Surfaces.Length * 8;

            ProgForm.LoadingLbl.Text = "Loading: Surfaces";
            ProgForm.CurrentProgBar.Maximum = this._Surfaces.Length;
            ProgForm.CurrentProgBar.Value = 0;

            //Surfaces
            for (int i = 0; i < this._Surfaces.Length; i++)
            {
                Application.DoEvents();
                ProgForm.CurrentProgBar.PerformStep();
                this._Surfaces[i].Initialise(EReader, this.BlockOffset, i);
            }
            this.BlockOffset += this._Surfaces.Length * 6;

            ProgForm.LoadingLbl.Text = "Loading: Lightmaps";
            ProgForm.CurrentProgBar.Maximum = this._Lightmaps.Length;
            ProgForm.CurrentProgBar.Value = 0;

            //Lightmaps
            for (int i = 0; i < this._Lightmaps.Length; i++)
            {
                Application.DoEvents();
                ProgForm.CurrentProgBar.PerformStep();
                this._Lightmaps[i].Initialise(EReader, this.BlockOffset, i);
            }
            this.BlockOffset += this._Lightmaps.Length * 32;

            //setup transfer
            ProgForm.LoadingLbl.Text = "Loading: Lightmaps - Materials";
            ProgForm.CurrentProgBar.Maximum = this._Lightmaps.Length;
            ProgForm.CurrentProgBar.Value = 0;

            // Each lightmap's materials come after all of the lightmap blocks, one lightmap after
            // another. They are 256-byte blocks followed by a tail that holds each shader name
            // plus one byte and each material's UncompressedVerts and CompressedVerts bytes. Here
            // the extra byte is added even when a name is empty. For example, names of length 5
            // and 7 with vertex sizes 100+0 and 200+50 give tail offsets 0 and 106, a 364-byte
            // tail, and an advance of 512 + 364.
            for (int i = 0; i < this._Lightmaps.Length; i++)
            {
                Application.DoEvents();
                ProgForm.CurrentProgBar.PerformStep();
                this.StringOffset = 0;
                for (int ii = 0; ii < this._Lightmaps[i].Materials.Length; ii++)
                {
                    this._Lightmaps[i].Materials[ii].Initialise(EReader, this.BlockOffset, ii, this.StringOffset, this._Lightmaps[i].Materials.Length);
                    this.StringOffset += (this._Lightmaps[i].Materials[ii].Shader.Length + 1);
                    this.StringOffset += this._Lightmaps[i].Materials[ii].UncompressedVerts;
                    this.StringOffset += this._Lightmaps[i].Materials[ii].CompressedVerts;
                }
                this.BlockOffset += this._Lightmaps[i].Materials.Length * 256 + this.StringOffset;
            }

            //Lens Flares
            ProgForm.LoadingLbl.Text = "Loading: Lens Flares";
            ProgForm.CurrentProgBar.Maximum = this.Lens_Flares.Length;
            ProgForm.CurrentProgBar.Value = 0;

            this.StringOffset = 0;

            // Lens flares are 16-byte blocks with a tail of names; one byte is added per name even
            // when it is empty.
            for (int i = 0; i < this.Lens_Flares.Length; i++)
            {
                Application.DoEvents();
                ProgForm.CurrentProgBar.PerformStep();
                this.Lens_Flares[i].Initialise(EReader, this.BlockOffset, i, this.StringOffset, this.Lens_Flares.Length);
                this.StringOffset += (this.Lens_Flares[i].LensFlare.Length + 1);
            }
            this.BlockOffset += (this.Lens_Flares.Length * 16) + this.StringOffset;


            ProgForm.LoadingLbl.Text = "Loading: Lens Flare Markers";
            ProgForm.CurrentProgBar.Maximum = this.Lens_Flare_Markers.Length;
            ProgForm.CurrentProgBar.Value = 0;

            // Lens flare markers are 16 bytes each and have no tail.
            for (int i = 0; i < this.Lens_Flare_Markers.Length; i++)
            {
                Application.DoEvents();
                ProgForm.CurrentProgBar.PerformStep();
                this.Lens_Flare_Markers[i].Initialise(EReader, this.BlockOffset, i);
            }
            this.BlockOffset += this.Lens_Flare_Markers.Length * 16;

            // Clusters are 104-byte blocks; they and their nested data are read without progress
            // updates.
            for (int i = 0; i < this._Clusters.Length; i++)
            {
                this._Clusters[i].Initialise(EReader, this.BlockOffset, i);
            }
            this.BlockOffset += this._Clusters.Length * 104;
            this.StringOffset = 0;

            //setup transfer variable
            for (int i = 0; i < this._Clusters.Length; i++)
            {
                this.BlockOffset += this._Clusters[i].Predicted_Resources.Length * 8;
                this.StringOffset = 0;
                // Here StringOffset counts only the sub-cluster index bytes that follow this
                // cluster's 36-byte blocks, so that they can be skipped.
                for (int ii = 0; ii < this._Clusters[i].Sub_Clusters.Length; ii++)
                {
                    this._Clusters[i].Sub_Clusters[ii].Initialise(EReader, this.BlockOffset, ii);
                    this.StringOffset += this._Clusters[i].Sub_Clusters[ii].Surface_Indices.Length * 4;

                }
                this.BlockOffset += this._Clusters[i].Sub_Clusters.Length * 36 + this.StringOffset;
                this.BlockOffset += this._Clusters[i].Surface_Indicies.Length * 4;
                this.StringOffset = 0;

                // Mirrors read their shader name from the tail the way collision materials do, and
                // the tail also holds each mirror's 12-byte vertices. For example, names of length
                // 8 and 0 with 4 and 3 vertices give offsets 0 and 57 and a 93-byte tail after 128
                // bytes of blocks.
                for (int ii = 0; ii < this._Clusters[i]._Mirrors.Length; ii++)
                {
                    this._Clusters[i]._Mirrors[ii].Initialise(EReader, this.BlockOffset, ii, this.StringOffset, this._Clusters[i]._Mirrors.Length);

                    if (this._Clusters[i]._Mirrors[ii].Shader.Length > 0)
                    {
                        this.StringOffset += (this._Clusters[i]._Mirrors[ii].Shader.Length + 1);
                    }

                    this.StringOffset += (this._Clusters[i]._Mirrors[ii].Verticies.Length * 12);
                }
                this.BlockOffset += (this._Clusters[i]._Mirrors.Length * 64) + this.StringOffset;
                this.BlockOffset += (this._Clusters[i]._Portals.Length * 2);
            }
            this.BlockOffset += this.ClusterData;

            //Cluster Portals
            for (int i = 0; i < this.Cluster_Portals.Length; i++)
            {
                this.Cluster_Portals[i].Initialise(EReader, this.BlockOffset, i);
            }
            this.BlockOffset += this.Cluster_Portals.Length * 64;
            //setup transfer
            ProgForm.LoadingLbl.Text = "Loading: Cluster Portals";
            ProgForm.CurrentProgBar.Maximum = this.Cluster_Portals.Length;
            ProgForm.CurrentProgBar.Value = 0;
            for (int i = 0; i < this.Cluster_Portals.Length; i++)
            {
                Application.DoEvents();
                ProgForm.CurrentProgBar.PerformStep();
                for (int ii = 0; ii < this.Cluster_Portals[i].Vertices.Length; ii++)
                {
                    this.Cluster_Portals[i].Vertices[ii].Initialise(EReader, this.BlockOffset, ii);
                }
                this.BlockOffset += this.Cluster_Portals[i].Vertices.Length * 12;
            }
            // Breakable surfaces are skipped unread at 48 bytes each.
            this.BlockOffset += this.Breakable_Surfaces.Length * 48;

            //Fog Planes            
            for (int i = 0; i < this.Fog_Planes.Length; i++)
            {
                this.Fog_Planes[i].Initialise(EReader, this.BlockOffset, i);
            }
            this.BlockOffset += this.Fog_Planes.Length * 32;
            //setup transfer
            ProgForm.LoadingLbl.Text = "Loading: Fog Planes";
            ProgForm.CurrentProgBar.Maximum = this.Fog_Planes.Length;
            ProgForm.CurrentProgBar.Value = 0;
            for (int i = 0; i < this.Fog_Planes.Length; i++)
            {
                Application.DoEvents();
                ProgForm.CurrentProgBar.PerformStep();
                for (int ii = 0; ii < this.Fog_Planes[i].Vertices.Length; ii++)
                {
                    this.Fog_Planes[i].Vertices[ii].Initialise(EReader, this.BlockOffset, ii);
                }
                this.BlockOffset += (this.Fog_Planes[i].Vertices.Length * 12);
            }
            // Fog regions come before the fog palette in the file and are skipped unread at 40
            // bytes each.
            this.BlockOffset += (this.Fog_Regions.Length * 40);
            this.StringOffset = 0;

            //Fog Palette
            for (int i = 0; i < this.Fog_Palette.Length; i++)
            {
                this.Fog_Palette[i].Initialise(EReader, this.BlockOffset, i, this.StringOffset, this.Fog_Palette.Length);
                if (this.Fog_Palette[i].Fog.Length > 0)
                {
                    this.StringOffset += (this.Fog_Palette[i].Fog.Length + 1);
                }
            }
            this.BlockOffset += (this.Fog_Palette.Length * 136) + this.StringOffset;
            this.StringOffset = 0;


            //Weather Palette
            for (int i = 0; i < this.Weather_Palette.Length; i++)
            {
                this.Weather_Palette[i].Initialise(EReader, this.BlockOffset, i, this.StringOffset, this.Weather_Palette.Length);
                if (this.Weather_Palette[i].ParticleSystem.Length > 0)
                {
                    this.StringOffset += (this.Weather_Palette[i].ParticleSystem.Length + 1);
                }

                if (this.Weather_Palette[i].Wind.Length > 0)
                {
                    this.StringOffset += (this.Weather_Palette[i].Wind.Length + 1);
                }
            }
            this.BlockOffset += (this.Weather_Palette.Length * 240) + this.StringOffset;

            //Weather Polyhedra            
            for (int i = 0; i < this.Weather_Polyhedra.Length; i++)
            {
                this.Weather_Polyhedra[i].Initialise(EReader, this.BlockOffset, i);
            }
            this.BlockOffset += (this.Weather_Polyhedra.Length * 32);
            //setup transfer
            for (int i = 0; i < this.Weather_Polyhedra.Length; i++)
            {
                this.BlockOffset += (this.Weather_Polyhedra[i].Planes.Length * 16);
            }

            //Pathfinding Surfaces
            for (int i = 0; i < this.Pathfinding_Surfaces.Length; i++)
            {
                this.Pathfinding_Surfaces[i].Initialise(EReader, this.BlockOffset, i);
            }
            //Pathfinding edges uh.. skip
            this.BlockOffset += this.Pathfinding_Surfaces.Length;
            this.BlockOffset += this.Pathfinding_Edges.Length;
            this.StringOffset = 0;

            //Background Sound Palette
            for (int i = 0; i < this.Background_Sound_Palette.Length; i++)
            {
                this.Background_Sound_Palette[i].Initialise(EReader, this.BlockOffset, i, this.StringOffset, this.Background_Sound_Palette.Length);
                if (this.Background_Sound_Palette[i].BackSound.Length > 0)
                {
                    this.StringOffset += this.Background_Sound_Palette[i].BackSound.Length + 1;
                }
            }
            this.BlockOffset += this.Background_Sound_Palette.Length * 116 + this.StringOffset;
            this.StringOffset = 0;

            //Sound Enviroment Pallete
            for (int i = 0; i < this.Sound_Environment_Palette.Length; i++)
            {
                this.Sound_Environment_Palette[i].Initialise(EReader, this.BlockOffset, i, this.StringOffset, this.Sound_Environment_Palette.Length);
                if (this.Sound_Environment_Palette[i].SoundEnvironment.Length > 0)
                {
                    this.StringOffset += this.Sound_Environment_Palette[i].SoundEnvironment.Length + 1;
                }
            }

            this.BlockOffset += (this.Sound_Environment_Palette.Length * 80) + this.StringOffset;
            this.BlockOffset += this.SoundEnvironmentData;

            //Markers
            ProgForm.LoadingLbl.Text = "Loading: Markers";
            ProgForm.CurrentProgBar.Maximum = this._Markers.Length;
            ProgForm.CurrentProgBar.Value = 0;

            // Markers are 60-byte blocks and form the last section read; BlockOffset ends just
            // past them.
            for (int i = 0; i < this._Markers.Length; i++)
            {
                Application.DoEvents();
                ProgForm.CurrentProgBar.PerformStep();
                this._Markers[i].Initialise(EReader, this.BlockOffset, i);
            }
            this.BlockOffset += (this._Markers.Length * 60);
        }
    }

    /// <summary>
    /// A 20-byte collision material block: a four-character type at +0, a name length at +8, and
    /// the shader name in the tail after all BlockCount blocks.
    /// </summary>
    struct CollisionMaterials
    {

        public int BlockSize;
        public int StringLength;
        public string ShaderType;
        public string Shader;

        /// <summary>
        /// For example, Offset 1000, BlockNumber 2, BlockCount 3 and StringOff 11 read the type at
        /// 1040, the length at 1048 and the name at 1071.
        /// </summary>
        public void Initialise(EndianReader EReader, int Offset, int BlockNumber, int StringOff, int BlockCount)
        {
            this.BlockSize = 20;
            EReader.Position = (BlockNumber * this.BlockSize) + Offset;
            this.ShaderType = EReader.ReadASCIIString(4);
            EReader.Position = (BlockNumber * this.BlockSize) + Offset + 8;
            this.StringLength = EReader.ReadInt32();
            EReader.Position = (BlockCount * this.BlockSize) + Offset + StringOff;
            this.Shader = EReader.ReadASCIIString(this.StringLength);
        }
    }

    /// <summary>
    /// A 96-byte collision BSP block holding eight counts, 12 bytes apart from +0 to +84.
    /// </summary>
    struct CollisionBSP
    {
        public int BlockSize;
        public int BSP3DNodesCount;
        public int PlanesCount;
        public int LeavesCount;
        public int BSP2DRefsCount;
        public int BSP2DNodesCount;
        public int SurfacesCount;
        public int EdgesCount;
        public int VerticesCount;
        public CollisionBSP_BSP3DNodes[] BSP3DNodes;
        public CollisionBSP_Planes[] Planes;
        public CollisionBSP_Leaves[] Leaves;
        public CollisionBSP_BSP2DRefs[] BSP2DRefs;
        public CollisionBSP_BSP2DNodes[] BSP2DNodes;
        public CollisionBSP_Surfaces[] Surfaces;
        public CollisionBSP_Edges[] Edges;
        public CollisionBSP_Verts[] Vertices;


        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            this.BlockSize = 96;
            EReader.Position = (this.BlockSize * BlockNumber) + Offset;
            this.BSP3DNodesCount = EReader.ReadInt32();
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 12;
            this.PlanesCount = EReader.ReadInt32();
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 24;
            this.LeavesCount = EReader.ReadInt32();
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 36;
            this.BSP2DRefsCount = EReader.ReadInt32();
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 48;
            this.BSP2DNodesCount = EReader.ReadInt32();
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 60;
            this.SurfacesCount = EReader.ReadInt32();
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 72;
            this.EdgesCount = EReader.ReadInt32();
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 84;
            this.VerticesCount = EReader.ReadInt32();

            // Only the lengths of these arrays are used; BSPStruct skips the child data by
            // multiplying them by fixed sizes.
            this.BSP3DNodes = new CollisionBSP_BSP3DNodes[this.BSP3DNodesCount];
            this.Planes = new CollisionBSP_Planes[this.PlanesCount];
            this.Leaves = new CollisionBSP_Leaves[this.LeavesCount];
            this.BSP2DRefs = new CollisionBSP_BSP2DRefs[this.BSP2DRefsCount];
            this.BSP2DNodes = new CollisionBSP_BSP2DNodes[this.BSP2DNodesCount];
            this.Surfaces = new CollisionBSP_Surfaces[this.SurfacesCount];
            this.Edges = new CollisionBSP_Edges[this.EdgesCount];
            this.Vertices = new CollisionBSP_Verts[this.VerticesCount];
        }
    }

    /// <summary>
    /// A 12-byte 3D node made of three consecutive Int32 values read after one seek.
    /// </summary>
    struct CollisionBSP_BSP3DNodes
    {
        public int BlockSize;
        public int Plane;
        public int BackChild;
        public int FrontChild;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            this.BlockSize = 12;
            EReader.Position = (this.BlockSize * BlockNumber) + Offset;

            this.Plane = EReader.ReadInt32();
            this.BackChild = EReader.ReadInt32();
            this.FrontChild = EReader.ReadInt32();
        }
    }

    /// <summary>
    /// A 16-byte plane of four floats, each passed through ByteSwap.SwapFloat after it is read.
    /// </summary>
    struct CollisionBSP_Planes
    {
        private int BlockSize;
        public float i;
        public float j;
        public float k;
        public float d;


        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            this.BlockSize = 16;
            EReader.Position = (BlockNumber * this.BlockSize) + Offset;
            this.i = EReader.ReadSingle();
            this.j = EReader.ReadSingle();
            this.k = EReader.ReadSingle();
            this.d = EReader.ReadSingle();

            TagInterfaceV2.ByteSwap.SwapFloat(ref this.i);
            TagInterfaceV2.ByteSwap.SwapFloat(ref this.j);
            TagInterfaceV2.ByteSwap.SwapFloat(ref this.k);
            TagInterfaceV2.ByteSwap.SwapFloat(ref this.d);
        }
    }

    /// <summary>
    /// An 8-byte leaf: two Int16 values, then an Int32; any nonzero first value becomes true.
    /// </summary>
    struct CollisionBSP_Leaves
    {
        public int BlockSize;
        public bool ContainsDoubleSided;
        public int BSP2DRefCount;
        public int FirstBSP2DRef;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            this.BlockSize = 8;
            EReader.Position = (this.BlockSize * BlockNumber) + Offset;

            this.ContainsDoubleSided = Convert.ToBoolean(EReader.ReadInt16());
            this.BSP2DRefCount = EReader.ReadInt16();
            this.FirstBSP2DRef = EReader.ReadInt32();
        }
    }

    /// <summary>
    /// An 8-byte reference made of two consecutive Int32 values.
    /// </summary>
    struct CollisionBSP_BSP2DRefs
    {
        public int BlockSize;
        public int Plane;
        public int BSP2DNode;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            this.BlockSize = 8;
            EReader.Position = (this.BlockSize * BlockNumber) + Offset;
            this.Plane = EReader.ReadInt32();
            this.BSP2DNode = EReader.ReadInt32();
        }
    }
}
