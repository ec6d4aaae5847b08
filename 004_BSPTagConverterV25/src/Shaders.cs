/*
 * Reads big-endian shader tag files and pulls out the paths of the bitmaps they reference.
 * ShaderParser.GetShader opens a file, takes its extension as the tag type, and passes both to
 * ShaderBase.Initialise. Initialise fills the one matching struct and copies that struct's main
 * map into MainDiffuse. Each struct reads int32 path lengths at fixed offsets, then reads the
 * paths from the string data at the end of the file. There the paths sit one after another in
 * field order, each followed by one terminator byte and present only when its length is above
 * zero. Because each path's position depends on every length before it, the reads must stay in
 * field order.
 */
using System;
using System.IO;
using TagInterfaceV2;

namespace BSP_Tag_Converter_V2_5
{
    class ShaderParser
    {
        /// <summary>
        /// Uses the extension minus its dot as the type, so a file named x.shader_model is parsed
        /// as "shader_model". An extension that matches no case in Initialise gives a ShaderBase
        /// with only ShaderType and ShaderName set.
        /// </summary>
        public ShaderBase GetShader(string ShaderFile)
        {
            EndianReader EReader = new EndianReader(ShaderFile, EndianState.Big);

            ShaderBase SB = new ShaderBase();

            SB.Initialise(EReader, Path.GetExtension(ShaderFile).Replace(".", ""));

            return SB;
        }

        /// <summary>
        /// Maps a four-letter class code to the full type name that ShaderBase.Initialise switches
        /// on; for example, "senv" gives "shader_environment". Any other code gives "unknowntag",
        /// which Initialise does not match.
        /// </summary>
        public string BlamType(string BlamDefinition)
        {
            switch (BlamDefinition)
            {
                case "shdr":
                    return "shader";
                case "senv":
                    return "shader_environment";
                case "soso":
                    return "shader_model";
                case "schi":
                    return "shader_transparent_chicago";
                case "scex":
                    return "shader_transparent_chicago_extended";
                case "sotr":
                    return "shader_transparent_generic";
                case "sgla":
                    return "shader_transparent_glass";
                case "smet":
                    return "shader_transparent_meter";
                case "spla":
                    return "shader_transparent_plasma";
                case "swat":
                    return "shader_transparent_water";
                default:
                    return "unknowntag";
            }
        }
    }

    public struct ShaderBase
    {
        //Vars
        public string ShaderType;
        public string ShaderName;
        public string MainDiffuse;

        public Shader _Shader;
        public ShaderEnvironment Shader_Environment;
        public ShaderModel Shader_Model;
        public ShaderTransparentChicago Shader_Transparent_Chicago;
        public ShaderTransparentChicagoExtended Shader_Transparent_Chicago_Extended;
        public ShaderTransparentGeneric Shader_Transparent_Generic;
        public ShaderTransparentGlass Shader_Transparent_Glass;
        public ShaderTransparentMeter Shader_Transparent_Meter;
        public ShaderTransparentPlasma Shader_Transparent_Plasma;
        public ShaderTransparentWater Shader_Transparent_Water;

