/*
 * Turns a loaded BSPStruct into flat arrays for export: geometry for each lightmap material,
 * cluster portals and fog planes split into triangles, and lens flare and BSP markers. Each method
 * writes its phase into the ProgressForm label, resets the progress bar to that phase's item
 * count, and calls Application.DoEvents for each item so pending window messages such as repaints
 * are handled during the loop. Results grow by one element at a time with Array.Resize, and the
 * element being filled is always the last one. Vertex positions are multiplied by 100; normals,
 * texture coordinates and marker positions are not.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.CodeDom.Compiler;
using Microsoft.CSharp;

namespace BSP_Tag_Converter_V2_5
{
    class RawDataParser
    {
        /// <summary>
        /// Produces one RawDataStruct for each material of every lightmap, in lightmap order and
        /// then material order. Material is the shader path's file name without its extension. An
        /// empty _Lightmaps gives an empty array.
        /// </summary>
        public RawDataStruct[] ParseBSPData(BSPStruct BSP, ProgressForm PF)
        {
            RawDataStruct[] _BspList = new RawDataStruct[0];

            PF.LoadingLbl.Text = "Running: Collecting Raw Vertex and Surface Data";
            PF.CurrentProgBar.Maximum = BSP._Lightmaps.Length;
            PF.CurrentProgBar.Value = 0;
            foreach (Lightmaps LM in BSP._Lightmaps)
            {
                Application.DoEvents();
                PF.CurrentProgBar.PerformStep();

                foreach (LightMaps_Materials LMS in LM.Materials)
                {
                    Array.Resize(ref _BspList, _BspList.Length + 1);
                    _BspList[_BspList.Length - 1].Material = Path.GetFileNameWithoutExtension(LMS.Shader);

                    // The three per-vertex arrays share one length and one index, so entry Vert in
                    // each array describes the same vertex.
                    _BspList[_BspList.Length - 1].Vertex_Geometric = new VertexGeo[LMS.RawVertices.Length];
                    _BspList[_BspList.Length - 1].Vertex_Normals = new VertexNorm[LMS.RawVertices.Length];
                    _BspList[_BspList.Length - 1].Vertex_Texture_Coords = new VertexTex[LMS.RawVertices.Length];

                    for (int Vert = 0; Vert < LMS.RawVertices.Length; Vert++)
                    {
                        // Positions are scaled by 100, so x = 1.5 becomes 150; the normals and U,
                        // V below are copied unscaled.
                        _BspList[_BspList.Length - 1].Vertex_Geometric[Vert].X = LMS.RawVertices[Vert].x * 100;
                        _BspList[_BspList.Length - 1].Vertex_Geometric[Vert].Y = LMS.RawVertices[Vert].y * 100;
                        _BspList[_BspList.Length - 1].Vertex_Geometric[Vert].Z = LMS.RawVertices[Vert].z * 100;

                        _BspList[_BspList.Length - 1].Vertex_Normals[Vert].X = LMS.RawVertices[Vert].NormX;
                        _BspList[_BspList.Length - 1].Vertex_Normals[Vert].Y = LMS.RawVertices[Vert].NormY;
                        _BspList[_BspList.Length - 1].Vertex_Normals[Vert].Z = LMS.RawVertices[Vert].NormZ;

                        _BspList[_BspList.Length - 1].Vertex_Texture_Coords[Vert].U = LMS.RawVertices[Vert].U;
                        _BspList[_BspList.Length - 1].Vertex_Texture_Coords[Vert].V = LMS.RawVertices[Vert].V;
                    }

                    // A material's triangles are a contiguous run of BSP._Surfaces starting at
                    // SurfaceStartIndex; with a start of 10 and a count of 3, entries 10, 11 and
                    // 12 are read. Their vertex indices a1 to a3 are copied as stored, without the
                    // +1 that the portal and fog plane triangulation adds.
                    _BspList[_BspList.Length - 1].Surface_Data = new SurfaceData[LMS.SurfaceCount];

                    for (int Surf = 0; Surf < LMS.SurfaceCount; Surf++)
                    {
                        _BspList[_BspList.Length - 1].Surface_Data[Surf].Vert1 = BSP._Surfaces[Surf + LMS.SurfaceStartIndex].a1;
                        _BspList[_BspList.Length - 1].Surface_Data[Surf].Vert2 = BSP._Surfaces[Surf + LMS.SurfaceStartIndex].a2;
                        _BspList[_BspList.Length - 1].Surface_Data[Surf].Vert3 = BSP._Surfaces[Surf + LMS.SurfaceStartIndex].a3;
                    }
                }
            }
            return _BspList;
        }

        /// <summary>
        /// Collects lens flare markers first and BSP markers second into one array, and each group
        /// only when its flag is set; with both flags false the result is empty. The progress bar
        /// restarts at 0 for each group.
        /// </summary>
        public MarkerStruct[] ParseMarkers(bool FlareMarkers, bool BSPMarkers, BSPStruct BSP, ProgressForm PF)
        {
            MarkerStruct[] _MarkerList = new MarkerStruct[0];

            if (FlareMarkers)
            {
                PF.LoadingLbl.Text = "Running: Collecting Lens Flare Marker Data";
                PF.CurrentProgBar.Maximum = BSP.Lens_Flare_Markers.Length;
                PF.CurrentProgBar.Value = 0;
                foreach (LensFlareMarkers LF in BSP.Lens_Flare_Markers)
                {
                    Application.DoEvents();
                    PF.CurrentProgBar.PerformStep();

                    Array.Resize(ref _MarkerList, _MarkerList.Length + 1);
                    // The name comes from the lens flare entry that LensFlareIndex selects,
                    // reduced to a file name without its extension.
                    _MarkerList[_MarkerList.Length - 1].Name = Path.GetFileNameWithoutExtension(BSP.Lens_Flares[LF.LensFlareIndex].LensFlare);
                    // Every flare marker gets the same fixed rotation values, and only its
                    // position comes from the marker; unlike vertex positions, these coordinates
                    // are not multiplied by 100.
                    _MarkerList[_MarkerList.Length - 1].Initialise(LF.x, LF.y, LF.z, 0, 0, Convert.ToSingle(-0.707107), Convert.ToSingle(0.707107));
                }
            }

            if (BSPMarkers)
            {
                PF.LoadingLbl.Text = "Running: Collecting BSP Marker Data";
                PF.CurrentProgBar.Maximum = BSP._Markers.Length;
                PF.CurrentProgBar.Value = 0;
                foreach (Markers B in BSP._Markers)
                {
                    Application.DoEvents();
                    PF.CurrentProgBar.PerformStep();

                    Array.Resize(ref _MarkerList, _MarkerList.Length + 1);
                    _MarkerList[_MarkerList.Length - 1].Name = B.MarkerName;
                    // BSP markers keep their own name and pass i, j, k, w through unchanged as Rx,
                    // Ry, Rz, Rw.
                    _MarkerList[_MarkerList.Length - 1].Initialise(B.x, B.y, B.z, B.i, B.j, B.k, B.w);
                }
            }

            return _MarkerList;
        }

        /// <summary>
        /// Builds one RawDataStruct for each cluster portal holding only scaled positions and
        /// triangles; Material, normals and texture coordinates stay unset. A polygon of n vertices
        /// becomes n - 2 triangles, so fewer than 2 vertices gives a negative array length and
        /// throws.
        /// </summary>
        public RawDataStruct[] ParseClusterData(BSPStruct BSP, ProgressForm PF)
        {
            RawDataStruct[] _StructureList = new RawDataStruct[0];

            PF.LoadingLbl.Text = "Running: Collecting Portal Data";
            PF.CurrentProgBar.Maximum = BSP.Cluster_Portals.Length;
            PF.CurrentProgBar.Value = 0;
            foreach (ClusterPortals CP in BSP.Cluster_Portals)
            {
                Application.DoEvents();
                PF.CurrentProgBar.PerformStep();

                Array.Resize(ref _StructureList, _StructureList.Length + 1);
                _StructureList[_StructureList.Length - 1].Vertex_Geometric = new VertexGeo[CP.Vertices.Length];

                for (int Vert = 0; Vert < CP.Vertices.Length; Vert++)
                {
                    _StructureList[_StructureList.Length - 1].Vertex_Geometric[Vert].X = CP.Vertices[Vert].x * 100;
                    _StructureList[_StructureList.Length - 1].Vertex_Geometric[Vert].Y = CP.Vertices[Vert].y * 100;
                    _StructureList[_StructureList.Length - 1].Vertex_Geometric[Vert].Z = CP.Vertices[Vert].z * 100;
                }

                _StructureList[_StructureList.Length - 1].Surface_Data = new SurfaceData[_StructureList[_StructureList.Length - 1].Vertex_Geometric.Length - 2];

                // Used vertices are marked by setting X to -1.0f in this copy, so Vertex_Geometric
                // keeps its real coordinates while the walk below tracks which vertices it has
                // removed.
                VertexGeo[] _TempVertex = new VertexGeo[_StructureList[_StructureList.Length - 1].Vertex_Geometric.Length];
                Array.Copy(_StructureList[_StructureList.Length - 1].Vertex_Geometric, _TempVertex, _StructureList[_StructureList.Length - 1].Vertex_Geometric.Length);
                // LastIndex walks around the polygon, wraps to 0 past the end and carries over
                // from one triangle to the next.
                int LastIndex = 0;

                // Vertex numbers are stored 1-based, so 0 means a corner not yet chosen, and each
                // while loop advances until it finds an unmarked vertex. For a quad 0-1-2-3 the
                // first triangle is 1,2,3. The walk then takes 4, wraps around and takes 1 for
                // Vert2, marks it, skips the already marked 2 and takes 3, which gives 4,1,3.
                for (int Surf = 0; Surf < _StructureList[_StructureList.Length - 1].Surface_Data.Length; Surf++)
                {
                    while (_StructureList[_StructureList.Length - 1].Surface_Data[Surf].Vert1 == 0)
                    {
                        // Wrapping lets a triangle close over the end of the vertex list.
                        if (LastIndex > _TempVertex.Length - 1) LastIndex = 0;
                        if (_TempVertex[LastIndex].X != -1.0f)
                        {
                            _StructureList[_StructureList.Length - 1].Surface_Data[Surf].Vert1 = LastIndex + 1;
                        }
                        LastIndex++;
                    }

                    while (_StructureList[_StructureList.Length - 1].Surface_Data[Surf].Vert2 == 0)
                    {
                        if (LastIndex > _TempVertex.Length - 1) LastIndex = 0;
                        if (_TempVertex[LastIndex].X != -1.0f)
                        {
                            _StructureList[_StructureList.Length - 1].Surface_Data[Surf].Vert2 = LastIndex + 1;
                            // Only the middle corner is marked, so each triangle removes exactly
                            // one vertex. After the n - 2 triangles two unmarked vertices remain,
                            // which gives every search loop a vertex to stop on.
                            _TempVertex[LastIndex].X = -1.0f;
                        }
                        LastIndex++;
                    }

                    while (_StructureList[_StructureList.Length - 1].Surface_Data[Surf].Vert3 == 0)
                    {
                        if (LastIndex > _TempVertex.Length - 1) LastIndex = 0;
                        if (_TempVertex[LastIndex].X != -1.0f)
                        {
                            _StructureList[_StructureList.Length - 1].Surface_Data[Surf].Vert3 = LastIndex + 1;
                        }
                        LastIndex++;
                    }
                }
            }
            return _StructureList;
        }

        /// <summary>
        /// Converts each fog plane polygon the way ParseClusterData converts a portal: positions
        /// scaled by 100, n - 2 triangles with 1-based vertex numbers, and nothing else filled in.
        /// </summary>
        public RawDataStruct[] ParseFogPlanes(BSPStruct BSP, ProgressForm PF)
        {
            RawDataStruct[] _StructureList = new RawDataStruct[0];

            PF.LoadingLbl.Text = "Running: Collecting Fog Plane Data";
            PF.CurrentProgBar.Maximum = BSP.Fog_Planes.Length;
            PF.CurrentProgBar.Value = 0;
            foreach (FogPlanes FP in BSP.Fog_Planes)
            {
                Application.DoEvents();
                PF.CurrentProgBar.PerformStep();

                Array.Resize(ref _StructureList, _StructureList.Length + 1);
                _StructureList[_StructureList.Length - 1].Vertex_Geometric = new VertexGeo[FP.Vertices.Length];

                for (int Vert = 0; Vert < FP.Vertices.Length; Vert++)
                {
                    _StructureList[_StructureList.Length - 1].Vertex_Geometric[Vert].X = FP.Vertices[Vert].x * 100;
                    _StructureList[_StructureList.Length - 1].Vertex_Geometric[Vert].Y = FP.Vertices[Vert].y * 100;
                    _StructureList[_StructureList.Length - 1].Vertex_Geometric[Vert].Z = FP.Vertices[Vert].z * 100;
                }

                _StructureList[_StructureList.Length - 1].Surface_Data = new SurfaceData[_StructureList[_StructureList.Length - 1].Vertex_Geometric.Length - 2];

                VertexGeo[] _TempVertex = new VertexGeo[_StructureList[_StructureList.Length - 1].Vertex_Geometric.Length];
                Array.Copy(_StructureList[_StructureList.Length - 1].Vertex_Geometric, _TempVertex, _StructureList[_StructureList.Length - 1].Vertex_Geometric.Length);
                int LastIndex = 0;

                for (int Surf = 0; Surf < _StructureList[_StructureList.Length - 1].Surface_Data.Length; Surf++)
                {
                    while (_StructureList[_StructureList.Length - 1].Surface_Data[Surf].Vert1 == 0)
                    {
                        if (LastIndex > _TempVertex.Length - 1) LastIndex = 0;
                        if (_TempVertex[LastIndex].X != -1.0f)
                        {
                            _StructureList[_StructureList.Length - 1].Surface_Data[Surf].Vert1 = LastIndex + 1;
                        }
                        LastIndex++;
                    }

                    while (_StructureList[_StructureList.Length - 1].Surface_Data[Surf].Vert2 == 0)
                    {
                        if (LastIndex > _TempVertex.Length - 1) LastIndex = 0;
                        if (_TempVertex[LastIndex].X != -1.0f)
                        {
                            _StructureList[_StructureList.Length - 1].Surface_Data[Surf].Vert2 = LastIndex + 1;
                            // As in ParseClusterData, each triangle removes its middle vertex from
                            // the copy, while its first and third corners stay available to later
                            // triangles.
                            _TempVertex[LastIndex].X = -1.0f;
                        }
                        LastIndex++;
                    }

                    while (_StructureList[_StructureList.Length - 1].Surface_Data[Surf].Vert3 == 0)
                    {
                        if (LastIndex > _TempVertex.Length - 1) LastIndex = 0;
                        if (_TempVertex[LastIndex].X != -1.0f)
                        {
                            _StructureList[_StructureList.Length - 1].Surface_Data[Surf].Vert3 = LastIndex + 1;
                        }
                        LastIndex++;
                    }
                }
            }

            // An empty Fog_Planes gives an empty array.
            return _StructureList;
        }
    }
}
