using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using Microsoft.Win32;
using ICSharpCode.SharpZipLib.Zip;

namespace HaloMapsManager {
    /// <summary>
    /// The list of mainWindow that a MapItem goes to.
    /// </summary>
    public enum AddItemTo { Active, Inactive }

    /// <summary>
    /// The maps folder a job works on: maps\ (Active) or maps\Sleep\ (Inactive).
    /// </summary>
    public enum AcIn { Active = 0, Inactive = 1 }

    /// <summary>
    /// One listed map (name, size) and the list it goes to, handed to mainWindow.AddToList.
    /// </summary>
    public struct MapItem {
        public AddItemTo AddTo;
        public ListViewItem MapEntry;
    }

    /// <summary>
    /// What mainWindow hands to a job's thread: the files to import (full paths) or the listed
    /// map names to delete or move, and the folder they go to (import, move) or are in (delete).
    /// </summary>
    public struct ImportMoveHelper {
        public string[] FileNames;
        public AcIn MoveMapsTo;
    }

    /// <summary>
    /// Does the map manager's jobs on the Halo CE install that the registry names. The jobs run on
    /// mainWindow's worker threads and report through its Progress, Status, AddToList and
    /// delClearMapList, which run on the form's thread.
    /// </summary>
    public class mmHelper {
        private const string HaloCEKey = @"HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Microsoft Games\Halo CE";
        private delegate void MapJob(string file);

        public mainWindow MainWindow;

        /// <summary>
        /// The game's shared maps: kept out of the active list, and never deleted.
        /// </summary>
        public List<string> SystemMaps = new List<string>(new string[] { "ui.map", "sounds.map", "bitmaps.map", "loc.map" });

        /// <summary>
        /// Null when the game's registry value is absent.
        /// </summary>
        private string HaloCEFolder = Registry.GetValue(HaloCEKey, "EXE Path", null) as string;

        public string HaloCEActiveMapsFolder {
            get { return Path.Combine(HaloCEFolder ?? "", "maps") + Path.DirectorySeparatorChar; }
        }

        private string HaloCEInactiveMapsFolder {
            get { return HaloCEActiveMapsFolder + "Sleep" + Path.DirectorySeparatorChar; }
        }

        private string MapsFolder(AcIn which) {
            return which == AcIn.Active ? HaloCEActiveMapsFolder : HaloCEInactiveMapsFolder;
        }

        public bool isHaloRunning() {
            return Process.GetProcessesByName("haloce").Length > 0;
        }

        /// <summary>
        /// Lists the maps of maps\ and maps\Sleep\ (which it creates) anew.
        /// </summary>
        public void GetMapList() {
            MainWindow.delClearMapList();
            if (HaloCEFolder == null || !Directory.Exists(HaloCEActiveMapsFolder)) {
                MainWindow.Status = "Unable to locate the HaloCE Maps Directory!";
                return;
            }
            Directory.CreateDirectory(HaloCEInactiveMapsFolder);
            ListMaps(HaloCEActiveMapsFolder, AddItemTo.Active);
            ListMaps(HaloCEInactiveMapsFolder, AddItemTo.Inactive);
        }

        private void ListMaps(string folder, AddItemTo addTo) {
            foreach (string file in Directory.GetFiles(folder)) {
                FileInfo map = new FileInfo(file);
                if (map.Extension.ToLower() != ".map" || (addTo == AddItemTo.Active && SystemMaps.IndexOf(map.Name.ToLower()) != -1)) continue;
                MapItem item;
                item.AddTo = addTo;
                item.MapEntry = new ListViewItem(new string[] { map.Name, (map.Length / 1048576.0).ToString("###,###,###.#0MB") });
                MainWindow.AddToList = item;
            }
        }

        /// <summary>
        /// Moves each .map into the chosen folder and takes the .map files out of each .zip; a
        /// name already there is skipped.
        /// </summary>
        public void ImportMaps(object _helper) {
            ImportMoveHelper helper = (ImportMoveHelper)_helper;
            string folder = MapsFolder(helper.MoveMapsTo);
            EachMap(helper, "Importing", delegate(string file) {
                if (Path.GetExtension(file).ToLower() == ".zip") ExtractMaps(file, folder);
                else if (!File.Exists(folder + Path.GetFileName(file))) File.Move(file, folder + Path.GetFileName(file));
            });
        }

        private void ExtractMaps(string zip, string folder) {
            using (ZipFile zipFile = new ZipFile(zip)) {
                foreach (ZipEntry entry in zipFile) {
                    string target = folder + Path.GetFileName(entry.Name);
                    if (!entry.IsFile || Path.GetExtension(entry.Name).ToLower() != ".map" || File.Exists(target)) continue;
                    using (Stream input = zipFile.GetInputStream(entry))
                    using (FileStream output = File.Create(target)) input.CopyTo(output);
                }
            }
        }

        public void DeleteMaps(object _helper) {
            ImportMoveHelper helper = (ImportMoveHelper)_helper;
            string folder = MapsFolder(helper.MoveMapsTo);
            EachMap(helper, "Deleting", delegate(string name) { File.Delete(folder + name); });
        }

        /// <summary>
        /// Moves the named maps from the other folder into the chosen one.
        /// </summary>
        public void MoveMaps(object _helper) {
            ImportMoveHelper helper = (ImportMoveHelper)_helper;
            string from = MapsFolder(helper.MoveMapsTo == AcIn.Active ? AcIn.Inactive : AcIn.Active);
            string to = MapsFolder(helper.MoveMapsTo);
            EachMap(helper, "Moving", delegate(string name) { File.Move(from + name, to + name); });
        }

        /// <summary>
        /// Runs a job on each file in turn with its progress, shows what fails, and lists the maps
        /// anew at the end.
        /// </summary>
        private void EachMap(ImportMoveHelper helper, string doing, MapJob job) {
            for (int i = 0; i < helper.FileNames.Length; i++) {
                MainWindow.Status = doing + " Maps (" + (i + 1) + " of " + helper.FileNames.Length + ")";
                try {
                    job(helper.FileNames[i]);
                } catch (Exception ex) {
                    MessageBox.Show(ex.Message, doing + " Maps", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
                MainWindow.Progress = (i + 1) * 100 / helper.FileNames.Length;
            }
            MainWindow.Progress = 0;
            MainWindow.Status = "Nadda do";
            GetMapList();
        }

        /// <summary>
        /// The CD key that the game keeps in the registry, or an empty string.
        /// </summary>
        public string FetchKey() {
            return Convert.ToString(Registry.GetValue(HaloCEKey, "CDKey", ""));
        }

        /// <summary>
        /// Starts haloce.exe with the given arguments, in the install folder; without an install
        /// (no folder in the registry) or a game there, it shows why and starts nothing.
        /// </summary>
        public void LaunchHalo(string arguments) {
            try {
                ProcessStartInfo startInfo = new ProcessStartInfo(Path.Combine(HaloCEFolder, "haloce.exe"), arguments);
                startInfo.WorkingDirectory = HaloCEFolder;
                startInfo.UseShellExecute = false;
                Process.Start(startInfo);
            } catch (Exception ex) {
                MessageBox.Show(MainWindow, ex.Message, "Launch Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }
    }
}