        //Methods
        public void Initialise(EndianReader EReader, string TagType)
        {
            ShaderType = TagType;

            // ShaderName is the file name without its directory or extension, taken from the
            // reader's file name.
            ShaderName = Path.GetFileNameWithoutExtension(EReader.FileName);

            // Only the struct matching TagType is created and read; the others keep their
            // defaults. MainDiffuse stays null for "shader", which has no maps, and for any
            // unlisted type.
            switch (TagType)
            {                    
                // The plain shader struct has no fields, so nothing is read from the file for this
                // type.
                case "shader":
                    _Shader = new Shader();
                    break;
                case "shader_environment":
                    Shader_Environment = new ShaderEnvironment();
                    
                    Shader_Environment.Initialise(EReader);

                    MainDiffuse = Shader_Environment.DiffuseMap;
                    break;
                case "shader_model":
                    Shader_Model = new ShaderModel();

                    Shader_Model.Initialise(EReader);

                    MainDiffuse = Shader_Model.DiffuseMap;
                    break;
                case "shader_transparent_chicago":
                    Shader_Transparent_Chicago = new ShaderTransparentChicago();
                    
                    Shader_Transparent_Chicago.Initialise(EReader);

                    // List-based types use their first path as the main map. Maps holds only
                    // non-empty paths, so Maps[0] is the first path present, not necessarily the
                    // first element's.
                    if (Shader_Transparent_Chicago.Maps.Length > 0)
                        MainDiffuse = Shader_Transparent_Chicago.Maps[0];
                    else
                        MainDiffuse = null;
                    break;
                case "shader_transparent_chicago_extended":
                    Shader_Transparent_Chicago_Extended = new ShaderTransparentChicagoExtended();

                    Shader_Transparent_Chicago_Extended.Initialise(EReader);

                    if (Shader_Transparent_Chicago_Extended.FourStageMaps.Length > 0)
                        MainDiffuse = Shader_Transparent_Chicago_Extended.FourStageMaps[0];
                    else
                        MainDiffuse = null;
                    break;
                case "shader_transparent_generic":
                    Shader_Transparent_Generic = new ShaderTransparentGeneric();

                    Shader_Transparent_Generic.Initialise(EReader);

                    if (Shader_Transparent_Generic.Maps.Length > 0)
                        MainDiffuse = Shader_Transparent_Generic.Maps[0];
                    else
                        MainDiffuse = null;
                    break;
                case "shader_transparent_glass":
                    Shader_Transparent_Glass = new ShaderTransparentGlass();

                    Shader_Transparent_Glass.Initialise(EReader);

                    MainDiffuse = Shader_Transparent_Glass.DiffuseMap;
                    break;
                case "shader_transparent_meter":
                    Shader_Transparent_Meter = new ShaderTransparentMeter();

                    Shader_Transparent_Meter.Initialise(EReader);

                    MainDiffuse = Shader_Transparent_Meter.Map;
                    break;
                case "shader_transparent_plasma":
                    Shader_Transparent_Plasma = new ShaderTransparentPlasma();

                    Shader_Transparent_Plasma.Initialise(EReader);

                    // Plasma's primary noise map is the path used as MainDiffuse for this type.
                    MainDiffuse = Shader_Transparent_Plasma.PrimaryNoiseMap;
                    break;
                case "shader_transparent_water":
                    Shader_Transparent_Water = new ShaderTransparentWater();

                    Shader_Transparent_Water.Initialise(EReader);

                    MainDiffuse = Shader_Transparent_Water.BaseMap;
                    break;
            }
        }
    }

    /// <summary>
    /// A plain "shader" tag: it lists no maps.
    /// </summary>
    public struct Shader
    {
    }

    public struct ShaderEnvironment
    {
        //Vars
        public string DiffuseMap;
        public string PrimaryDetailMap;
        public string SecondaryDetailMap;
        public string MicroDetailMap;
        public string BumpMap;
        public string SelfIlluminationMap;
        public string CubeMap;

        //Methods
        internal void Initialise(EndianReader EReader)
        {
            // String data begins at 900. From there pos moves forward past each present path and
            // its terminator byte.
            int pos = 252 + 568 + 80;
            int mapsize = 0;

            EReader.Position = 120; //Base map size
            mapsize = EReader.ReadInt32();

            // The base map's path is not kept, but when present it still takes up its length plus
            // one byte, so pos must skip it or every later path would be read from the wrong
            // place. Example: a base length of 20 moves pos from 900 to 921.
            if (mapsize > 0)
                pos += mapsize + 1;


            EReader.Position = 208; //Diffuse map size
            mapsize = EReader.ReadInt32();

            // A length of zero or less means the field is empty: nothing is read, the map field
            // stays null and pos does not move. Continuing the example, a diffuse length of 30 is
            // read from 921 and leaves pos at 952.
            if (mapsize > 0)
            {
                EReader.Position = pos;
                DiffuseMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;                
            }            
            
            EReader.Position = 256; //Primary detail size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                PrimaryDetailMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }
            
            EReader.Position = 276; //Secondary detail size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                SecondaryDetailMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }
            
            EReader.Position = 324; //Micro detail size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                MicroDetailMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }
            
            EReader.Position = 368; //Bump map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                BumpMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }
            
            EReader.Position = 668; //Self illumination size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                SelfIlluminationMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }
            
            EReader.Position = 876; //Cube map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                CubeMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }
        }
    }

