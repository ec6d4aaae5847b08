/*
 * Describes the scenario tag body as an ordered list of fields: named Blocks for predicted
 * resources, object placements, their palettes and structure BSPs, with Pad fields covering every
 * section between them. The constructor's Add order is the byte layout, so each field's offset is
 * the sum of everything added before it. Each placement holds a Type index into its kind's
 * palette, and the Get…Palette methods turn such an index into the palette entry that carries the
 * object tag reference.
 */
using TagInterfaceV2;

namespace Aether.TagDefinitions
{
    /// <summary>
    /// The scenario tag body (1456 bytes). Only the object placements, their palettes, the
    /// predicted resources and the structure BSP references are read; the rest is padding, so
    /// the blocks it covers are expected to be empty.
    /// </summary>
    public class scenario_group : Definition
    {
        /// <summary>
        /// Each Block is built from a fresh element definition that lays out one element; the
        /// palette Blocks must use scenario_object_palette_block, since the Get…Palette methods
        /// cast their elements to it.
        /// </summary>
        public Block PredictedResources = new Block(new predicted_resource_block(), 1024);
        public Block Scenery = new Block(new scenario_scenery_block(), 2000);
        public Block SceneryPalette = new Block(new scenario_object_palette_block(), 100);
        public Block Machines = new Block(new scenario_machine_block(), 400);
        public Block MachinePalette = new Block(new scenario_object_palette_block(), 100);
        public Block Controls = new Block(new scenario_control_block(), 100);
        public Block ControlPalette = new Block(new scenario_object_palette_block(), 100);
        public Block LightFixtures = new Block(new scenario_light_fixture_block(), 500);
        public Block LightFixturePalette = new Block(new scenario_object_palette_block(), 100);
        public Block SoundScenery = new Block(new scenario_sound_scenery_block(), 2000);
        public Block SoundSceneryPalette = new Block(new scenario_object_palette_block(), 100);
        public Block StructureBsps = new Block(new scenario_structure_bsp_block(), 16);

        /// <summary>
        /// The pads sum to 236 + 280 + 108 + 688 = 1312 bytes; against the 1456 bytes in the
        /// summary that leaves 144 for the 12 Blocks, 12 each, putting PredictedResources at offset
        /// 236, Scenery at 528 and StructureBsps at 1444.
        /// </summary>
        public scenario_group()
        {
            // Don't/won't/can't use references, skies, type, flags, child scenarios, local north.
            this.Add(new Pad(236));
            this.Add(PredictedResources);
            // Functions, editor scenario data, comments, object names.
            this.Add(new Pad(280));
            this.Add(Scenery);
            this.Add(SceneryPalette);
            // Bipeds, vehicles, equipment and weapons with their palettes, device groups.
            this.Add(new Pad(108));
            // These eight Blocks follow back to back with no padding, so inserting or moving one
            // shifts every later block and the 688-byte pad.
            this.Add(Machines);
            this.Add(MachinePalette);
            this.Add(Controls);
            this.Add(ControlPalette);
            this.Add(LightFixtures);
            this.Add(LightFixturePalette);
            this.Add(SoundScenery);
            this.Add(SoundSceneryPalette);
            // Player starts to cutscenes, custom object names, chapter titles, hud messages.
            this.Add(new Pad(688));
            this.Add(StructureBsps);
        }

        /// <summary>
        /// element is a palette index such as a placement's Type value; the other four getters do
        /// the same on their own palettes.
        /// </summary>
        public scenario_object_palette_block GetSceneryPalette(int element)
        {
            return (scenario_object_palette_block)SceneryPalette[element];
        }
        public scenario_object_palette_block GetMachinePalette(int element)
        {
            return (scenario_object_palette_block)MachinePalette[element];
        }
        public scenario_object_palette_block GetControlPalette(int element)
        {
            return (scenario_object_palette_block)ControlPalette[element];
        }
        public scenario_object_palette_block GetLightFixturePalette(int element)
        {
            return (scenario_object_palette_block)LightFixturePalette[element];
        }
        public scenario_object_palette_block GetSoundSceneryPalette(int element)
        {
            return (scenario_object_palette_block)SoundSceneryPalette[element];
        }

