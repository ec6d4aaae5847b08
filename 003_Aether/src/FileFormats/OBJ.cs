/*
 * Builds a Wavefront OBJ text file in memory and writes it out. The OBJ object holds header
 * comments, a material library reference and lists of vertex positions, texture coordinates and
 * normals, while its own list entries, such as groups, carry the faces. Save writes these sections
 * in a fixed order so every v, vt and vn line comes before the faces that index them. Groups
 * contain materials and materials contain faces, and each Save writes its own line before handing
 * the same writer to its children in list order.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;

namespace Aether.FileFormats
{
    class OBJ : List<TxtElement>
    {
        public List<obj_Comment> StartComments = new List<obj_Comment>();
        public List<obj_Vertex> VertexPos = new List<obj_Vertex>();
        public List<obj_VertexTexture> VertexTex = new List<obj_VertexTexture>();
        public List<obj_VertexNormal> VertexNor = new List<obj_VertexNormal>();
        public obj_MaterialLibrary MTLFile = new obj_MaterialLibrary(String.Empty);

        /// <summary>
        /// File.Create creates the target or overwrites an existing one, and AutoFlush sends each
        /// WriteLine straight to the file.
        /// </summary>
        public void Save(string SaveFile)
        {
            StreamWriter SW = new StreamWriter(File.Create(SaveFile)); SW.AutoFlush = true;
            foreach (obj_Comment c in StartComments){ c.Save(SW); }
            MTLFile.Save(SW);
            foreach (obj_Vertex v in VertexPos) { v.Save(SW); }
            foreach (obj_VertexTexture vt in VertexTex) { vt.Save(SW); }
            foreach (obj_VertexNormal vn in VertexNor) { vn.Save(SW); }
            // Entries added to the list itself are written last, after all vertex data, so face
            // lines can refer to any vertex already written.
            foreach (TxtElement e in this) { e.Save(SW); }
            SW.Close();
        }

        #region Obj Classes
        public class obj_Comment : TxtElement
        {
            string Comment = "";
            public obj_Comment(string comment) { this.Comment = comment; }
            public override void Save( System.IO.StreamWriter SW) { SW.WriteLine("# " + this.Comment); }
        }
        public class obj_MaterialLibrary : TxtElement
        {
            string Library = "";
            public obj_MaterialLibrary(string library) { this.Library = library; }
            public override void Save( System.IO.StreamWriter SW) { SW.WriteLine("mtllib \"" + this.Library + "\""); }
        }
        public class obj_Vertex : TxtElement
        {
            TriFloat Values = new TriFloat();
            public obj_Vertex(float x, float y, float z) { Values.f1 = x; Values.f2 = y; Values.f3 = z; }
            public override void Save( System.IO.StreamWriter SW) { SW.WriteLine("v " + Values.ToString()); }
        }
        public class obj_VertexTexture : TxtElement
        {
            TriFloat Values = new TriFloat();
            public obj_VertexTexture(float u, float v, float w) { Values.f1 = u; Values.f2 = v; Values.f3 = w; }
            public override void Save( System.IO.StreamWriter SW) { SW.WriteLine("vt " + Values.ToString()); }
        }
        public class obj_VertexNormal : TxtElement
        {
            TriFloat Values = new TriFloat();
            public obj_VertexNormal(float i, float j, float k) {
                // Normals are rounded to six decimal places through decimal, so 0.70710678 becomes
                // 0.707107. The decimal cast throws OverflowException for NaN or infinite
                // components.
                Values.f1 = (float)Math.Round((decimal)i, 6);
                Values.f2 = (float)Math.Round((decimal)j, 6);
                Values.f3 = (float)Math.Round((decimal)k, 6);
            }
            public override void Save( System.IO.StreamWriter SW) { SW.WriteLine("vn " + Values.ToString()); }
        }
        public class obj_Group : TxtElement
        {
            public string Name = "";
            public List<obj_Material> Materials = new List<obj_Material>();

            public obj_Group(string name) { this.Name = name; }
            /// <summary>
            /// The group header comes first, followed by every material block and its faces in list
            /// order.
            /// </summary>
            public override void Save( System.IO.StreamWriter SW) { SW.WriteLine("g " + this.Name); foreach (var elist in this.Materials) { elist.Save(SW); } }

            #region obj_Material
            public class obj_Material : TxtElement
            {
                private bool useQuotes = true;
                private string Name = string.Empty;
                public List <obj_Face> Faces = new List<obj_Face>();

                public obj_Material(string name) { this.Name = name; }
                public obj_Material(string name, bool quotes) { this.Name = name; this.useQuotes = quotes; }
                public override void Save( System.IO.StreamWriter SW)
                {
                    // The quoted form keeps spaces, as in usemtl "Metal Plate". The unquoted form
                    // swaps spaces for underscores and gives usemtl Metal_Plate.
                    if(useQuotes)
                        SW.WriteLine("usemtl \"" + this.Name + "\"");
                    else
                        SW.WriteLine("usemtl " + Name.Replace(" ", "_"));
                    foreach (var e in Faces) { e.Save(SW); }
                }

                #region obj_Face
                public class obj_Face : TxtElement
                {
                    /// <summary>
                    /// There are exactly three corners, so every face is written as a triangle.
                    /// </summary>
                    public FaceIndicies[] Indicies = new FaceIndicies[3];
                    public int SmoothingGroup = 1;

                    public obj_Face(FaceIndicies v1, FaceIndicies v2, FaceIndicies v3) {
                        Indicies[0] = v1; Indicies[1] = v2; Indicies[2] = v3; }
                    public override void Save( System.IO.StreamWriter SW)
                    {
                        string Str = "f ";
                        // Each corner is followed by a space, which gives a line such as f 1/1/1
                        // 2/2/2 3/3/3 with a trailing space.
                        foreach (var i in Indicies) { Str += i.ToString() + " "; }
                        SW.WriteLine(Str);
                    }
                    public class FaceIndicies
                    {
                        /// <summary>
                        /// These are nullable so a corner can leave out its texture or normal
                        /// index. The constructor always sets all three, so leaving one out means
                        /// assigning null afterwards.
                        /// </summary>
                        public int? pos = null, tex = null, norm = null;
                        public FaceIndicies(int PositionIndex, int TextureIndex, int NormalIndex) {
                            pos = PositionIndex; tex = TextureIndex; norm = NormalIndex; }
                        public override string ToString()
                        {
                            // Both slashes are always written, so a missing texture index gives
                            // 1//3 and a missing normal gives 1/2/.
                            string str = ""; str += pos.ToString() + "/";
                            if (tex.HasValue) { str += tex.ToString(); } str += "/";
                            if (norm.HasValue) { str += norm.ToString(); }
                            return str;
                        }
                    }
                }
                #endregion
            }
            #endregion
        }
        #endregion
    }
}
