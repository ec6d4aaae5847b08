namespace TagInterfaceV2
{
    /// <summary>
    /// Base of every field kind. A plain field is read and written whole by Load and Save. A
    /// reflexive field writes its header with SaveReflexive in the owner's first pass and its body
    /// with Save in a later pass; IsInline tells which later pass.
    /// </summary>
    public abstract class Field
    {
        protected bool isReflexive;
        protected bool isInline;

        public bool IsReflexive { get { return isReflexive; } }
        public bool IsInline { get { return isInline; } }

        public abstract object FieldValue { get; set; }
        public abstract object Clone();

        internal abstract void Load(EndianReader er);
        internal abstract void Save(EndianWriter ew);
        internal virtual void LoadReflexive(EndianReader er) { }
        internal virtual void SaveReflexive(EndianWriter ew) { }

        /// <summary>
        /// Reads a whole number of 1, 2 or 4 bytes, as the sized fields (enums, flags, block
        /// indexes) store it. A byte is unsigned, a word is signed.
        /// </summary>
        internal static int ReadSized(EndianReader er, int size)
        {
            if (size == 1) return er.ReadByte();
            if (size == 2) return er.ReadInt16();
            return er.ReadInt32();
        }
        internal static void WriteSized(EndianWriter ew, int size, int value)
        {
            if (size == 1) ew.Write((byte)value);
            else if (size == 2) ew.Write((short)value);
            else ew.Write(value);
        }
    }
}
