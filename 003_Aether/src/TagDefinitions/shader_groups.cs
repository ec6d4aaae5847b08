/*
 * Describes the byte layout of each shader tag body as an ordered list of fields, so that the
 * bitmap, shader and lens flare references inside can be reached. Each constructor adds its fields
 * in order and puts Pad entries between them. A Pad skips its byte count on Load and writes that
 * many zeros on Save, so the pad lengths alone place each reference at its offset. Saving through
 * these definitions also zeroes every padded byte. The transparent kinds add blocks whose nested
 * definitions describe one element each, and extra_layers elements point on to further shader
 * tags.
 */
using TagInterfaceV2;

namespace Aether.TagDefinitions
{
    // The ten shader tag bodies. Only their bitmap references, the lens flare references and the
    // map and extra layer blocks are read; the rest is padding.

    public class shader_group : Definition
    {
        /// <summary>
        /// Nothing in this body is read, so loading it consumes 40 bytes and saving writes 40 zero
        /// bytes.
        /// </summary>
        public shader_group()
        {
            // Radiosity, lighting and material properties shared by every shader.
            this.Add(new Pad(40));
        }
    }

    public class shader_environment_group : Definition
    {
        /// <summary>
        /// Built with only the flag argument, unlike the bitmap references below, which also name
        /// the bitm group.
        /// </summary>
        public TagReference LensFlare = new TagReference(false);
        public TagReference BaseMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference PrimaryDetailMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference SecondaryDetailMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference MicroDetailMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference BumpMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference Map = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference ReflectionCubeMap = new TagReference(TagGroups.bitm.Tag, false);

        public shader_environment_group()
        {
            // Pad counts are the bytes between references: 48 bytes precede LensFlare and 72 more
            // separate it from BaseMap. Changing any one count shifts every later reference.
            this.Add(new Pad(48));
            this.Add(LensFlare);
            this.Add(new Pad(72));
            this.Add(BaseMap);
            this.Add(new Pad(32));
            this.Add(PrimaryDetailMap);
            // Only 4 bytes separate the two detail maps, against 32 on most other gaps here.
            this.Add(new Pad(4));
            this.Add(SecondaryDetailMap);
            this.Add(new Pad(32));
            this.Add(MicroDetailMap);
            this.Add(new Pad(28));
            this.Add(BumpMap);
            // Self-illumination colours and animation; Map is the self-illumination map.
            this.Add(new Pad(284));
            this.Add(Map);
            this.Add(new Pad(192));
            this.Add(ReflectionCubeMap);
            this.Add(new Pad(16));
        }
    }

    public class shader_model_group : Definition
    {
        public TagReference BaseMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference MultiPurposeMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference DetailMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference ReflectionCubeMap = new TagReference(TagGroups.bitm.Tag, false);

        public shader_model_group()
        {
            // The 164 bytes in front of BaseMap are skipped whole. Then come 8 bytes to
            // MultiPurposeMap, 16 to DetailMap and 120 to ReflectionCubeMap, with a 68-byte tail.
            this.Add(new Pad(164));
            this.Add(BaseMap);
            this.Add(new Pad(8));
            this.Add(MultiPurposeMap);
            this.Add(new Pad(16));
            this.Add(DetailMap);
            this.Add(new Pad(120));
            this.Add(ReflectionCubeMap);
            this.Add(new Pad(68));
        }
    }

    public class shader_transparent_chicago_group : Definition
    {
        public TagReference LensFlare = new TagReference(false);
        /// <summary>
        /// The element layout of this block is the nested extra_layers class below. The 4 is passed
        /// to Block as given.
        /// </summary>
        public Block ExtraLayers = new Block(new extra_layers(), 4);
        public Block Maps = new Block(new maps(), 4);

        public shader_transparent_chicago_group()
        {
            // The 56 skipped bytes, then LensFlare, then the two block fields back to back with no
            // padding, then a 12-byte tail.
            this.Add(new Pad(56));
            this.Add(LensFlare);
            this.Add(ExtraLayers);
            this.Add(Maps);
            this.Add(new Pad(12));
        }

        /// <summary>
        /// Each element is a single shader reference and nothing more. This nested type is separate
        /// from the same-named types in the extended and generic shaders, so editing one leaves the
        /// others as they are.
        /// </summary>
        public class extra_layers : Definition
        {
            public TagReference Shader = new TagReference(TagGroups.shdr.Tag);

            public extra_layers()
            {
                this.Add(Shader);
            }
        }

        public class maps : Definition
        {
            public TagReference Map = new TagReference(TagGroups.bitm.Tag);

            public maps()
            {
                // Flags, colour and alpha functions, map scale, offset and rotation.
                this.Add(new Pad(108));
                this.Add(Map);
                // Texture animation.
                this.Add(new Pad(96));
            }
        }
    }

    public class shader_transparent_chicago_extended_group : Definition
    {
        public TagReference LensFlare = new TagReference(false);
        public Block ExtraLayers = new Block(new extra_layers(), 4);
        public Block FourStageMaps = new Block(new four_stage_maps(), 4);
        /// <summary>
        /// This block is built with 2 where the other blocks in this file pass 4.
        /// </summary>
        public Block TwoStageMaps = new Block(new two_stage_maps(), 2);

