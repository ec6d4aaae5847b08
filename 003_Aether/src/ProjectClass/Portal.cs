namespace Aether.ProjectClass
{
    class Portal : ProjectTag.project_bsp.portal
    {
        /// <summary>
        /// Copies only the vertices. The surfaces block stays empty and the normal and lightmap
        /// coordinates are never set.
        /// </summary>
        public Portal(Aether.TagDefinitions.structure_bsp_group.structure_bsp_cluster_portal_block portal)
        {
            // Go through each vertex.
            foreach (Aether.TagDefinitions.structure_bsp_group.structure_bsp_cluster_portal_block.structure_bsp_cluster_portal_vertex_block portVert in portal.Vertices.Elements)
            {
                ProjectTag.vertex porPlaneVert = new ProjectTag.vertex();

                // the Position in the portal is in world-units, not centimeters.
                porPlaneVert.position.FieldValue = portVert.Point.FieldValue;
                // Each axis is scaled by 100. Example: (1.5, -2, 0.25) becomes (150, -200, 25).
                porPlaneVert.position.X *= 100;
                porPlaneVert.position.Y *= 100;
                porPlaneVert.position.Z *= 100;

                // Texture coordinates are overwritten with three zeros.
                porPlaneVert.textureCoords.FieldValue = new float[3];

                // Now add the created vertex to the vertices.
                this.vertices.Elements.Add(porPlaneVert);
            }
        }
    }
}
