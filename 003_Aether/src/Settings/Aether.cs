using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Xml.Serialization;
using System.IO;

namespace Aether.Settings
{
    /// <summary>
    /// Holds the one shared settings instance and the helpers that load, save and check the kit
    /// folder layout.
    /// </summary>
    public static class SettingsManager
    {
        /// <summary>
        /// Loads the settings file if it exists
        /// </summary>
        public static void Load()
        {
            // The settings live as XML in config.cfg in the application's startup folder. With no
            // file, the default SettingsObject stays in place.
            if (File.Exists(Application.StartupPath + "\\config.cfg"))
            {
                FileStream fStream = new FileStream(Application.StartupPath + "\\config.cfg", FileMode.Open);
                XmlSerializer serializer = new XmlSerializer(typeof(SettingsObject));
                try
                {
                    // A file that is not valid XML for SettingsObject throws
                    // InvalidOperationException, which is swallowed, so the previous settings
                    // object is kept.
                    settings = serializer.Deserialize(fStream) as SettingsObject;
                }
                catch (InvalidOperationException)
                {
                }
                fStream.Close();
                // After a load, callers can rely on recentProjects never being null.
                if (settings.recentProjects == null) settings.recentProjects = new List<string>();
            }
        }
        /// <summary>
        /// Saves the settings file
        /// </summary>
        public static void Save()
        {
            // FileMode.Create replaces any existing file, so every save writes the whole object
            // again.
            FileStream fStream = new FileStream(Application.StartupPath + "\\config.cfg", FileMode.Create);
            XmlSerializer serializer = new XmlSerializer(typeof(SettingsObject));
            serializer.Serialize(fStream, settings);
            fStream.Close();
        }
        /// <summary>
        /// Reports, without prompting or creating anything, whether both "data" and "tags" exist.
        /// </summary>
        public static bool CheckFolderSuitability(string folder)
        {
            int error = 0;
            // The folder is joined to "data" with plain concatenation, so it must already end with
            // a path separator.
            if (!Directory.Exists(folder + "data")) error += 1;
            // The error value is a bit mask: 1 means data is missing, 2 means tags is missing, and
            // 3 means both are missing.
            if (!Directory.Exists(folder + "tags")) error += 2;
            if (error == 0) return true;
            return false;
        }
        /// <summary>
        /// Checks a HEK folder for the necessary folders
        /// </summary>
        /// <param name="folder">The folder root to check. This folder should contain "data" and "tags" folders.</param>
        /// <returns>True if the folder is suitable, and false if the user does not wish to make proper folders</returns>
        public static bool CheckKeyFolder(string folder)
        {
            // This uses the same bit mask as CheckFolderSuitability. Here error can only be 1, 2
            // or 3 once the zero case has returned.
            int error = 0;
            if (!Directory.Exists(folder + "data")) error += 1;
            if (!Directory.Exists(folder + "tags")) error += 2;
            if (error == 0) return true;
            switch (error)
            {
                case 1:
                    if (MessageBox.Show(
                        "The selected HEK folder does not have the necessary \"data\" folder. Would you like to create it now?",
                        "Missing Folder",
                        MessageBoxButtons.YesNo
                        ) == DialogResult.No)
                        return false;
                    else
                    {
                        Directory.CreateDirectory(folder + "data");
                        return true;
                    }
                case 2:
                    if (MessageBox.Show(
                        "The selected HEK folder does not have the necessary \"tags\" folder. Would you like to create it now?",
                        "Missing Folder",
                        MessageBoxButtons.YesNo
                        ) == DialogResult.No)
                        return false;
                    else
                    {
                        Directory.CreateDirectory(folder + "tags");
                        return true;
                    }
                case 3:
                    if (MessageBox.Show(
                        "The selected HEK folder does not have the necessary \"tags\" and \"data\" folders. Would you like to create them now?",
                        "Missing Folders",
                        MessageBoxButtons.YesNo
                        ) == DialogResult.No)
                        return false;
                    else
                    {
                        // The folder is joined to "tags" and "data" with plain concatenation, so
                        // it needs a trailing separator.
                        Directory.CreateDirectory(folder + "tags");
                        Directory.CreateDirectory(folder + "data");
                        return true;
                    }
                default: return false;
            }
        }
        /// <summary>
        /// Load replaces this shared instance and Save writes it out. It starts as a default
        /// object, so reads work before any file exists.
        /// </summary>
        public static SettingsObject settings = new SettingsObject();
    }
    /// <summary>
    /// The definition for the settings object
    /// </summary>
    [Serializable()]
    public class SettingsObject
    {
        /// <summary>
        /// Denotes if a file should be overwritten (TRUE), or if a separate version should be made (FALSE)
        /// </summary>
        public bool overwriteFiles = false;
        /// <summary>
        /// Contains the path to the user's root HEK folder
        /// </summary>
        public string hekFolder = "";
        /// <summary>
        /// Denotes if Aether should export a Maya file with the final JMS
        /// </summary>
        public bool exportMaya = false;
        /// <summary>
        /// Denotes if Aether should set allow a user to export the BSP mesh from scenario_structure_bsps 
        /// </summary>
        public bool exportBspMesh = true;
        /// <summary>
        /// Denotes if Aether should set allow a user to export the lightmap mesh from scenario_structure_bsps 
        /// </summary>
        public bool exportLightmapMesh = true;
        /// <summary>
        /// Denotes if Aether should set allow a user to export the cluster portal mesh from scenario_structure_bsps 
        /// </summary>
        public bool exportPortalsMesh = true;
        /// <summary>
        /// Denotes if Aether should set allow a user to export the fog plane mesh from scenario_structure_bsps 
        /// </summary>
        public bool exportFogPlanesMesh = true;
        /// <summary>
        /// The different settings for bitmap exporting
        /// </summary>
        public BitmapExport bitmapExport = BitmapExport.DiffuseOnly;
        /// <summary>
        /// Denotes the image format that all exported bitmaps will be
        /// </summary>
        public BitmapFormat bitmapFormat = BitmapFormat.TGA;
        /// <summary>
        /// Denotes if Lightmap bitmaps should be exported
        /// </summary>
        public bool exportLightmapBitmaps = true;
        /// <summary>
        /// Each marker kind can be switched on or off for export on its own.
        /// </summary>
        public bool exportBspMarkers = true;
        public bool exportSceneryMarkers = true;
        public bool exportMachineMarkers = true;
        public bool exportControlMarkers = true;
        public bool exportSoundSceneryMarkers = true;
        public bool exportLightFixtureMarkers = true;
        /// <summary>
        /// The method Aether will use to dither the image when lowering the bit depth
        /// </summary>
        public DitherType bitmapDitherType = DitherType.FloydSteinberg;
        /// <summary>
        /// Denotes if resizing should be enabled for bitmaps.
        /// </summary>
        public bool bitmapImportResize = true;
        /// <summary>
        /// XmlSerializer fills this list from the file. Load guarantees it is non-null afterwards.
        /// </summary>
        public List<string> recentProjects = new List<string>();
        /// <summary>
        /// XmlSerializer stores enum values by member name, so renaming a member here stops older
        /// config files from loading.
        /// </summary>
        public enum BitmapExport 
        {
            /// <summary>
            /// Do not export the bitmaps
            /// </summary>
            None, 
            /// <summary>
            /// Export all bitmaps from the project in a brute-force manner
            /// </summary>
            All,
            /// <summary>
            /// Export only textures in need of a diffuse file, without regard to parameters
            /// </summary>
            DiffuseOnly   
        };
        /// <summary>
        /// An enum containing all of the different possible bitmap image formats Aether supports exporting to
        /// </summary>
        public enum BitmapFormat
        {
            /// <summary>
            /// Stored by name in config.cfg. Renaming a member breaks settings that were already
            /// saved.
            /// </summary>
            DDS,
            TGA,
            TIF,
            PNG,
            BMP,
            JPG
        };
        /// <summary>
        /// An enum containing all of the different possible dithering methods Aether can emulate
        /// </summary>
        public enum DitherType
        {
            /// <summary>
            /// No dithering is applied when the bit depth is lowered.
            /// </summary>
            None,
            /// <summary>
            /// A popular method of dithering the image, distributes error to the nearby 4 pixels
            /// </summary>
            FloydSteinberg,
            /// <summary>
            /// Identical to FloydSteinberg, except that it distributes the error depth to 12 pixels instead of 4
            /// </summary>
            JaJuNi,
            /// <summary>
            /// Identical to JaJuNi, except that it distributes the error depth to 12 pixels, without distributing the error past 2 pixels to the right or below the rows
            /// </summary>
            Stucki,
            /// <summary>
            /// Identical to JaJuNi, except that it distributes the error depth to 7 pixels, without distributing the error past 2 pixels to the right or below the rows
            /// </summary>
            Burkes,
            Sierra,
            TwoRowSierra,
            /// <summary>
            /// A very fast dithering method, distributing the error depth to 3 pixels only
            /// </summary>
            FilterLite
        };
    }
}
