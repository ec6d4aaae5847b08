using System;
using System.Collections.Generic;
using System.IO;
using TagInterfaceV2;
using Aether.Settings;
using Aether.FileFormats;
using Aether.TagDefinitions;
using static Aether.ProjectClass.ProjectTag;

namespace Aether.ProjectClass
{
    /// <summary>
    /// One structure BSP of the project: read from its tag when a project is made, or taken from
    /// the open project to be exported.
    /// </summary>
    public class Project_BSP : project_bsp
    {
        public enum ExportType
        {
            TexturedMesh,
            LightmapMesh,
            Portals,
            FogPlanes
        }

        /// <summary>
        /// Position of the BSP in the open project's bsps, for GetAllVertices.
        /// </summary>
        private int bspIndex;

        /// <summary>
        /// Loads the BSP tag. A tag that is missing or fails to load is reported to ErrorHandler and
        /// leaves this definition cleared, so its Count is 0.
        /// </summary>
        public Project_BSP(TagReference bsp)
        {
            string bspPath = SettingsManager.settings.hekFolder + "tags\\" + bsp.Value + ".scenario_structure_bsp";
            structure_bsp_group tagload = new structure_bsp_group();
            EndianReader read = new EndianReader(bspPath, EndianState.Little);
            if (read.FileName == null)
            {
                ErrorHandler.AddError(new ErrorHandler.ErrorClass("File not found", Path.GetFileName(bspPath) + " could not be found", "Open BSP Aborted"));
                Clear();
                return;
            }
            // The 64-byte header and the 648-byte body must both be there, and the group at 36
            // must read "sbsp".
            read.Position = 36;
            if (read.Length < 64 + 648 || new string(read.ReadTag()) != "sbsp")
            {
                ErrorHandler.AddError(new ErrorHandler.ErrorClass("Invalid File", Path.GetFileName(bspPath) + " is not a valid structure bsp file", "Open BSP Aborted"));
                read.Close();
                Clear();
                return;
            }
            read.Position = 64;
            try
            {
                tagload.Load(read);
            }
            catch (Exception exception)
            {
                ErrorHandler.AddError(new ErrorHandler.ErrorClass("Unknown Exception", exception.Message + "\n" + exception.StackTrace, "Open BSP Aborted"));
                Clear();
                return;
            }
            finally
            {
                read.Close();
            }
            bspFile.FieldValue = bsp.FieldValue;
            lightmapBitmap.FieldValue = tagload.Lightmaps.FieldValue;
            foreach (structure_bsp_group.structure_bsp_lightmap_block LM in tagload.LightmapsBlock.Elements)
            {
                Lightmap lightmap = new Lightmap(LM);
                // Each material takes its run of the BSP's surfaces.
                foreach (Material Mat in lightmap.materials.Elements)
                {
                    for (int s = Mat.surfaceStart; s < Mat.surfaceStart + Mat.surfaceCount; s++)
                    {
                        structure_bsp_group.structure_bsp_surface_block tagSurface = (structure_bsp_group.structure_bsp_surface_block)tagload.Surfaces[s];
                        surface surf = new surface();
                        surf.V1.Value = tagSurface.A.Value;
                        surf.V2.Value = tagSurface.B.Value;
                        surf.V3.Value = tagSurface.C.Value;
                        Mat.surfaces.Elements.Add(surf);
                    }
                }
                lightmaps.Elements.Add(lightmap);
            }
            foreach (structure_bsp_group.structure_bsp_cluster_portal_block portal in tagload.ClusterPortals.Elements)
                portals.Elements.Add(new Portal(portal));
            foreach (structure_bsp_group.structure_bsp_fog_plane_block fogPlane in tagload.FogPlanes.Elements)
                fogPlanes.Elements.Add(new FogPlane(fogPlane));
            foreach (structure_bsp_group.structure_bsp_marker_block marker in tagload.Markers.Elements)
                bspMarkers.Elements.Add(new BspMarker(marker));
        }

        /// <summary>
        /// Shares the BSP's blocks with the open project, which must hold it.
        /// </summary>
        public Project_BSP(project_bsp bsp)
        {
            bspIndex = CurrentProject.Project.bsps.Elements.IndexOf(bsp);
            bspFile.FieldValue = bsp.bspFile.FieldValue;
            lightmapBitmap.FieldValue = bsp.lightmapBitmap.FieldValue;
            lightmaps.FieldValue = bsp.lightmaps.FieldValue;
            portals.FieldValue = bsp.portals.FieldValue;
            fogPlanes.FieldValue = bsp.fogPlanes.FieldValue;
            bspMarkers.FieldValue = bsp.bspMarkers.FieldValue;
        }

