using System;
using System.Windows.Forms;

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

    internal struct Clusters_Mirrors_Verts
    {
        public float x;
        public float y;
        public float z;
    }
}
