/*
 * Declares a definition with three field objects (an enum type, a short resource index and a long
 * tag index) and passes each to the inherited Add in that order on construction.
 */
using System;
using TagInterfaceV2;
using System.Windows.Forms;

namespace Aether.TagDefinitions
{
    public class predicted_resource_block : Definition
    {
        TagInterfaceV2.Enum Type = new TagInterfaceV2.Enum();
        ShortInteger ResourceIndex = new ShortInteger();
        LongInteger TagIndex = new LongInteger();

        public predicted_resource_block()
        {
            Add(Type);
            Add(ResourceIndex);
            Add(TagIndex);
        }
    }
}
