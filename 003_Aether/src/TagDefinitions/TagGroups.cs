/*
 * Holds shared TagGroup instances, each built from a four-character group tag and a readable group
 * name; scenario_group takes the obje and sbsp tags from here to type its tag references.
 */
using TagInterfaceV2;

namespace Aether.TagDefinitions
{
    /// <summary>
    /// The tag groups that the project's references name.
    /// </summary>
    public static class TagGroups
    {
        public static readonly TagGroup scen = new TagGroup("scen", "scenery");
        public static readonly TagGroup obje = new TagGroup("obje", "object");
        public static readonly TagGroup sbsp = new TagGroup("sbsp", "scenario_structure_bsp");
        public static readonly TagGroup bitm = new TagGroup("bitm", "bitmap");
        public static readonly TagGroup shdr = new TagGroup("shdr", "shader");
        public static readonly TagGroup scnr = new TagGroup("scnr", "scenario");
    }
}
