    /*
     * Builds a project BSP marker by copying the name, position and rotation values out of a
     * structure BSP marker block.
     */
    using Aether.TagDefinitions;
    using static Aether.ProjectClass.ProjectTag;
    using TagInterfaceV2;

    namespace Aether.ProjectClass
    {
        class BspMarker : project_bsp.bsp_marker
        {
            public BspMarker(structure_bsp_group.structure_bsp_marker_block M)
            {
                Name.FieldValue = M.Name.FieldValue;
                Position.FieldValue = M.Position.FieldValue;
                Rotation.FieldValue = M.Rotation.FieldValue;
            }
        }
    }
