namespace TagInterfaceV2
{
    internal enum IOProcess : byte
    {
        NoReflexive,
        BlockDataBlocks,
        BlockDataOther
    }

    /// <summary>
    /// Byte-backed with implicit values 0 to 2; reordering members renumbers them.
    /// </summary>
    public enum StringType : byte
    {
        /// <summary>
        /// A normal string.
        /// </summary>
        Normal,
        /// <summary>
        /// A unicode string.
        /// </summary>
        Unicode,
        /// <summary>
        /// A Cstring.
        /// </summary>
        CString
    }
}