    public struct ShaderModel
    {
        //Vars
        public string DiffuseMap;
        public string MultiPurposeMap;
        public string DetailMap;
        public string CubeMap;

        //Methods
        internal void Initialise(EndianReader EReader)
        {
            // String data begins at 504. The four lengths are read in field order, at 236, 260,
            // 292 and 428, and each present path advances pos by its length plus one.
            int pos = 252 + 252;
            int mapsize = 0;

            EReader.Position = 236; //Diffuse map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                DiffuseMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }

            EReader.Position = 260; //Multipurpose map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                MultiPurposeMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }

            EReader.Position = 292; //Detail map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                DetailMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }

            EReader.Position = 428; //Cube map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                CubeMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }
        }
    }

    public struct ShaderTransparentChicago
    {
        //Vars
        public string[] Maps;

        //Methods
        internal void Initialise(EndianReader EReader)
        {
            // Fixed data ends at 172. The base map's path, if any, comes first in the string data
            // and is only skipped.
            int pos = 84 + 88;
            int mapsize = 0;


            //Base map
            EReader.Position = 128; //Base map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
                pos += mapsize + 1;


            //Extra layers
            EReader.Position = 136; //Maps block count

            int Maps_Block_Count = EReader.ReadInt32();

            int Extra_Layers_Maps_Size = 0;

            // Each extra layer element is 16 bytes starting at pos, with its path length at +8.
            // Only the bytes of non-empty paths are summed, each plus one terminator byte.
            for (int i = 0; i < Maps_Block_Count; i++)
            {
                EReader.Position = pos + ((i * 16) + 8);

                mapsize = EReader.ReadInt32();

                if (mapsize > 0)
                    Extra_Layers_Maps_Size += mapsize + 1;
            }


            //Maps
            int mapblocksize = pos + Extra_Layers_Maps_Size;

            // mapblocksize is pos plus those path bytes, and the map elements begin there.
            // Example: a base length of 10 gives pos 183; one extra layer with length 12 is read
            // at 191 and adds 13, so the elements start at 196.
            EReader.Position = 148; //Block 4 count

            int Block_Four_Count = EReader.ReadInt32();

            Maps = new string[0];

            int ms_pos = 0;

            // Each map element is 220 bytes, with its path length at +116. All elements come first
            // and their paths follow in order, so a path starts at mapblocksize plus count times
            // 220, plus ms_pos bytes of earlier non-empty paths.
            for (int i = 0; i < Block_Four_Count; i++)
            {
                EReader.Position = (mapblocksize + (i * 220)) + (108 + 8);

                mapsize = EReader.ReadInt32();

                if (mapsize > 0)
                {
                    // Example: with elements at 196 and a count of two, a first path of length 15
                    // is read at 636 and ms_pos becomes 16. A second element with length 0 adds
                    // nothing.
                    EReader.Position = mapblocksize + ms_pos + (Block_Four_Count * 220);

                    // Maps grows by one for each non-empty path, so its indices need not match
                    // element indices, and it stays empty when the count is zero.
                    Array.Resize(ref Maps, Maps.Length + 1);
                    Maps[Maps.Length - 1] = EReader.ReadASCIIString(mapsize);

                    ms_pos += mapsize + 1;
                }
            }
        }
    }