        /// <summary>
        /// Writes one mesh of the BSP as an OBJ file. The textured and lightmap meshes take every
        /// material's vertices in order, with one material per shader (textured) or per lightmap
        /// bitmap frame (lightmap); portals and fog planes are polygons, written as triangle fans.
        /// With exportMaya set, Z is up-turned to Y (x, z, -y).
        /// </summary>
        public void SaveOBJ(string SaveFile, ExportType Type)
        {
            OBJ obj = new OBJ();
            obj.StartComments.Add(new OBJ.obj_Comment("Created using Aether"));
            obj.StartComments.Add(new OBJ.obj_Comment(Type.ToString()));
            OBJ.obj_Group group = new OBJ.obj_Group(Path.GetFileName(bspFile.Value));
            obj.Add(group);
            List<vertex> verts = new List<vertex>();
            OBJ.obj_Group.obj_Material mat;
            switch (Type)
            {
                case ExportType.TexturedMesh:
                case ExportType.LightmapMesh:
                    verts = CurrentProject.Project.GetAllVertices(bspIndex);
                    // Surfaces index their own material's vertices, so each material's faces are
                    // moved past the vertices written before it. OBJ counts from 1.
                    int first = 1;
                    foreach (lightmap l in lightmaps.Elements)
                    {
                        foreach (lightmap.material m in l.materials.Elements)
                        {
                            if (Type == ExportType.TexturedMesh)
                                mat = new OBJ.obj_Group.obj_Material(m.shader.ToString());
                            else
                                mat = new OBJ.obj_Group.obj_Material(lightmapBitmap.ToString() + "_" + l.bitmapIndex.Value);
                            foreach (surface s in m.surfaces.Elements)
                                mat.Faces.Add(NewFace(first + s.V1.Value, first + s.V2.Value, first + s.V3.Value));
                            group.Materials.Add(mat);
                            first += m.vertices.Elements.Count;
                        }
                    }
                    break;
                case ExportType.Portals:
                case ExportType.FogPlanes:
                    mat = new OBJ.obj_Group.obj_Material(Type.ToString());
                    group.Materials.Add(mat);
                    foreach (Definition polygon in (Type == ExportType.Portals ? portals : fogPlanes).Elements)
                    {
                        // Both kinds hold their vertices block first.
                        ElementArray corners = (polygon[0] as Block).Elements;
                        for (int i = 1; i + 1 < corners.Count; i++)
                            mat.Faces.Add(NewFace(verts.Count + 1, verts.Count + i + 1, verts.Count + i + 2));
                        foreach (vertex v in corners)
                            verts.Add(v);
                    }
                    break;
            }
            foreach (vertex v in verts)
            {
                if (SettingsManager.settings.exportMaya)
                {
                    obj.VertexPos.Add(new OBJ.obj_Vertex(v.position.X, v.position.Z, -v.position.Y));
                    obj.VertexNor.Add(new OBJ.obj_VertexNormal(v.normal.I, v.normal.K, -v.normal.J));
                }
                else
                {
                    obj.VertexPos.Add(new OBJ.obj_Vertex(v.position.X, v.position.Y, v.position.Z));
                    obj.VertexNor.Add(new OBJ.obj_VertexNormal(v.normal.I, v.normal.J, v.normal.K));
                }
                if (Type == ExportType.LightmapMesh)
                    obj.VertexTex.Add(new OBJ.obj_VertexTexture(v.lightmapCoords.X, v.lightmapCoords.Y, v.lightmapCoords.Z));
                else
                    obj.VertexTex.Add(new OBJ.obj_VertexTexture(v.textureCoords.X, v.textureCoords.Y, v.textureCoords.Z));
            }
            if (!Directory.Exists(Path.GetDirectoryName(SaveFile)))
                Directory.CreateDirectory(Path.GetDirectoryName(SaveFile));
            obj.Save(SaveFile);
        }

        /// <summary>
        /// A triangle whose corners use the same index for position, texture and normal.
        /// </summary>
        private OBJ.obj_Group.obj_Material.obj_Face NewFace(int a, int b, int c)
        {
            return new OBJ.obj_Group.obj_Material.obj_Face(
                new OBJ.obj_Group.obj_Material.obj_Face.FaceIndicies(a, a, a),
                new OBJ.obj_Group.obj_Material.obj_Face.FaceIndicies(b, b, b),
                new OBJ.obj_Group.obj_Material.obj_Face.FaceIndicies(c, c, c));
        }
    }
}
