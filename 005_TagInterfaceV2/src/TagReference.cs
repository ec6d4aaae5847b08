/*
 * Holds a reference to another tag: a group tag and a file path. It is a reflexive field, so its
 * 16-byte header is handled separately from the path text, which is read or written later as a C
 * string. The header holds the group tag, an offset, the path length and one more int. On save,
 * the header gets a zero placeholder that Save overwrites with the path's position, so
 * SaveReflexive must run first on the same writer.
 */
using System.IO;

namespace TagInterfaceV2
{
    public class TagReference : Field
    {
        public char[] GroupTag = new char[4];
        public string Value = string.Empty;

        private int Length;
        private int relativeOffset;
        private int reflexiveOffset;

        public override object FieldValue
        {
            // Packs Value and GroupTag into a two-item array; the setter expects the same order,
            // string first.
            get { return new object[] { Value, GroupTag }; ; }
            set 
            {
                object[] fieldValues = value as object[];
                Value = fieldValues[0] as string;
                GroupTag = fieldValues[1] as char[];
            }
        }

        public TagReference() : base()
        {
            isReflexive = true;
            isInline = true;
        }
        public TagReference(bool IsInBlock)
            : base()
        {
            isReflexive = true;
            isInline = IsInBlock;
        }
        /// <summary>
        /// The tag array is stored as given, not copied, so clones made through these constructors
        /// share GroupTag with their source.
        /// </summary>
        public TagReference(char[] tag) : this() { GroupTag = tag; }
        public TagReference(char[] tag, bool IsInBlock)
            : this()
        {
            GroupTag = tag;
            isInline = IsInBlock;
        }
        public TagReference(char[] tag, string file) : this(tag)
        {
            Value = file;
            Length = Value.Length;
        }
        public TagReference(char[] tag, string file, bool IsInBlock)
            : this(tag)
        {
            Value = file;
            Length = Value.Length;
            isInline = IsInBlock;
        }
        public TagReference(TagGroup tag, string file) : this(tag.Tag, file) { }
        public TagReference(TagGroup tag, string file, bool IsInBlock)
            : this(tag.Tag, file)
        {
            isInline = IsInBlock;
        }
        public TagReference(TagReference value)
            : this(value.GroupTag, value.Value)
        {
            Length = value.Length;
        }
        public TagReference(TagReference value, bool IsInBlock)
            : this(value.GroupTag, value.Value)
        {
            Length = value.Length;
            isInline = IsInBlock;
        }
        public override object Clone()
        {
            return new TagReference(this);
        }

        public override string ToString()
        {
            // Shows only the last path segment; for example, a/b/c gives c.
            return Path.GetFileName(Value);
        }

        internal override void LoadReflexive(EndianReader er)
        {
            // Read in file group and file name size
            GroupTag = er.ReadTag();
            relativeOffset = er.ReadInt32();
            Length = er.ReadInt32();
            er.ReadInt32(); // Skip this
        }

        /// <summary>
        /// A stored length of zero leaves Value as it was, which is string.Empty for a new
        /// reference. Otherwise the path is read from the reader's current position.
        /// </summary>
        internal override void Load(EndianReader er)
        {
            // read in files, if length > 0
            if (Length != 0)
                Value = er.ReadCString();
        }

        internal override void SaveReflexive(EndianWriter ew)
        {
            ew.WriteTag(GroupTag);
            reflexiveOffset = ew.Position;
            ew.Write(0); // Placeholder for later writing
            ew.Write(Value.Length);
            ew.Write(-1);
        }

        internal override void Save(EndianWriter ew)
        {
            // Same back-patching as Block.Save: remember the current position, write it into the
            // placeholder, then return and write the path there.
            relativeOffset = ew.Position;
            ew.Position = reflexiveOffset;
            ew.Write(relativeOffset);
            ew.Position = relativeOffset;
            ew.Write(Value, true);
        }
    }
}