    public struct ShaderTransparentChicagoExtended
    {
        //Vars
        public string[] FourStageMaps;
        public string[] TwoStageMaps;

        //Methods
        internal void Initialise(EndianReader EReader)
        {
            // Follows the plain chicago reader but fixed data ends at 184. Two lists of 220-byte
            // elements follow: the four-stage list, with its count at 148, and then the two-stage
            // list, with its count at 160.
            int pos = 96 + 88;
            int mapsize = 0;


            //Base map
            EReader.Position = 128; //Base map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
                pos += mapsize + 1;


            //Extra layers
            EReader.Position = 136; //Maps block count

            int Maps_Block_Count = EReader.ReadInt32();

            int Extra_Layers_Maps_Size = 0;

            for (int i = 0; i < Maps_Block_Count; i++)
            {
                EReader.Position = pos + ((i * 16) + 8);

                mapsize = EReader.ReadInt32();

                if (mapsize > 0)
                    Extra_Layers_Maps_Size += mapsize + 1;
            }


            //Maps
            int mapblocksize = pos + Extra_Layers_Maps_Size;


            //Four Stage
            EReader.Position = 148; //Block 4 count

            int Block_Four_Count = EReader.ReadInt32();

            FourStageMaps = new string[0];

            int ms_pos = 0;

            for (int i = 0; i < Block_Four_Count; i++)
            {
                EReader.Position = (mapblocksize + (i * 220)) + (108 + 8);

                mapsize = EReader.ReadInt32();

                if (mapsize > 0)
                {
                    EReader.Position = mapblocksize + ms_pos + (Block_Four_Count * 220);

                    Array.Resize(ref FourStageMaps, FourStageMaps.Length + 1);
                    FourStageMaps[FourStageMaps.Length - 1] = EReader.ReadASCIIString(mapsize);

                    // ms_pos counts each path plus its terminator, so after the loop it equals the
                    // total path bytes that are added to mapblocksize below.
                    ms_pos += mapsize + 1;
                }
            }

            // Shifts the base past the four-stage elements and path strings, so the two-stage
            // elements are located from there.
            mapblocksize += ms_pos + (Block_Four_Count * 220);


            //Two Stage
            EReader.Position = 160; //Block 2 count

            // The four-stage count variable is reused for the two-stage count. The loop below uses
            // it both to step through elements and to find where their paths begin.
            Block_Four_Count = EReader.ReadInt32();

            TwoStageMaps = new string[0];

            // ms_pos starts again at zero because it is measured from the new mapblocksize.
            ms_pos = 0;

            for (int i = 0; i < Block_Four_Count; i++)
            {
                EReader.Position = (mapblocksize + (i * 220)) + (108 + 8);

                mapsize = EReader.ReadInt32();

                if (mapsize > 0)
                {
                    EReader.Position = mapblocksize + ms_pos + (Block_Four_Count * 220);

                    Array.Resize(ref TwoStageMaps, TwoStageMaps.Length + 1);
                    TwoStageMaps[TwoStageMaps.Length - 1] = EReader.ReadASCIIString(mapsize);

                    ms_pos += mapsize + 1;
                }
            }
        }
    }

    public struct ShaderTransparentGeneric
    {
        //Vars
        public string[] Maps;

