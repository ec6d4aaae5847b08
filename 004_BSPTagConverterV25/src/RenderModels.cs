/*
 * Plain value types for one material's mesh: a material name plus arrays of XYZ positions, XYZ
 * normals, UV pairs and surfaces of three integers each. No code here reads or writes them.
 */
namespace BSP_Tag_Converter_V2_5
{    
    public struct RawDataStruct
    {
        public string Material;
        public VertexGeo[] Vertex_Geometric;
        public VertexNorm[] Vertex_Normals;
        public VertexTex[] Vertex_Texture_Coords;
        public SurfaceData[] Surface_Data;
    }

    public struct VertexGeo
    {
        public float X;
        public float Y;
        public float Z;
    }

    public struct VertexNorm
    {
        public float X;
        public float Y;
        public float Z;
    }

    public struct VertexTex
    {
        public float U;
        public float V;
    }

    public struct SurfaceData
    {
        public int Vert1;
        public int Vert2;
        public int Vert3;
    }
}
