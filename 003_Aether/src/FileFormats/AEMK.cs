/*
 * Writes a plain-text marker list: first the header comments as "# " lines, then each element in
 * list order through its own Save. Markers can be built from object markers (Euler yaw/pitch/roll)
 * or BSP markers (quaternion). Each marker writes a name line, a position line and one rotation
 * line.
 */
using System.Collections.Generic;
using System.IO;
using Aether.ProjectClass;

namespace Aether.FileFormats
{
    class AEMK : List<TxtElement>
    {
        public List<aemk_Comment> StartComments = new List<aemk_Comment>();

        /// <summary>
        /// Written as a single line that starts with "# ".
        /// </summary>
        public class aemk_Comment : TxtElement
        {
            string Comment = "";

            public aemk_Comment(string comment)
            {
                Comment = comment;
            }

            public override void Save(StreamWriter SW)
            {
                SW.WriteLine("# " + Comment);
            }
        }

        public class aemk_Marker : TxtElement
        {
            enum RotType
            {
                Euler,
                Quarternion
            }

            /// <summary>
            /// Chooses which rotation field Save writes: rotation_ypr for Euler, rotation_ijkw for
            /// Quarternion. Each constructor fills only its own field.
            /// </summary>
            RotType type;
            string name;            //For labelling
            TriFloat position;
            TriFloat rotation_ypr;
            QuadFloat rotation_ijkw;

            public aemk_Marker(Aether.ProjectClass.ProjectTag.project_object_markers om)
            {
                type = RotType.Euler;
                // The label is the tag path's file name without its extension.
                name = Path.GetFileNameWithoutExtension(om.objectTag.Value);

                position = new TriFloat
                {
                    f1 = om.position.X,
                    f2 = om.position.Y,
                    f3 = om.position.Z
                };

                rotation_ypr = new TriFloat
                {
                    f1 = om.rotation.Y,
                    f2 = om.rotation.P,
                    f3 = om.rotation.R
                };
            }

            /// <summary>
            /// BSP markers take their name as given and store their rotation as the four I, J, K, W
            /// components.
            /// </summary>
            public aemk_Marker(Aether.ProjectClass.ProjectTag.project_bsp.bsp_marker bm)
            {
                type = RotType.Quarternion;
                name = bm.Name.Value;

                position = new TriFloat
                {
                    f1 = bm.Position.X,
                    f2 = bm.Position.Y,
                    f3 = bm.Position.Z
                };

                rotation_ijkw = new QuadFloat
                {
                    f1 = bm.Rotation.I,
                    f2 = bm.Rotation.J,
                    f3 = bm.Rotation.K,
                    f4 = bm.Rotation.W
                };
            }

            public override void Save(StreamWriter SW)
            {
                SW.WriteLine("n " + name);
                SW.WriteLine("p " + position.ToString());

                switch (type)
                {
                    // Writes "re" with yaw, pitch, roll for Euler markers and "rq" with i, j, k, w
                    // for quaternion markers.
                    case RotType.Euler:
                        SW.WriteLine("re " + rotation_ypr.ToString());
                        break;
                    case RotType.Quarternion:
                        SW.WriteLine("rq " + rotation_ijkw.ToString());
                        break;
                }
            }
        }

        public void Save(string SaveFile)
        {
            // File.Create replaces any existing file. AutoFlush pushes each line out as soon as it
            // is written, and Close ends the file.
            StreamWriter SW = new StreamWriter(File.Create(SaveFile));
            SW.AutoFlush = true;

            foreach (aemk_Comment comm in StartComments)
            {
                comm.Save(SW);
            }

            foreach (TxtElement elem in this)
            {
                elem.Save(SW);
            }

            SW.Close();
        }
    }
}