        public shader_transparent_chicago_extended_group()
        {
            // The head matches the plain variant: 56 bytes, then LensFlare. Three block fields
            // follow in a row, then the same 12-byte tail.
            this.Add(new Pad(56));
            this.Add(LensFlare);
            this.Add(ExtraLayers);
            this.Add(FourStageMaps);
            this.Add(TwoStageMaps);
            this.Add(new Pad(12));
        }

        public class extra_layers : Definition
        {
            public TagReference Shader = new TagReference(TagGroups.shdr.Tag);

            public extra_layers()
            {
                this.Add(Shader);
            }
        }

        public class four_stage_maps : Definition
        {
            public TagReference Map = new TagReference(TagGroups.bitm.Tag);

            public four_stage_maps()
            {
                this.Add(new Pad(108));
                this.Add(Map);
                this.Add(new Pad(96));
            }
        }

        /// <summary>
        /// The field layout is identical to four_stage_maps but kept as its own type, so either can
        /// change without touching the other.
        /// </summary>
        public class two_stage_maps : Definition
        {
            public TagReference Map = new TagReference(TagGroups.bitm.Tag);

            public two_stage_maps()
            {
                this.Add(new Pad(108));
                this.Add(Map);
                this.Add(new Pad(96));
            }
        }
    }

    public class shader_transparent_generic_group : Definition
    {
        public TagReference LensFlare = new TagReference(false);
        public Block ExtraLayers = new Block(new extra_layers(), 4);
        public Block Maps = new Block(new maps(), 4);

        public shader_transparent_generic_group()
        {
            // The head matches the other transparent kinds: 56 bytes, LensFlare, then the blocks.
            this.Add(new Pad(56));
            this.Add(LensFlare);
            this.Add(ExtraLayers);
            this.Add(Maps);
            // Stages.
            this.Add(new Pad(12));
        }

        public class extra_layers : Definition
        {
            public TagReference Shader = new TagReference(TagGroups.shdr.Tag);

            public extra_layers()
            {
                this.Add(Shader);
            }
        }

        public class maps : Definition
        {
            public TagReference Map = new TagReference(TagGroups.bitm.Tag);

            public maps()
            {
                // These elements are shorter than the other staged maps: 28 bytes before Map and
                // 56 after, against 108 and 96.
                this.Add(new Pad(28));
                this.Add(Map);
                this.Add(new Pad(56));
            }
        }
    }

    public class shader_transparent_glass_group : Definition
    {
        public TagReference BackgroundTintMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference ReflectionMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference BumpMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference DiffuseMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference DiffuseDetailMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference SpecularMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference SpecularDetailMap = new TagReference(TagGroups.bitm.Tag, false);

        public shader_transparent_glass_group()
        {
            // 100 bytes are skipped before BackgroundTintMap. The references then come in tightly
            // packed pairs with 4-byte gaps: ReflectionMap and BumpMap, DiffuseMap and
            // DiffuseDetailMap, SpecularMap and SpecularDetailMap.
            this.Add(new Pad(100));
            this.Add(BackgroundTintMap);
            this.Add(new Pad(56));
            this.Add(ReflectionMap);
            this.Add(new Pad(4));
            this.Add(BumpMap);
            this.Add(new Pad(136));
            this.Add(DiffuseMap);
            this.Add(new Pad(4));
            this.Add(DiffuseDetailMap);
            this.Add(new Pad(36));
            this.Add(SpecularMap);
            this.Add(new Pad(4));
            this.Add(SpecularDetailMap);
            this.Add(new Pad(28));
        }
    }

    public class shader_transparent_meter_group : Definition
    {
        public TagReference Map = new TagReference(TagGroups.bitm.Tag, false);

        public shader_transparent_meter_group()
        {
            // There is one reference only: 76 bytes before Map and 168 after.
            this.Add(new Pad(76));
            this.Add(Map);
            this.Add(new Pad(168));
        }
    }

    public class shader_transparent_plasma_group : Definition
    {
        public TagReference PrimaryNoiseMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference SecondaryNoiseMap = new TagReference(TagGroups.bitm.Tag, false);

        public shader_transparent_plasma_group()
        {
            // 212 bytes come before PrimaryNoiseMap, 56 lie between the two noise maps and 32
            // follow.
            this.Add(new Pad(212));
            this.Add(PrimaryNoiseMap);
            this.Add(new Pad(56));
            this.Add(SecondaryNoiseMap);
            this.Add(new Pad(32));
        }
    }

    public class shader_transparent_water_group : Definition
    {
        public TagReference BaseMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference ReflectionMap = new TagReference(TagGroups.bitm.Tag, false);
        public TagReference RippleMaps = new TagReference(TagGroups.bitm.Tag, false);

        public shader_transparent_water_group()
        {
            // The order is 76 bytes, BaseMap, 64, ReflectionMap, 28, RippleMaps, then the 104-byte
            // tail. RippleMaps is one bitmap reference like the others.
            this.Add(new Pad(76));
            this.Add(BaseMap);
            this.Add(new Pad(64));
            this.Add(ReflectionMap);
            this.Add(new Pad(28));
            this.Add(RippleMaps);
            // Ripple animation and the ripples block.
            this.Add(new Pad(104));
        }
    }
}
