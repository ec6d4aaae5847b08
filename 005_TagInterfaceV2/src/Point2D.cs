/*
 * Defines two fixed-size fields of signed 16-bit values: a point of two and a rectangle of four.
 * Load and Save read and write the shorts in declaration order. The Value arrays use the same
 * order, and FieldValue passes through them, so index positions match the byte layout.
 */
namespace TagInterfaceV2
{
    /// <summary>
    /// Two signed 16-bit coordinates, X then Y. Type names the coordinates' kind; the layout is
    /// always four bytes.
    /// </summary>
    public class Point2D : Field
    {
        /// <summary>
        /// Type is kept only as a label. Load and Save ignore it, so every Point2D reads and writes
        /// exactly two shorts.
        /// </summary>
        public FieldType Type = FieldType.Short_Integer;
        public short X, Y;

        public short[] Value
        {
            get { return new short[] { X, Y }; }
            // The setter reads indexes 0 and 1 only, so a longer array has its extra entries
            // ignored.
            set { X = value[0]; Y = value[1]; }
        }

        public override object FieldValue
        {
            get { return Value; }
            set { Value = value as short[]; }
        }

        public Point2D() { }
        public Point2D(FieldType type) { Type = type; }
        public override object Clone() { return MemberwiseClone(); }
        internal override void Load(EndianReader er)
        {
            X = er.ReadInt16();
            Y = er.ReadInt16();
        }
        internal override void Save(EndianWriter ew)
        {
            ew.Write(X);
            ew.Write(Y);
        }
    }

    /// <summary>
    /// Four signed 16-bit edges: top, left, bottom, right.
    /// </summary>
    public class Rectangle2D : Field
    {
        /// <summary>
        /// The declaration order Top, Left, Bottom, Right is also the byte order, so the first pair
        /// on disk is top then left, not an X then Y.
        /// </summary>
        public short Top, Left, Bottom, Right;

        public short[] Value
        {
            get { return new short[] { Top, Left, Bottom, Right }; }
            // Index 0 is Top and index 3 is Right, matching Load. The array needs at least four
            // elements.
            set { Top = value[0]; Left = value[1]; Bottom = value[2]; Right = value[3]; }
        }

        public override object FieldValue
        {
            get { return Value; }
            set { Value = value as short[]; }
        }

        public Rectangle2D() { }
        public override object Clone() { return MemberwiseClone(); }
        internal override void Load(EndianReader er)
        {
            Top = er.ReadInt16();
            Left = er.ReadInt16();
            Bottom = er.ReadInt16();
            Right = er.ReadInt16();
        }
        internal override void Save(EndianWriter ew)
        {
            ew.Write(Top);
            ew.Write(Left);
            ew.Write(Bottom);
            ew.Write(Right);
        }
    }
}
