/*
 * Describes tag groups and the collection used to look them up. Each TagGroup keeps a
 * four-character tag, a display name and a numeric ID packed from the tag. It can also hold a
 * parent group and a Definition for its layout. TagGroupCollection wraps a fixed array of groups,
 * finds them by tag characters, by ID or by name lookup, and exposes the array through
 * ICollection. FieldType lists the field kinds stored in one byte, with None at 0xFF.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace TagInterfaceV2
{
    public enum FieldType : byte
    {
        String,
        String_ID,
        Byte_Integer,
        Short_Integer,
        Long_Integer,
        UShort_Integer,
        ULong_Integer,
        Angle,
        Tag,

        Byte_Enum,
        Enum,
        Long_Flags,
        Word_Flags,
        UWord_Flags,
        Byte_Flags,

        Point_2D,
        Rectangle_2D,

        RGB_Color,
        ARGB_Color,

        Real,
        Real_Fraction,
        Real_Point_2D,
        Real_Point_3D,
        Real_Vector_2D,
        Real_Vector_3D,
        Real_Quaternion,
        Real_Euler_Angles_2D,
        Real_Euler_Angles_3D,
        Real_Plane_2D,
        Real_Plane_3D,
        Real_RGB_Color,
        Real_ARGB_Color,

        Short_Bounds,
        Angle_Bounds,
        Real_Bounds,
        Real_Fraction_Bounds,

        Tag_Reference,

        Block,

        Byte_Block_Index,
        Short_Block_Index,
        Long_Block_Index,

        Data,
        Pad,
        Skip,

        None = 0xFF
    }

    public enum EndianState
    {
        Little,
        Big
    }

    public class TagGroup
    {
        // Definitions
        private readonly char[] tag;
        private readonly TagGroup parent;
        private readonly string name;
        private readonly uint iD;
        private readonly Definition definition;

        public char[] Tag
        {
            get { return tag; }
        }
        public TagGroup Parent
        {
            get { return parent; }
        }
        public string Name
        {
            get { return name; }
        }
        public uint ID
        {
            get { return iD; }
        }
        public Definition Definition
        {
            get { return definition; }
        }
        /// <summary>
        /// Sentinel group with every tag char 0xFF, name "none" and ID 0xFFFFFFFF; it has no parent
        /// and no definition.
        /// </summary>
        public static readonly TagGroup Null = new TagGroup();

        protected TagGroup() { tag = new char[4]; tag[0] = tag[1] = tag[2] = tag[3] = (char)0xFF; name = "none"; iD = 0xFFFFFFFF; }

        public TagGroup(string _tag, string _name)
        {
            // The tag string must have at least four characters; only the first four feed ID and
            // the tag tests.
            tag = _tag.ToCharArray();
            name = _name;
            // Packs the low byte of each char, with the first char highest; for example, tag abcd
            // gives 0x61626364.
            iD = (uint)((byte)tag[0] << 24 | (byte)tag[1] << 16 | (byte)tag[2] << 8 | (byte)tag[3]);
        }

        public TagGroup(string tag, string name, Definition def)
            : this(tag, name)
        {
            definition = def;
        }

        public TagGroup(string tag, TagGroup _parent, string name)
            : this(tag, name)
        {
            parent = _parent;
        }

        public TagGroup(string tag, TagGroup parent, string name, Definition def)
            : this(tag, parent, name)
        {
            definition = def;
        }

        public static explicit operator char[](TagGroup value)
        {
            return value.tag;
        }
        public static explicit operator uint(TagGroup value)
        {
            return value.iD;
        }
        public static explicit operator string(TagGroup value)
        {
            return value.name;
        }
        public static explicit operator Definition(TagGroup value)
        {
            return value.definition;
        }

        /// <summary>
        /// Reverses the four chars, so abcd becomes dcba; for longer input, only the first four are
        /// kept.
        /// </summary>
        public static char[] SwapTagName(char[] tag)
        {
            char[] rv = new char[4];
            rv[0] = tag[3]; rv[1] = tag[2]; rv[2] = tag[1]; rv[3] = tag[0];
            return rv;
        }

        /// <summary>
        /// Compares only the first four characters of each array.
        /// </summary>
        public static bool TestTag(char[] tag1, char[] tag2)
        {
            if (tag1[0] == tag2[0] && tag1[1] == tag2[1] && tag1[2] == tag2[2] && tag1[3] == tag2[3])
                return true;
            else
                return false;
        }

        internal void Load(EndianReader input)
        {
            // Reads a tag from the stream and discards it; this group's fields are left unchanged.
            input.ReadTag();
        }

        internal void Save(EndianWriter output)
        {
            // Writes the packed ID rather than the tag characters.
            output.Write(iD);
        }
    }
    public class TagGroupCollection : ICollection
    {
        private readonly TagGroup[] groupTags;
        public TagGroup[] GroupTags
        {
            get { return groupTags; }
        }

        public TagGroupCollection(params TagGroup[] tag_groups)
        {
            groupTags = tag_groups;
        }

        public TagGroup this[int index]
        {
            get { return groupTags[index]; }
        }

        /// <summary>
        /// Returns the index of the first group whose tag matches, or -1 when none does.
        /// </summary>
        public int FindGroupIndex(char[] group_tag)
        {
            for (int i = 0; i < groupTags.Length; i++)
                if (TagGroup.TestTag(groupTags[i].Tag, group_tag))
                    return i;
            return -1;
        }

        /// <summary>
        /// ID is compared after a cast to int, so IDs at or above 0x80000000 must be passed as
        /// negatives; for example, 0xFFFFFFFF is passed as -1. Returns null when nothing matches.
        /// </summary>
        public char[] FindTag(int tag)
        {
            for (int i = 0; i < GroupTags.Length; i++)
                if ((int)groupTags[i].ID == tag)
                    return groupTags[i].Tag;
            return null;
        }

        public string this[char[] tag]
        {
            get
            {
                // Search for the tag group
                foreach (TagGroup group in groupTags)
                    if (TagGroup.TestTag(tag, group.Tag))
                        return group.Name;
                // Fallback name when no group's tag matches.
                return "unknown";
            }
        }

        /// <summary>
        /// When notSwapped is true, group_tag goes through ByteSwap.SwapDWord before the
        /// comparison; otherwise it is compared with each ID as given.
        /// </summary>
        public bool IsTag(int group_tag, bool notSwapped)
        {
            // group_tag is dword
            if (notSwapped)
                group_tag = ByteSwap.SwapDWord(group_tag);
            foreach (TagGroup group in groupTags)
                if (group_tag == (int)group.ID)
                    return true;
            return false;
        }

        internal void Load(EndianReader input)
        {
            // Each group does one tag read, in array order.
            foreach (TagGroup group in groupTags)
                group.Load(input);
        }

        internal void Save(EndianWriter output)
        {
            foreach (TagGroup group in groupTags)
                group.Save(output);
        }

        #region ICollection Members

        public bool IsSynchronized
        {
            // The ICollection members pass straight through to the backing array.
            get { return groupTags.IsSynchronized; }
        }

        public int Count
        {
            get { return groupTags.Length; }
        }

        public void CopyTo(Array array, int index)
        {
            groupTags.CopyTo(array, index);
        }

        public object SyncRoot
        {
            get { return groupTags.SyncRoot; }
        }

        #endregion

        #region IEnumerable Members

        public IEnumerator GetEnumerator()
        {
            return groupTags.GetEnumerator();
        }

        #endregion
    }
}
