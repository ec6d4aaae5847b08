    /*
     * Builds a fresh object marker from a tag reference, a point and Euler angles; the method
     * returns a new base-type instance and leaves its own ObjectMarker unchanged.
     */
    using Aether.TagDefinitions;
    using static Aether.ProjectClass.ProjectTag;
    using TagInterfaceV2;

    namespace Aether.ProjectClass
    {
        public class ObjectMarker : project_object_markers
        {
            public project_object_markers NewObjectMarker( TagReference Scen, RealPoint3D Pos, RealEulerAngles3D Rot )
            {
                project_object_markers obj = new project_object_markers();
                obj.objectTag.FieldValue = Scen.FieldValue;
                obj.position.FieldValue = Pos.FieldValue;
                obj.rotation.FieldValue = Rot.FieldValue;
                return obj;
            }
        }
    }
