using System.Globalization;
using System.IO;

namespace Aether.FileFormats
{
    /// <summary>
    /// One entry of a text file (OBJ, AEMK): Save writes its line(s) through the file's writer.
    /// </summary>
    public abstract class TxtElement
    {
        public abstract void Save(StreamWriter SW);
    }

    /// <summary>
    /// An empty line between entries.
    /// </summary>
    public class TxtSpacer : TxtElement
    {
        public override void Save(StreamWriter SW) { SW.WriteLine(); }
    }

    /// <summary>
    /// Three values written space-separated, with '.' as the decimal mark.
    /// </summary>
    public class TriFloat
    {
        public float f1, f2, f3;

        public override string ToString()
        {
            return string.Format(CultureInfo.InvariantCulture, "{0} {1} {2}", f1, f2, f3);
        }
    }

    /// <summary>
    /// Four values written space-separated, with '.' as the decimal mark.
    /// </summary>
    public class QuadFloat
    {
        public float f1, f2, f3, f4;

        public override string ToString()
        {
            return string.Format(CultureInfo.InvariantCulture, "{0} {1} {2} {3}", f1, f2, f3, f4);
        }
    }
}
