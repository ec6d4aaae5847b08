/*
 * Saves and loads the converter's settings as a small binary file named BTCConfig.BTC in the
 * application's startup folder. SaveConfig writes the tags folder length, the format index and
 * nine booleans, then the folder's characters. SettingsStruct.Initialise reads the same fields
 * back in the same order, so the two methods must always change together. ReadConfig returns a
 * default SettingsStruct when the file is absent.
 */
using System;
using System.IO;
using System.Windows.Forms;

namespace BSP_Tag_Converter_V2_5
{
    class ConfigurationProcessor
    {
        public void SaveConfig(SettingsStruct SS)
        {
            // FileMode.Create replaces any earlier file, so each save writes the whole settings
            // set again.
            FileStream FS = new FileStream(Application.StartupPath + "\\BTCConfig.BTC", FileMode.Create);
            BinaryWriter BW = new BinaryWriter(FS);

            BW.BaseStream.Position = 0;

            // The prefix counts characters, not bytes, and Initialise passes it straight to
            // ReadChars. TagsFolder must not be null here. The header is 17 bytes: two int32
            // values and nine one-byte booleans.
            BW.Write(SS.TagsFolder.Length);
            BW.Write(SS.FormatIndex);
            BW.Write(SS.QuotesBool);
            BW.Write(SS.ExtractBitmapsBool);
            BW.Write(SS.DiffuseOnlyBool);
            BW.Write(SS.OverwriteBool);
            BW.Write(SS.SeperateMatsBool);
            BW.Write(SS.LensMarkersBool);
            BW.Write(SS.MarkersBool);
            BW.Write(SS.PortalsBool);
            BW.Write(SS.FogPlanesBool);


            BW.Write(SS.TagsFolder.ToCharArray());

            BW.Close();
            FS.Close();
        }

        public SettingsStruct ReadConfig()
        {
            SettingsStruct SS = new SettingsStruct();

            if (!File.Exists(Application.StartupPath + "\\BTCConfig.BTC"))
            {
                // When no file exists the caller gets default values: a null TagsFolder,
                // FormatIndex 0 and every flag false.
                MessageBox.Show("GRAH!!!!!!");

                return SS;
            }
            else
            {
                SS.Initialise(Application.StartupPath + "\\BTCConfig.BTC");

                return SS;
            }

        }
    }

    public struct SettingsStruct
    {
        //Vars
        public string TagsFolder;
        public int FormatIndex;
        public bool QuotesBool;
        public bool ExtractBitmapsBool;
        public bool DiffuseOnlyBool;
        public bool OverwriteBool;
        public bool SeperateMatsBool;
        public bool LensMarkersBool;
        public bool MarkersBool;
        public bool PortalsBool;
        public bool FogPlanesBool;

        //Methods
        public void Initialise(string ConfigFile)
        {
            FileStream FS = new FileStream(ConfigFile, FileMode.Open);
            BinaryReader BR = new BinaryReader(FS);

            BR.BaseStream.Position = 0;

            int foldlen = BR.ReadInt32();
            FormatIndex = BR.ReadInt32();
            QuotesBool = BR.ReadBoolean();
            ExtractBitmapsBool = BR.ReadBoolean();
            DiffuseOnlyBool = BR.ReadBoolean();
            OverwriteBool = BR.ReadBoolean();
            SeperateMatsBool = BR.ReadBoolean();
            LensMarkersBool = BR.ReadBoolean();
            MarkersBool = BR.ReadBoolean();
            PortalsBool = BR.ReadBoolean();
            FogPlanesBool = BR.ReadBoolean();

            // Reads foldlen characters with the reader's default UTF-8 decoding, which matches how
            // BinaryWriter wrote the char array in SaveConfig.
            char[] chars = BR.ReadChars(foldlen);

            TagsFolder = "";

            foreach (char ch in chars)
            {
                TagsFolder += Convert.ToString(ch);
            }

            BR.Close();
            FS.Close();
        }
    }
}