        #region Object Blocks
        /// <summary>
        /// Each placement starts with its palette index, name index, flags and permutation, then
        /// position and rotation; the kinds differ only in what follows.
        /// </summary>
        public class scenario_scenery_block : Definition
        {
            /// <summary>
            /// As a short block index, Type takes 2 bytes, so with the 6-byte pad Position starts 8
            /// bytes into the element.
            /// </summary>
            public BlockIndex Type = new BlockIndex(FieldType.Short_Block_Index);
            public RealPoint3D Position = new RealPoint3D();
            public RealEulerAngles3D Rotation = new RealEulerAngles3D();

            public scenario_scenery_block()
            {
                this.Add(Type);
                this.Add(new Pad(6));
                this.Add(Position);
                this.Add(Rotation);
                // The trailing pad sets the element length: with three reals each for Position and
                // Rotation, a scenery element is 2 + 6 + 12 + 12 + 40 = 72 bytes.
                this.Add(new Pad(40));
            }
        }

        public class scenario_machine_block : Definition
        {
            public BlockIndex Type = new BlockIndex(FieldType.Short_Block_Index);
            public RealPoint3D Position = new RealPoint3D();
            public RealEulerAngles3D Rotation = new RealEulerAngles3D();

            public scenario_machine_block()
            {
                this.Add(Type);
                this.Add(new Pad(6));
                this.Add(Position);
                this.Add(Rotation);
                // A 32-byte tail gives 64 bytes per machine; controls share this exact layout.
                this.Add(new Pad(32));
            }
        }

        public class scenario_control_block : Definition
        {
            public BlockIndex Type = new BlockIndex(FieldType.Short_Block_Index);
            public RealPoint3D Position = new RealPoint3D();
            public RealEulerAngles3D Rotation = new RealEulerAngles3D();

            public scenario_control_block()
            {
                this.Add(Type);
                this.Add(new Pad(6));
                this.Add(Position);
                this.Add(Rotation);
                this.Add(new Pad(32));
            }
        }

        public class scenario_light_fixture_block : Definition
        {
            public BlockIndex Type = new BlockIndex(FieldType.Short_Block_Index);
            public RealPoint3D Position = new RealPoint3D();
            public RealEulerAngles3D Rotation = new RealEulerAngles3D();

            public scenario_light_fixture_block()
            {
                this.Add(Type);
                this.Add(new Pad(6));
                this.Add(Position);
                this.Add(Rotation);
                // Light fixtures have the longest tail, 56 bytes, for 88 per element.
                this.Add(new Pad(56));
            }
        }

        public class scenario_sound_scenery_block : Definition
        {
            public BlockIndex Type = new BlockIndex(FieldType.Short_Block_Index);
            public RealPoint3D Position = new RealPoint3D();
            public RealEulerAngles3D Rotation = new RealEulerAngles3D();

            public scenario_sound_scenery_block()
            {
                this.Add(Type);
                this.Add(new Pad(6));
                this.Add(Position);
                this.Add(Rotation);
                // Only 8 trailing bytes, for 40 per element; a wrong size here misaligns every
                // later sound scenery placement.
                this.Add(new Pad(8));
            }
        }

        /// <summary>
        /// A palette entry of any object kind: the object tag, then padding.
        /// </summary>
        public class scenario_object_palette_block : Definition
        {
            /// <summary>
            /// Every palette entry is the object reference plus 32 bytes, whatever kind of object
            /// its palette lists.
            /// </summary>
            public TagReference Name = new TagReference(TagGroups.obje.Tag);

            public scenario_object_palette_block()
            {
                this.Add(Name);
                this.Add(new Pad(32));
            }
        }
        #endregion

        public class scenario_structure_bsp_block : Definition
        {
            public TagReference Reference = new TagReference(TagGroups.sbsp.Tag);

            public scenario_structure_bsp_block()
            {
                // BSP start, size and address, then padding.
                this.Add(new Pad(16));
                // Read after the 16 skipped bytes, this reference is the only part of each BSP
                // entry kept.
                this.Add(Reference);
            }
        }
    }
}
