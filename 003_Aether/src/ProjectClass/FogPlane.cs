namespace Aether.ProjectClass
{
    class FogPlane : ProjectTag.project_bsp.fog_plane
    {
        /// <summary>
        /// Copies only the vertices. The surfaces block stays empty and the normal and lightmap
        /// coordinates are never set.
        /// </summary>
        public FogPlane(Aether.TagDefinitions.structure_bsp_group.structure_bsp_fog_plane_block fog_plane)
        {
            // Go through each vertex.
            foreach (Aether.TagDefinitions.structure_bsp_group.structure_bsp_fog_plane_block.structure_bsp_fog_plane_vertex_block fogVert in fog_plane.Vertices.Elements)
            {
                ProjectTag.vertex fogPlaneVert = new ProjectTag.vertex();

                // the Position in the fog plane is in world-units, not centimeters.
                fogPlaneVert.position.FieldValue = fogVert.Point.FieldValue;
                // Each axis is scaled by 100. Example: (1.5, -2, 0.25) becomes (150, -200, 25).
                fogPlaneVert.position.X *= 100;
                fogPlaneVert.position.Y *= 100;
                fogPlaneVert.position.Z *= 100;

                // Texture coordinates are overwritten with three zeros.
                fogPlaneVert.textureCoords.FieldValue = new float[3];

                // Now add the created vertex to the vertices.
                this.vertices.Elements.Add(fogPlaneVert);
            }
        }
    }
}
