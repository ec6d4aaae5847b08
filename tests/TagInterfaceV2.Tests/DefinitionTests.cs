/*
 * Saves a definition holding one field of each kind through an EndianWriter and reads it back with
 * an EndianReader, in both byte orders, checking the file size and every value. It then checks how
 * a block's max count limits loading, and how the reader handles a file that is missing. Sample
 * and Element define their layout through Add calls in their constructors. Each test saves one
 * instance and loads into a new one, so a value can only match if it went through the stream.
 */
using System.IO;
using TagInterfaceV2;
using Xunit;

public class DefinitionTests
{
    /// <summary>
    /// Element is the layout of each entry in Sample.Items; how many entries may exist is set by
    /// the owning Block's max count.
    /// </summary>
    class Element : Definition
    {
        public ShortInteger Index = new ShortInteger();
        public TagReference Shader = new TagReference("shdr".ToCharArray());
        public Element() { Add(Index); Add(Shader); }
    }

    class Sample : Definition
    {
        public String Name = new String();
        public String Title = new String(8);
        public String Note = new String(StringType.CString);
        public Enum Kind = new Enum();
        public Flags Bits = new Flags(FieldType.Word_Flags);
        public LongInteger Total = new LongInteger();
        public Angle Turn = new Angle();
        public RealColor Tint = new RealColor(FieldType.Real_ARGB_Color);
        public Point2D Spot = new Point2D(FieldType.Short_Integer);
        public Tag Signature = new Tag();
        public TagReference Scenario = new TagReference("scnr".ToCharArray(), false);
        public Data Pixels = new Data(false);
        public Block Items = new Block(new Element(), 4);
        public Sample()
        {
            // The order of the Add calls is the save and load order. The Pad has no field, so its
            // two bytes sit between Spot and Signature only in the stream.
            Add(Name); Add(Title); Add(Note); Add(Kind); Add(Bits); Add(Total); Add(Turn); Add(Tint);
            Add(Spot); Add(new Pad(2)); Add(Signature); Add(Scenario); Add(Pixels); Add(Items);
        }
    }

    static string TempFile()
    {
        return Path.GetTempFileName();
    }

    [Theory]
    [InlineData(EndianState.Little)]
    [InlineData(EndianState.Big)]
    public void Definition_SavesAndLoadsBackEqual_WithoutTouchingWhatPrecedesIt(EndianState state)
    {
        string file = TempFile();
        Sample saved = new Sample();
        saved.Name.Value = "levels\\test";
        saved.Title.Value = "Hi";
        saved.Note.Value = "note";
        saved.Kind.Value = 6;
        saved.Bits.Value = 0x8001;
        saved.Total.Value = 123456;
        saved.Turn.Value = 90;
        saved.Tint.Value = new float[] { 0.5f, 1, 0.25f, 0 };
        saved.Spot.FieldValue = new short[] { -3, 7 };
        saved.Signature.Value = "bitm".ToCharArray();
        saved.Scenario.FieldValue = new object[] { "levels\\a\\a", "scnr".ToCharArray() };
        saved.Pixels.FieldValue = new byte[] { 1, 2, 3, 4, 5 };
        // Resize creates both elements, but only element 1 is filled in. Element 0 keeps empty
        // values, so its path adds nothing to the tail of the file.
        saved.Items.Resize(2);
        ((Element)saved.Items[1]).Index.Value = -2;
        ((Element)saved.Items[1]).Shader.Value = "shaders\\rock";
        using (EndianWriter writer = new EndianWriter(file, state, true))
        {
            // The marker bytes come first. This proves Save writes from the current position, and
            // that Load, after the matching ReadBytes, starts there without touching the marker.
            writer.Write(new byte[] { 9, 9, 9, 9 });
            saved.Save(writer);
        }
        // 4 + strings 32 + 16 + 5; enum 2, flags 2, long 4, angle 4, colour 16, point 4, pad 2,
        // tag 4, reference 16, data 20, block 12; then the scenario path, the pixels, two
        // elements (short 2 + reference 16) and the one element path that is not empty.
        Assert.Equal(4 + 53 + 86 + 11 + 5 + 2 * 18 + 13, new FileInfo(file).Length);

        Sample loaded = new Sample();
        using (EndianReader reader = new EndianReader(file, state))
        {
            Assert.Equal(new byte[] { 9, 9, 9, 9 }, reader.ReadBytes(4));
            loaded.Load(reader);
        }
        Assert.Equal("levels\\test", loaded.Name.Value);
        Assert.Equal("Hi", loaded.Title.Value);
        Assert.Equal("note", loaded.Note.Value);
        Assert.Equal(6, loaded.Kind.Value);
        // Flags come back as a signed 16-bit value: 0x8001 is 32769, and with the sign bit set it
        // reads as 32769 - 65536 = -32767.
        Assert.Equal(0x8001 - 0x10000, loaded.Bits.Value);
        Assert.Equal(123456, (int)loaded.Total);
        // The angle is compared to three decimal places, so the stored form need not give back
        // exactly 90.
        Assert.Equal(90, loaded.Turn.Value, 3);
        Assert.Equal(saved.Tint, loaded.Tint);
        Assert.Equal(new short[] { -3, 7 }, loaded.Spot.Value);
        Assert.Equal("bitm", new string(loaded.Signature.Value));
        Assert.Equal("levels\\a\\a", loaded.Scenario.Value);
        Assert.Equal("scnr", new string(loaded.Scenario.GroupTag));
        Assert.Equal(new byte[] { 1, 2, 3, 4, 5 }, loaded.Pixels.Value);
        Assert.Equal(2, loaded.Items.Elements.Count);
        Assert.Equal(-2, (short)((Element)loaded.Items[1]).Index);
        Assert.Equal("shaders\\rock", ((Element)loaded.Items[1]).Shader.Value);
        // Element 0 was never assigned, yet its reference still carries the group tag given in
        // Element's constructor.
        Assert.Equal("shdr", new string(((Element)loaded.Items[0]).Shader.GroupTag));
    }

    [Fact]
    public void Block_LoadsUpToItsMaxCount_AndRefusesMore()
    {
        string file = TempFile();
        Block block = new Block(new Element(), 4);
        Definition owner = new Definition();
        owner.Add(block);
        // Resizing to exactly the max count, 4, writes the largest count that a block of the same
        // size accepts.
        block.Resize(4);
        using (EndianWriter writer = new EndianWriter(file, true))
            owner.Save(writer);
        Definition fits = new Definition();
        fits.Add(new Block(new Element(), 4));
        using (EndianReader reader = new EndianReader(file))
            fits.Load(reader);
        Assert.Equal(4, ((Block)fits[0]).Elements.Count);

        // The same file is loaded into a block one slot smaller: a count of 4 exceeds the max of
        // 3, so Load throws instead of returning a partial block.
        Definition tooSmall = new Definition();
        tooSmall.Add(new Block(new Element(), 3));
        using (EndianReader reader = new EndianReader(file))
            Assert.Throws<InvalidDataException>(() => tooSmall.Load(reader));
    }

    [Fact]
    public void Reader_SwallowsAnOpenFailure_AndLeavesFileNameNull()
    {
        // This is a random name in the temp folder that is never created, so opening it fails.
        string missing = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
        // The constructor must not throw here; a null FileName is the only sign that the open
        // failed. The check below shows the reader did not create the file.
        using (EndianReader reader = new EndianReader(missing, EndianState.Little))
            Assert.Null(reader.FileName);
        Assert.False(File.Exists(missing));
    }
}