        //Methods
        internal void Initialise(EndianReader EReader)
        {
            // Walks the data from 172 like the chicago reader, but its map elements are 100 bytes
            // with their path length at +36, so paths start at mapblocksize plus count times 100.
            int pos = 84 + 88;
            int mapsize = 0;


            //Base map size
            EReader.Position = 128; //Map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
                pos += mapsize + 1;


            //Extra layers
            EReader.Position = 136; //Maps block count

            int Maps_Block_Count = EReader.ReadInt32();

            int Extra_Layers_Maps_Size = 0;

            for (int i = 0; i < Maps_Block_Count; i++)
            {
                EReader.Position = pos + ((i * 16) + 8);

                mapsize = EReader.ReadInt32();

                if (mapsize > 0)
                    Extra_Layers_Maps_Size += mapsize + 1;
            }


            //Maps
            int mapblocksize = pos + Extra_Layers_Maps_Size;

            EReader.Position = 148; //Maps block count

            int Block_Four_Count = EReader.ReadInt32();

            Maps = new string[0];

            int ms_pos = 0;

            for (int i = 0; i < Block_Four_Count; i++)
            {
                EReader.Position = (mapblocksize + (i * 100)) + (28 + 8);

                mapsize = EReader.ReadInt32();

                if (mapsize > 0)
                {
                    // Example: three elements at a mapblocksize of 172 put the first path at 472,
                    // and each later path follows the previous one's terminator.
                    EReader.Position = mapblocksize + ms_pos + (Block_Four_Count * 100);

                    Array.Resize(ref Maps, Maps.Length + 1);
                    Maps[Maps.Length - 1] = EReader.ReadASCIIString(mapsize);

                    ms_pos += mapsize + 1;
                }
            }
        }
    }
                
    public struct ShaderTransparentGlass
    {
        //Vars
        public string BackTintMap;
        public string ReflectionMap;
        public string BumpMap;
        public string DiffuseMap;
        public string DiffuseDetailMap;
        public string SpecularMap;
        public string SpecularDetailMap;

        //Methods
        internal void Initialise(EndianReader EReader)
        {
            // String data begins at 544. Seven lengths are read in field order from 172 to 508,
            // and each present path advances pos by its length plus one. With no back tint map,
            // for example, the reflection map path starts at 544 itself.
            int pos = 544;
            int mapsize = 0;


            EReader.Position = 172; //Map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                BackTintMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }


            EReader.Position = 244; //Map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                ReflectionMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }


            EReader.Position = 264; //Map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                BumpMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }
            

            EReader.Position = 416; //Map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                DiffuseMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }


            EReader.Position = 436; //Map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                DiffuseDetailMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }


            EReader.Position = 488; //Map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                SpecularMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }


            EReader.Position = 508; //Map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                SpecularDetailMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }
        }
    }

    public struct ShaderTransparentMeter
    {
        //Vars
        public string Map;

        //Methods
        internal void Initialise(EndianReader EReader)
        {
            // Only one path is read, from 324, when the length at 148 is above zero; otherwise Map
            // stays null.
            int pos = 324;
            int mapsize = 0;

            EReader.Position = 148; //Map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                Map = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }


        }
    }
   
    public struct ShaderTransparentPlasma
    {
        //Vars
        public string PrimaryNoiseMap;
        public string SecondaryNoiseMap;

        //Methods
        internal void Initialise(EndianReader EReader)
        {
            // String data begins at 396. The secondary noise path starts after the primary path
            // and its terminator, or at 396 itself when the primary is empty.
            int pos = 252 + 144;
            int mapsize = 0;


            EReader.Position = 284; //Map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                PrimaryNoiseMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }


            EReader.Position = 356; //Map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                SecondaryNoiseMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }
        }
    }

    public struct ShaderTransparentWater
    {
        //Vars
        public string BaseMap;
        public string ReflectionMap;
        public string RippleMaps;

        //Methods
        internal void Initialise(EndianReader EReader)
        {
            // String data begins at 384 and holds the base, reflection and ripple paths in that
            // order. RippleMaps holds a single path string, not a list.
            int pos = 252 + 132;
            int mapsize = 0;


            //Base map
            EReader.Position = 148; //Map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                BaseMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }


            //Reflection map
            EReader.Position = 228; //Map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                ReflectionMap = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }


            //Ripple map
            EReader.Position = 272; //Map size
            mapsize = EReader.ReadInt32();

            if (mapsize > 0)
            {
                EReader.Position = pos;
                RippleMaps = EReader.ReadASCIIString(mapsize);

                pos += mapsize + 1;
            }            
        }
    }
}
