/*
 * Builds an editor project from a scenario tag file and writes its data out as marker and bitmap
 * files. The constructor checks the file, loads it into a scenario_group, and copies five
 * categories of placed objects and the structure BSPs into element lists that Project inherits
 * from ProjectTag. The remove and export methods then read and edit those lists. Failures are
 * recorded through ErrorHandler rather than thrown. Output paths are built from SettingsManager's
 * hekFolder. The bitmap exports take a bsp index and walk lightmaps, then materials, then shaders,
 * collecting each bitmap reference once before any bitmap is exported.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using TagInterfaceV2;
using Aether.Settings;
using Aether.FileFormats;
using Aether.TagDefinitions;

namespace Aether.ProjectClass
{
    /// <summary>
    /// Holds the project's header, scenario reference, five placed-object lists and BSP list, all
    /// declared on ProjectTag; the parameterless constructor adds nothing to base construction.
    /// </summary>
    public class Project : ProjectTag
    {
        public Project()
        {
        }
        /// <summary>
        /// Scenario is a full path to a scenario tag. Each handled failure adds an ErrorHandler
        /// entry and returns, leaving the project unfilled, so callers learn of a failure only
        /// through ErrorHandler and not through an exception.
        /// </summary>
        public Project(string Scenario)
        {
            string hekFolder = SettingsManager.settings.hekFolder;
            TagDefinitions.scenario_group tagload = new scenario_group();
            // The file is read as little-endian, and a null FileName is taken to mean the file
            // could not be opened.
            EndianReader read = new EndianReader(Scenario, EndianState.Little);
            // The checks run in order: a missing file, then a length of at most 1520 bytes (64 +
            // 1456), then a wrong identifier. Only a file that passes all three is parsed.
            if (read.FileName == null)
                ErrorHandler.AddError(new ErrorHandler.ErrorClass("File not found", System.IO.Path.GetFileName(Scenario) + " could not be found", "New Project Aborted"));
            else if (read.Length <= 64 + 1456 || read.Length < 64)
                ErrorHandler.AddError(new ErrorHandler.ErrorClass("Invalid File", System.IO.Path.GetFileName(Scenario) + " is not a valid scenario file", "New Project Aborted"));
            else
            {
                // The four characters at offset 36 are joined into a string that must equal scnr.
                read.Position = 36;
                char[] ident = read.ReadTag();
                string identifier = ident[0].ToString() + ident[1].ToString() + ident[2].ToString() + ident[3].ToString();
                if (identifier != "scnr")
                    ErrorHandler.AddError(new ErrorHandler.ErrorClass("Invalid File", System.IO.Path.GetFileName(Scenario) + " is not a valid scenario file", "New Project Aborted"));
                else
                {
                    // Parsing starts at offset 64.
                    read.Position = 64;
                    // Any exception while loading aborts the project. The specific handlers come
                    // first so the error text can name the likely cause. Each handler calls
                    // Clear() before returning, and finally closes the reader on every path,
                    // including those returns.
                    try
                    {
                        tagload.Load(read);
                    }
                    catch (OutOfMemoryException)
                    {
                        ErrorHandler.AddError(new ErrorHandler.ErrorClass("Out of memory", "An out of memory exception has occured, this is likely due to either an invalid tag or a tag definition error", "New Project Aborted"));
                        Clear();
                        return;
                    }
                    catch (IndexOutOfRangeException)
                    {
                        ErrorHandler.AddError(new ErrorHandler.ErrorClass("Index out of range", "Attempted to read beyond the end of the file, this is likely due to either an invalid tag or a tag definition error", "New Project Aborted"));
                        Clear();
                        return;
                    }
                    catch (Exception exception)
                    {
                        ErrorHandler.AddError(new ErrorHandler.ErrorClass("Unknown Exception", exception.Message + "\n" + exception.StackTrace, "New Project Aborted"));
                        Clear();
                        return;
                    }
                    finally
                    {
                        read.Close();
                    }
                    // This check runs after the load, so a scenario outside hekFolder is parsed
                    // before it is rejected. The prefix match ignores case, so a path starting
                    // 'c:\hek\' passes when hekFolder is 'C:\HEK\'.
                    if (!Scenario.StartsWith(hekFolder, StringComparison.OrdinalIgnoreCase))
                    {
                        ErrorHandler.AddError(new ErrorHandler.ErrorClass("Invalid Location", System.IO.Path.GetFileName(Scenario) + " is not inside the editor folder", "New Project Aborted"));
                        Clear();
                        return;
                    }
                    Header.FieldValue = "AetherProject";
                    // Scenario must begin with hekFolder. For example, hekFolder "C:\HEK\" and
                    // "C:\HEK\tags\levels\a.scenario" give "tags\levels\a". A path outside
                    // hekFolder is reported above and the project is aborted.
                    // Tag paths are written with '\' whatever separator the system's paths use.
                    scenarioTag.FieldValue = new TagInterfaceV2.TagReference(Aether.TagDefinitions.TagGroups.scnr.Tag, Scenario.Substring(hekFolder.Length).Replace(".scenario", "").Replace('/', '\\') ).FieldValue;
                    //Scenery
                    ObjectMarker objMarker = new ObjectMarker();
                    // ProjectStatus is set to each category's name before that category is copied,
                    // so anything reading it can see which stage the load has reached.
                    CurrentProject.ProjectStatus = "Scenery";
                    // A block whose palette index is negative is skipped. Otherwise the palette
                    // entry at that index supplies the tag name, and the block supplies the
                    // position and rotation; for example, a block with Type 2 takes the name of
                    // palette entry 2. The same ObjectMarker instance creates the markers for all
                    // five categories.
                    foreach (scenario_group.scenario_scenery_block block in tagload.Scenery.Elements)
                    {
                        if (block.Type.Value >= 0)
                            sceneryObjects.Elements.Add(objMarker.NewObjectMarker(tagload.GetSceneryPalette(block.Type.Value).Name, block.Position, block.Rotation));
                    }
                    // Machines, controls, light fixtures and sound scenery follow the scenery
                    // rule, each against its own palette and into its own list.
                    CurrentProject.ProjectStatus = "Machines";
                    foreach (scenario_group.scenario_machine_block block in tagload.Machines.Elements)
                    {
                        if (block.Type.Value >= 0)
                            machineObjects.Elements.Add(objMarker.NewObjectMarker(tagload.GetMachinePalette(block.Type.Value).Name, block.Position, block.Rotation));
                    }
                    CurrentProject.ProjectStatus = "Controls";
                    foreach (scenario_group.scenario_control_block block in tagload.Controls.Elements)
                    {
                        if (block.Type.Value >= 0)
                            controlObjects.Elements.Add(objMarker.NewObjectMarker(tagload.GetControlPalette(block.Type.Value).Name, block.Position, block.Rotation));
                    }
                    CurrentProject.ProjectStatus = "Light Fixtures";
                    foreach (scenario_group.scenario_light_fixture_block block in tagload.LightFixtures.Elements)
                    {
                        if (block.Type.Value >= 0)
                            lightFixtureObjects.Elements.Add(objMarker.NewObjectMarker(tagload.GetLightFixturePalette(block.Type.Value).Name, block.Position, block.Rotation));
                    }
                    CurrentProject.ProjectStatus = "Sound Scenery";
                    foreach (scenario_group.scenario_sound_scenery_block block in tagload.SoundScenery.Elements)
                    {
                        if (block.Type.Value >= 0)
                            soundSceneryObjects.Elements.Add(objMarker.NewObjectMarker(tagload.GetSoundSceneryPalette(block.Type.Value).Name, block.Position, block.Rotation));
                    }
                    //bsps
                    Project_BSP bsp;
                    // Each BSP reference becomes a Project_BSP, and one whose Count is zero is
                    // left out. After a skip, indices into bsps no longer match the scenario's BSP
                    // indices; for example, if the first of three is empty, scenario BSP 1 becomes
                    // bsps index 0.
                    foreach (scenario_group.scenario_structure_bsp_block block in tagload.StructureBsps.Elements)
                    {
                        bsp = new Project_BSP(block.Reference);
                        if (bsp.Count != 0)
                            bsps.Elements.Add(bsp);
                    }
                    // The reader was already closed by the finally block. The loaded scenario data
                    // is cleared and dropped once everything needed has been copied into the
                    // project.
                    read = null;
                    tagload.Clear();
                    tagload = null;
                }
            }
        }

        /// <summary>
        /// Removes every marker in the chosen category whose tag file name, without extension,
        /// equals tagValue exactly; the comparison is case-sensitive. For example, on Windows an
        /// objectTag of 'scenery\rocks\boulder' matches tagValue 'boulder'. Each loop walks a
        /// ToArray copy, so the removals do not change the sequence being walked.
        /// </summary>
        public void removeObjectMarker(ObjectType objType, string tagValue)
        {
            switch (objType)
            {
                case ObjectType.Scenery:
                    foreach (project_object_markers item in sceneryObjects.Elements.ToArray())
                    {
                        if (System.IO.Path.GetFileNameWithoutExtension(item.objectTag.Value) == tagValue)
                            sceneryObjects.Elements.Remove(item);
                    }
                    break;
                case ObjectType.Machine:
                    foreach (project_object_markers item in machineObjects.Elements.ToArray())
                    {
                        if (System.IO.Path.GetFileNameWithoutExtension(item.objectTag.Value) == tagValue)
                            machineObjects.Elements.Remove(item);
                    }
                    break;
                case ObjectType.Control:
                    foreach (project_object_markers item in controlObjects.Elements.ToArray())
                    {
                        if (System.IO.Path.GetFileNameWithoutExtension(item.objectTag.Value) == tagValue)
                            controlObjects.Elements.Remove(item);
                    }
                    break;
                case ObjectType.SoundScenery:
                    foreach (project_object_markers item in soundSceneryObjects.Elements.ToArray())
                    {
                        if (System.IO.Path.GetFileNameWithoutExtension(item.objectTag.Value) == tagValue)
                            soundSceneryObjects.Elements.Remove(item);
                    }
                    break;
                case ObjectType.LightFixture:
                    foreach (project_object_markers item in lightFixtureObjects.Elements.ToArray())
                    {
                        if (System.IO.Path.GetFileNameWithoutExtension(item.objectTag.Value) == tagValue)
                            lightFixtureObjects.Elements.Remove(item);
                    }
                    break;
            }
        }
        /// <summary>
        /// Empties the list for the given category; a value outside the five cases changes nothing.
        /// </summary>
        public void removeAllObjectMarker(ObjectType objType)
        {
            switch (objType)
            {
                case ObjectType.Scenery:
                    sceneryObjects.Elements.Clear();
                    break;
                case ObjectType.Machine:
                    machineObjects.Elements.Clear();
                    break;
                case ObjectType.Control:
                    controlObjects.Elements.Clear();
                    break;
                case ObjectType.SoundScenery:
                    soundSceneryObjects.Elements.Clear();
                    break;
                case ObjectType.LightFixture:
                    lightFixtureObjects.Elements.Clear();
                    break;
            }
        }

        /// <summary>
        /// Flattens the vertices of every material of every lightmap in the BSP at index bsp, in
        /// lightmap order and then material order. The index must lie within bsps.Elements, and the
        /// element must be a project_bsp, because the as-cast gives null for anything else.
        /// </summary>
        internal List<vertex> GetAllVertices(int bsp)
        {
            List<vertex> verts = new List<vertex>();
            foreach (project_bsp.lightmap l in (((this.bsps.Elements[bsp]) as project_bsp).lightmaps.Elements))
            {
                foreach (project_bsp.lightmap.material m in l.materials.Elements)
                {
                    foreach (vertex v in m.vertices.Elements)
                        verts.Add(v);
                }
            }
            return verts;
        }

        /// <summary>
        /// Exports each distinct bitmap that the BSP materials' shaders return from GetDiffuseRef.
        /// Collecting and exporting are separate passes, so every shader is read before any bitmap
        /// is written.
        /// </summary>
        public void ExportDiffBitmaps(int bspIndex)
        {
            // diffuseStrings tracks each collected Value so duplicates are found by path string
            // and not by TagReference object. For example, two materials whose shaders both name
            // 'levels\a\rock' add only one entry.
            List<string> diffuseStrings = new List<string>();
            List<TagReference> diffuseList = new List<TagReference>();
            Project_Shader shader;
            List<TagReference> diffuseMaps;
            foreach (project_bsp.lightmap l in  (((this.bsps.Elements[bspIndex]) as project_bsp).lightmaps.Elements))
            {
                foreach (project_bsp.lightmap.material m in l.materials.Elements)
                {
                    shader = new Project_Shader(m.shader);
                    // The shared error flag is checked after each shader is built. When the flag
                    // is set, StoreErrors is called and that material adds nothing, while the loop
                    // moves on to the next material.
                    if (ErrorHandler.ErrorsHaveOccured)
                        ErrorHandler.StoreErrors();
                    else
                    {
                        diffuseMaps = shader.GetDiffuseRef();
                        // A null list adds nothing, and references with an empty Value are skipped
                        // as well.
                        if (diffuseMaps != null)
                        {
                            foreach (TagReference t in diffuseMaps)
                            {
                                if(t.Value != string.Empty && !diffuseStrings.Contains(t.Value))
                                {
                                    diffuseList.Add(t);
                                    diffuseStrings.Add(t.Value);
                                }
                            }                            
                            shader = null;
                        }
                    }
                }
            }
            Project_Bitmap bitm;
            foreach (TagReference diff in diffuseList)
            {                
                bitm = new Project_Bitmap(diff);
                // The same error check is applied to bitmaps, so one that fails leads to
                // StoreErrors and is not exported, while the rest are still exported.
                if (ErrorHandler.ErrorsHaveOccured)
                    ErrorHandler.StoreErrors();
                else
                {
                    bitm.ExportBitmap(diff);
                    bitm = null;
                }
            }
        }
        /// <summary>
        /// Works like ExportDiffBitmaps, but gathers each shader's GetAllBitmaps list, so the same
        /// once-per-Value rule covers every bitmap a shader names.
        /// </summary>
        public void ExportAllBitmaps(int bspIndex)
        {
            List<string> diffuseStrings = new List<string>();
            List<TagReference> diffuseList = new List<TagReference>();
            Project_Shader shader;
            List<TagReference> diffuseMaps;
            foreach (project_bsp.lightmap l in  (((this.bsps.Elements[bspIndex]) as project_bsp).lightmaps.Elements))
            {
                foreach (project_bsp.lightmap.material m in l.materials.Elements)
                {
                    shader = new Project_Shader(m.shader);
                    if (ErrorHandler.ErrorsHaveOccured)
                        ErrorHandler.StoreErrors();
                    else
                    {
                        diffuseMaps = shader.GetAllBitmaps();
                        if (diffuseMaps != null)
                        {
                            foreach (TagReference t in diffuseMaps)
                            {
                                if(t.Value != string.Empty && !diffuseStrings.Contains(t.Value))
                                {
                                    diffuseList.Add(t);
                                    diffuseStrings.Add(t.Value);
                                }
                            }                            
                            shader = null;
                        }
                    }
                }
            }
            Project_Bitmap bitm;
            foreach (TagReference diff in diffuseList)
            {
                bitm = new Project_Bitmap(diff);
                if (ErrorHandler.ErrorsHaveOccured)
                    ErrorHandler.StoreErrors();
                else
                {
                    bitm.ExportBitmap(diff);
                    bitm = null;
                }
            }
        }
        /// <summary>
        /// Exports the BSP's lightmap bitmap with true as the second argument, and returns without
        /// error when the reference's Value is empty.
        /// </summary>
        public void ExportLightmapBitmap(int bspIndex)
        {
            if (((this.bsps.Elements[bspIndex]) as project_bsp).lightmapBitmap.Value == "")
                return;
            Project_Bitmap bitm = new Project_Bitmap(((this.bsps.Elements[bspIndex]) as project_bsp).lightmapBitmap);
            if (ErrorHandler.ErrorsHaveOccured)
                ErrorHandler.StoreErrors();
            else
            {
                bitm.ExportBitmap(((this.bsps.Elements[bspIndex]) as project_bsp).lightmapBitmap, true);
                bitm = null;
            }
        }
        /// <summary>
        /// Writes the BSP's markers to an .aemk file under the data folder in hekFolder; for
        /// example, hekFolder 'C:\HEK\' and bspFile 'levels\a\a_bsp' give
        /// 'C:\HEK\data\levels\a\a_bsp_bspmarkers.aemk'. A BSP with no markers writes nothing and
        /// leaves any existing file untouched.
        /// </summary>
        public void ExportBspMarkers(int bspIndex)
        {
            if ((((this.bsps.Elements[bspIndex]) as project_bsp).bspMarkers.Elements).Count == 0)
                return;
            string dir = SettingsManager.settings.hekFolder + "data\\" + ((this.bsps.Elements[bspIndex]) as project_bsp).bspFile.Value + "_bspmarkers.aemk";
                // The folder is created first, because the path follows the tag folders and may
                // not exist yet.
                if (!System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(dir)))
                    System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(dir));
                // An existing file is deleted only when overwriteFiles is set; otherwise the
                // export returns without adding an error. A delete that throws is reported, and
                // the export is skipped.
                if (System.IO.File.Exists(dir))
                {
                    if (SettingsManager.settings.overwriteFiles)
                    {
                        try
                        {
                            System.IO.File.Delete(dir);
                        }
                        catch (System.IO.IOException)
                        {
                            ErrorHandler.AddError(new ErrorHandler.ErrorClass("File Access Exception", "\"" + System.IO.Path.GetFileName(dir) + "\" is currently in use.", "Marker export skipped"));
                            return;
                        }
                        catch (Exception)
                        {
                            ErrorHandler.AddError(new ErrorHandler.ErrorClass("Unhandled Exception", "Attempting to delete \"" + System.IO.Path.GetFileName(dir) + "\" has caused an exception to occur.", "Marker export skipped"));
                            return;
                        }
                    }
                    else
                        return;
                }
                //save the changes to the aemk file
                AEMK watch = new AEMK();
                // The file starts with three comment lines, the last of them empty, followed by
                // each marker with a TxtSpacer after it.
                watch.StartComments.Add(new AEMK.aemk_Comment("Created using Aether"));
                watch.StartComments.Add(new AEMK.aemk_Comment("BSP Markers"));
                watch.StartComments.Add(new AEMK.aemk_Comment(""));
                foreach (project_bsp.bsp_marker mark in ((this.bsps.Elements[bspIndex]) as project_bsp).bspMarkers.Elements)
                {
                    watch.Add(new AEMK.aemk_Marker(mark));
                    watch.Add(new TxtSpacer());
                }
                // If a file already existed at dir, it was deleted above.
                watch.Save(dir);
                watch = null;
            
        }
        /// <summary>
        /// Writes one category's object markers to an .aemk file named from the scenario path. For
        /// example, hekFolder 'C:\HEK\' and a scenarioTag Value of 'tags\levels\a' give
        /// 'C:\HEK\data\levels\a', to which a suffix such as '_scenerymarkers.aemk' is appended.
        /// </summary>
        public void ExportMarkers(MarkerType Type)
        {
            string dir = SettingsManager.settings.hekFolder + "data\\" + this.scenarioTag.Value.Replace("tags\\", string.Empty);
            string title = string.Empty;
            TagInterfaceV2.ElementArray exportList = null;
            // Each case returns before any file work when its list is empty, so an existing file
            // for that category is left as it is. Otherwise the case chooses the file suffix, the
            // title for the second comment line and the list to write.
            switch (Type)
            {
                case MarkerType.Scenery:
                    if (this.sceneryObjects.Elements.Count == 0)
                        return;
                    dir += "_scenerymarkers.aemk";
                    title = "Scenery Markers";
                    exportList = this.sceneryObjects.Elements;
                    break;
                case MarkerType.Machine:
                    if (this.machineObjects.Elements.Count == 0)
                        return;
                    dir += "_machinemarkers.aemk";
                    title = "Machine Markers";
                    exportList = this.machineObjects.Elements;
                    break;
                case MarkerType.Control:
                    if (this.controlObjects.Elements.Count == 0)
                        return;
                    dir += "_controlmarkers.aemk";
                    title = "Control Markers";
                    exportList = this.controlObjects.Elements;
                    break;
                case MarkerType.SoundScenery:
                    if (this.soundSceneryObjects.Elements.Count == 0)
                        return;
                    dir += "_soundscenerymarkers.aemk";
                    title = "Sound Scenery Markers";
                    exportList = this.soundSceneryObjects.Elements;
                    break;
                case MarkerType.LightFixture:
                    if (this.lightFixtureObjects.Elements.Count == 0)
                        return;
                    dir += "_lightfixturemarkers.aemk";
                    title = "Light Fixture Markers";
                    exportList = this.lightFixtureObjects.Elements;
                    break;
            }
                // Folder creation, overwrite handling and file layout follow ExportBspMarkers,
                // with the category title in place of 'BSP Markers'.
                if (!System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(dir)))
                    System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(dir));
                if (System.IO.File.Exists(dir))
                {
                    if (SettingsManager.settings.overwriteFiles)
                    {
                        try
                        {
                            System.IO.File.Delete(dir);
                        }
                        catch (System.IO.IOException)
                        {
                            ErrorHandler.AddError(new ErrorHandler.ErrorClass("File Access Exception", "\"" + System.IO.Path.GetFileName(dir) + "\" is currently in use.", "Marker export skipped"));
                            return;
                        }
                        catch (Exception)
                        {
                            ErrorHandler.AddError(new ErrorHandler.ErrorClass("Unhandled Exception", "Attempting to delete \"" + System.IO.Path.GetFileName(dir) + "\" has caused an exception to occur.", "Marker export skipped"));
                            return;
                        }
                    }
                    else
                        return;
                }
                //save the changes to the aemk file
                AEMK watch = new AEMK();
                watch.StartComments.Add(new AEMK.aemk_Comment("Created using Aether"));
                watch.StartComments.Add(new AEMK.aemk_Comment(title));
                watch.StartComments.Add(new AEMK.aemk_Comment(""));
                foreach (project_object_markers mark in exportList)
                {
                    watch.Add(new AEMK.aemk_Marker(mark));
                    watch.Add(new TxtSpacer());
                }
                watch.Save(dir);
        }
        /// <summary>
        /// Chooses the category for ExportMarkers. It has the same five members as ObjectType but
        /// is a separate type, so one cannot be passed as the other without a cast.
        /// </summary>
        public enum MarkerType
        {
            Scenery,
            Machine,
            Control,
            SoundScenery,
            LightFixture
        }

        /// <summary>
        /// Chooses the category for removeObjectMarker and removeAllObjectMarker.
        /// </summary>
        public enum ObjectType
        {
            Scenery,
            Machine,
            Control,
            SoundScenery,
            LightFixture
        }
    }
}
