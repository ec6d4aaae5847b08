using System;
using System.Windows.Forms;
using TagInterfaceV2;

namespace BSP_Tag_Converter_V2_5
{
    /// <summary>
    /// A plane held as four floats: i, j, k and d.
    /// </summary>
    internal struct WeatherPolyhedra_Planes
    {
        public float i;
        public float j;
        public float k;
        public float d;
    }

    /// <summary>
    /// Wraps a single surface index as a struct.
    /// </summary>
    internal struct Clusters_SurfaceIndices
    {
        public int Index;
    }

    internal struct Clusters_SubClusters_SurfaceIndices
    {
        public int Index;
    }

    /// <summary>
    /// A 12-byte point; cluster portals and fog planes keep their outlines in the same form.
    /// </summary>
    internal struct Clusters_Mirrors_Verts
    {
        public float x;
        public float y;
        public float z;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            EReader.Position = (BlockNumber * 12) + Offset;
            this.x = EReader.ReadSingle();
            this.y = EReader.ReadSingle();
            this.z = EReader.ReadSingle();
        }
    }

    static class TagNames
    {
        /// <summary>
        /// Reads a tag reference's name: its length sits at LengthAt in the record, the name
        /// itself at NameAt, after all the section's records.
        /// </summary>
        public static string Read(EndianReader EReader, int LengthAt, int NameAt)
        {
            EReader.Position = LengthAt;
            int StringLength = EReader.ReadInt32();
            EReader.Position = NameAt;
            return EReader.ReadASCIIString(StringLength);
        }
    }

    // Sections that are only skipped: their records are counted, never read.
    struct Nodes { }
    struct Leaves { }
    struct LeafSurfaces { }
    struct BreakableSurfaces { }
    struct FogRegions { }
    struct PathfindingEdges { }
    struct CollisionBSP_BSP2DNodes { }
    struct CollisionBSP_Surfaces { }
    struct CollisionBSP_Edges { }
    struct CollisionBSP_Verts { }
    struct Clusters_PredictedResources { }

    /// <summary>
    /// Six bytes: the three int16 vertex indices of one triangle, zero-based within its material.
    /// </summary>
    struct Surfaces
    {
        public int BlockSize;
        public short a1;
        public short a2;
        public short a3;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            this.BlockSize = 6;
            EReader.Position = (this.BlockSize * BlockNumber) + Offset;
            this.a1 = EReader.ReadInt16();
            this.a2 = EReader.ReadInt16();
            this.a3 = EReader.ReadInt16();
        }
    }

    /// <summary>
    /// A 32-byte record whose materials count sits at +20.
    /// </summary>
    struct Lightmaps
    {
        public int BlockSize;
        public LightMaps_Materials[] Materials;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            this.BlockSize = 32;
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 20;
            this.Materials = new LightMaps_Materials[EReader.ReadInt32()];
        }
    }

    /// <summary>
    /// A 256-byte record: shader reference (type at +0, name length at +8), first surface and
    /// surface count at +20 and +24, vertex count at +180, and the byte sizes of the uncompressed
    /// and compressed vertex data at +216 and +236. After all BlockCount records, each material
    /// in turn has its name, one terminator byte, then its uncompressed and compressed vertices.
    /// </summary>
    struct LightMaps_Materials
    {
        public int BlockSize;
        public int StringLength;
        public string ShaderType;
        public string Shader;
        public int SurfaceStartIndex;
        public int SurfaceCount;
        public int UncompressedVerts;
        public int CompressedVerts;
        public LightMaps_Materials_Verts[] RawVertices;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber, int StringOff, int BlockCount)
        {
            this.BlockSize = 256;
            EReader.Position = (BlockNumber * this.BlockSize) + Offset;
            this.ShaderType = EReader.ReadASCIIString(4);
            EReader.Position = (BlockNumber * this.BlockSize) + Offset + 8;
            this.StringLength = EReader.ReadInt32();
            EReader.Position = (BlockNumber * this.BlockSize) + Offset + 20;
            this.SurfaceStartIndex = EReader.ReadInt32();
            this.SurfaceCount = EReader.ReadInt32();
            EReader.Position = (BlockNumber * this.BlockSize) + Offset + 180;
            this.RawVertices = new LightMaps_Materials_Verts[EReader.ReadInt32()];
            EReader.Position = (BlockNumber * this.BlockSize) + Offset + 216;
            this.UncompressedVerts = EReader.ReadInt32();
            EReader.Position = (BlockNumber * this.BlockSize) + Offset + 236;
            this.CompressedVerts = EReader.ReadInt32();
            EReader.Position = (BlockCount * this.BlockSize) + Offset + StringOff;
            this.Shader = EReader.ReadASCIIString(this.StringLength);

            for (int i = 0; i < this.RawVertices.Length; i++)
            {
                this.RawVertices[i].Initialise(EReader, (BlockCount * this.BlockSize) + Offset + StringOff + this.StringLength + 1, i);
            }
        }
    }

    /// <summary>
    /// A 56-byte uncompressed vertex: position, normal, binormal, tangent, then U and V.
    /// </summary>
    struct LightMaps_Materials_Verts
    {
        public float x;
        public float y;
        public float z;
        public float NormX;
        public float NormY;
        public float NormZ;
        public float U;
        public float V;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            EReader.Position = (BlockNumber * 56) + Offset;
            this.x = EReader.ReadSingle();
            this.y = EReader.ReadSingle();
            this.z = EReader.ReadSingle();
            this.NormX = EReader.ReadSingle();
            this.NormY = EReader.ReadSingle();
            this.NormZ = EReader.ReadSingle();
            EReader.Position = (BlockNumber * 56) + Offset + 48;
            this.U = EReader.ReadSingle();
            this.V = EReader.ReadSingle();
        }
    }

    /// <summary>
    /// A 16-byte lens flare reference, name length at +8; the names follow all the records.
    /// </summary>
    struct LensFlares
    {
        public int BlockSize;
        public string LensFlare;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber, int StringOff, int BlockCount)
        {
            this.BlockSize = 16;
            this.LensFlare = TagNames.Read(EReader, (this.BlockSize * BlockNumber) + Offset + 8, (BlockCount * this.BlockSize) + Offset + StringOff);
        }
    }

    /// <summary>
    /// Sixteen bytes: position x, y, z, a three-byte direction, then the lens flare index byte.
    /// </summary>
    struct LensFlareMarkers
    {
        public int BlockSize;
        public float x;
        public float y;
        public float z;
        public byte LensFlareIndex;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            this.BlockSize = 16;
            EReader.Position = (this.BlockSize * BlockNumber) + Offset;
            this.x = EReader.ReadSingle();
            this.y = EReader.ReadSingle();
            this.z = EReader.ReadSingle();
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 15;
            this.LensFlareIndex = EReader.ReadByte();
        }
    }

    /// <summary>
    /// A 104-byte record holding the counts of its predicted resources (+40), sub-clusters (+52),
    /// surface indices (+68), mirrors (+80) and portals (+92).
    /// </summary>
    struct Clusters
    {
        public int BlockSize;
        public Clusters_PredictedResources[] Predicted_Resources;
        public Clusters_SubClusters[] Sub_Clusters;
        public Clusters_SurfaceIndices[] Surface_Indicies;
        public Clusters_Mirrors[] _Mirrors;
        public short[] _Portals;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            this.BlockSize = 104;
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 40;
            this.Predicted_Resources = new Clusters_PredictedResources[EReader.ReadInt32()];
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 52;
            this.Sub_Clusters = new Clusters_SubClusters[EReader.ReadInt32()];
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 68;
            this.Surface_Indicies = new Clusters_SurfaceIndices[EReader.ReadInt32()];
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 80;
            this._Mirrors = new Clusters_Mirrors[EReader.ReadInt32()];
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 92;
            this._Portals = new short[EReader.ReadInt32()];
        }
    }

    /// <summary>
    /// A 36-byte record: bounds, then its surface index count at +24.
    /// </summary>
    struct Clusters_SubClusters
    {
        public int BlockSize;
        public Clusters_SubClusters_SurfaceIndices[] Surface_Indices;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            this.BlockSize = 36;
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 24;
            this.Surface_Indices = new Clusters_SubClusters_SurfaceIndices[EReader.ReadInt32()];
        }
    }

    /// <summary>
    /// A 64-byte record: plane, shader reference at +36 (name length at +44), vertex count at +52.
    /// After all records, each mirror has its name (when not empty) and then its 12-byte vertices.
    /// </summary>
    struct Clusters_Mirrors
    {
        public int BlockSize;
        public string Shader;
        public Clusters_Mirrors_Verts[] Verticies;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber, int StringOff, int BlockCount)
        {
            this.BlockSize = 64;
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 52;
            this.Verticies = new Clusters_Mirrors_Verts[EReader.ReadInt32()];
            this.Shader = TagNames.Read(EReader, (this.BlockSize * BlockNumber) + Offset + 44, (BlockCount * this.BlockSize) + Offset + StringOff);
        }
    }

    /// <summary>
    /// A 64-byte record whose vertex count sits at +52; the vertices follow all the records.
    /// </summary>
    struct ClusterPortals
    {
        public int BlockSize;
        public Clusters_Mirrors_Verts[] Vertices;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            this.BlockSize = 64;
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 52;
            this.Vertices = new Clusters_Mirrors_Verts[EReader.ReadInt32()];
        }
    }

    /// <summary>
    /// A 32-byte record: region, plane, then its vertex count at +20.
    /// </summary>
    struct FogPlanes
    {
        public int BlockSize;
        public Clusters_Mirrors_Verts[] Vertices;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            this.BlockSize = 32;
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 20;
            this.Vertices = new Clusters_Mirrors_Verts[EReader.ReadInt32()];
        }
    }

    /// <summary>
    /// A 136-byte record: 32-char name, fog reference at +32 (name length at +40).
    /// </summary>
    struct FogPalette
    {
        public int BlockSize;
        public string Fog;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber, int StringOff, int BlockCount)
        {
            this.BlockSize = 136;
            this.Fog = TagNames.Read(EReader, (this.BlockSize * BlockNumber) + Offset + 40, (BlockCount * this.BlockSize) + Offset + StringOff);
        }
    }

    /// <summary>
    /// A 240-byte record with two references: particle system at +32 (length at +40) and wind at
    /// +128 (length at +136). Its names follow in that order, each only when not empty.
    /// </summary>
    struct WeatherPalette
    {
        public int BlockSize;
        public string ParticleSystem;
        public string Wind;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber, int StringOff, int BlockCount)
        {
            this.BlockSize = 240;
            this.ParticleSystem = TagNames.Read(EReader, (this.BlockSize * BlockNumber) + Offset + 40, (BlockCount * this.BlockSize) + Offset + StringOff);
            int WindOff = (this.ParticleSystem.Length > 0) ? this.ParticleSystem.Length + 1 : 0;
            this.Wind = TagNames.Read(EReader, (this.BlockSize * BlockNumber) + Offset + 136, (BlockCount * this.BlockSize) + Offset + StringOff + WindOff);
        }
    }

    /// <summary>
    /// A 32-byte record: bounding sphere, then its plane count at +20.
    /// </summary>
    struct WeatherPolyhedra
    {
        public int BlockSize;
        public WeatherPolyhedra_Planes[] Planes;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            this.BlockSize = 32;
            EReader.Position = (this.BlockSize * BlockNumber) + Offset + 20;
            this.Planes = new WeatherPolyhedra_Planes[EReader.ReadInt32()];
        }
    }

    /// <summary>
    /// One byte each.
    /// </summary>
    struct PathfindingSurfaces
    {
        public byte Data;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            EReader.Position = BlockNumber + Offset;
            this.Data = EReader.ReadByte();
        }
    }

    /// <summary>
    /// A 116-byte record: 32-char name, background sound reference at +32 (name length at +40).
    /// </summary>
    struct BackgroundSoundPalette
    {
        public int BlockSize;
        public string BackSound;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber, int StringOff, int BlockCount)
        {
            this.BlockSize = 116;
            this.BackSound = TagNames.Read(EReader, (this.BlockSize * BlockNumber) + Offset + 40, (BlockCount * this.BlockSize) + Offset + StringOff);
        }
    }

    /// <summary>
    /// An 80-byte record: 32-char name, sound environment reference at +32 (name length at +40).
    /// </summary>
    struct SoundEnvironmentPalette
    {
        public int BlockSize;
        public string SoundEnvironment;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber, int StringOff, int BlockCount)
        {
            this.BlockSize = 80;
            this.SoundEnvironment = TagNames.Read(EReader, (this.BlockSize * BlockNumber) + Offset + 40, (BlockCount * this.BlockSize) + Offset + StringOff);
        }
    }

    /// <summary>
    /// Sixty bytes: a 32-char name, rotation i, j, k, w, then position x, y, z.
    /// </summary>
    struct Markers
    {
        public int BlockSize;
        public string MarkerName;
        public float x;
        public float y;
        public float z;
        public float i;
        public float j;
        public float k;
        public float w;

        public void Initialise(EndianReader EReader, int Offset, int BlockNumber)
        {
            this.BlockSize = 60;
            EReader.Position = (this.BlockSize * BlockNumber) + Offset;
            this.MarkerName = EReader.ReadASCIIString(32);
            this.i = EReader.ReadSingle();
            this.j = EReader.ReadSingle();
            this.k = EReader.ReadSingle();
            this.w = EReader.ReadSingle();
            this.x = EReader.ReadSingle();
            this.y = EReader.ReadSingle();
            this.z = EReader.ReadSingle();
        }
    }
}
