/*
 * Holds a colour as floats, and Type decides whether alpha is part of the stored layout. With
 * Real_ARGB_Color, Load and Save handle A, R, G, B; with any other type they handle only R, G, B.
 * ToColor scales each component to a byte. Value always exposes all four, with A first.
 */
namespace TagInterfaceV2
{
    public class RealColor : Field
    {
        /// <summary>
        /// Type must be set before Load, because it decides whether three or four floats are
        /// consumed.
        /// </summary>
        public FieldType Type;
        public float A, R, G, B;

        public float[] Value
        {
            get { return new float[] { A, R, G, B }; }
            set { A = value[0]; R = value[1]; G = value[2]; B = value[3]; }
        }

        public override object FieldValue
        {
            get { return Value; }
            set { Value = value as float[]; }
        }

        public RealColor(FieldType _type) { Type = _type; }
        public RealColor(float a, float r, float g, float b)
        {
            Type = FieldType.Real_ARGB_Color;
            A = a;
            R = r;
            G = g;
            B = b;
        }
        /// <summary>
        /// This constructor also sets Type to Real_ARGB_Color. A stays 0, so Save still writes four
        /// floats, with alpha 0.
        /// </summary>
        public RealColor(float r, float g, float b)
        {
            Type = FieldType.Real_ARGB_Color;
            R = r;
            G = g;
            B = b;
        }
        /// <summary>
        /// Copies the four components, then replaces the ARGB type set by the chained constructor
        /// with the source's Type.
        /// </summary>
        public RealColor(RealColor value) : this(value.A, value.R, value.G, value.B) { Type = value.Type; }
		public override object Clone() { return new RealColor(this); }
		/// <summary>
		/// Compares only the components; Type is ignored.
		/// </summary>
		public override bool Equals(object obj)
		{
			RealColor other = obj as RealColor;
			if (other == null) return (false);
			if (other.A != A) return (false);
			if (other.R != R) return (false);
			if (other.G != G) return (false);
			if (other.B != B) return (false);
			return (true);
		}
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
		public Color ToColor()
		{
			// Each component is multiplied by 255 and truncated to a byte. For example, 0.5 gives
			// 127.5, which becomes 127, and 1.0 gives 255.
			if (Type == FieldType.Real_ARGB_Color)
				return new Color((byte)((A != 0) ? A * 255 : 0), (byte)((R != 0) ? R * 255 : 0), (byte)((G != 0) ? G * 255 : 0), (byte)((B != 0) ? B * 255 : 0));
			return new Color((byte)((R != 0) ? R * 255 : 0), (byte)((G != 0) ? G * 255 : 0), (byte)((B != 0) ? B * 255 : 0));
		}
		public static implicit operator Color(RealColor value) { return (value.ToColor()); }
		internal override void Load(EndianReader er)
		{
			// This test matches the one in Save, so a colour written by Save reads back with the
			// same number of floats.
			if (Type == FieldType.Real_ARGB_Color)
				A = er.ReadSingle();
			R = er.ReadSingle();
			G = er.ReadSingle();
			B = er.ReadSingle();
		}
		internal override void Save(EndianWriter ew)
		{
			if (Type == FieldType.Real_ARGB_Color)
				ew.Write(A);
			ew.Write(R);
			ew.Write(G);
			ew.Write(B);
		}
	}
}
