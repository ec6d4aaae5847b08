/*
 * Loads a shader tag file from the configured tags folder and gathers the bitmap tag references it
 * uses, split into diffuse bitmaps and all other bitmaps. The constructor picks a definition
 * class, file extension and size limit from the reference's four-character group tag. It then
 * checks that the file exists, is long enough and carries the same group tag at offset 36, and
 * loads the definition from offset 64. After a successful load, a per-type method copies bitmap
 * references into the two public lists; the chicago, chicago extended and generic types also build
 * a Project_Shader for each extra layer and append its lists. Each failed check or load exception
 * records an error through ErrorHandler and returns with both lists empty.
 */
using System;
using System.Collections.Generic;
using TagInterfaceV2;
using Aether;
using Aether.Settings;
using System.IO;

using Aether.TagDefinitions;

namespace Aether.ProjectClass
{
	public class Project_Shader
	{
		//Private Variables
		private ShaderType type;
		/// <summary>
		/// The reference given to the constructor; its GroupTag selects the shader kind and its
		/// Value is the tag's path relative to the tags folder.
		/// </summary>
		private TagReference shadRef;
		/// <summary>
		/// Starts as a plain Definition and is replaced by the concrete group class chosen in the
		/// constructor; the Get...Bitmaps methods cast it back to that class.
		/// </summary>
		private Definition shader = new Definition();

		//Public Variables
		public List<TagReference> diffuseBitmaps = new List<TagReference>();
		/// <summary>
		/// Holds the non-diffuse bitmaps such as detail, bump, reflection and noise maps, while
		/// diffuseBitmaps holds base or layer maps; GetAllBitmaps returns the diffuse ones first.
		/// </summary>
		public List<TagReference> bitmaps = new List<TagReference>();

		//Constructor
		public Project_Shader(TagReference ShadRef)
		{
			shadRef = ShadRef;      //Sets the listed tag reference
			int cond = 0;           //Size difference for error checking
			string tag = string.Empty;  //The tag type

			// The four characters of GroupTag form the switch key; a group tag not listed here
			// leaves type at its default value, shader as a plain Definition, tag empty and cond
			// at 0.
			switch (new string(shadRef.GroupTag))
			{
				case "shad":
					type = ShaderType.Shader;
					shader = new shader_group();
					tag = "shader";
					// cond is a length the file must exceed, so a "shad" file of 104 bytes or less
					// is rejected below.
					cond = 104;
					break;
				case "senv":
					type = ShaderType.Shader_Environment;
					shader = new shader_environment_group();
					tag = "shader_environment";
					cond = 900;
					break;
				case "soso":
					type = ShaderType.Shader_Model;
					shader = new shader_model_group();
					tag = "shader_model";
					cond = 504;
					break;
				case "schi":
					type = ShaderType.Shader_Transparent_Chicago;
					shader = new shader_transparent_chicago_group();
					tag = "shader_transparent_chicago";
					cond = 172;
					break;
				case "scex":
					type = ShaderType.Shader_Transparent_Chicago_Extended;
					shader = new shader_transparent_chicago_extended_group();
					tag = "shader_transparent_chicago_extended";
					cond = 184;
					break;
				case "sotr":
					type = ShaderType.Shader_Transparent_Generic;
					shader = new shader_transparent_generic_group();
					tag = "shader_transparent_generic";
					cond = 172;
					break;
				case "sgla":
					type = ShaderType.Shader_Transparent_Glass;
					shader = new shader_transparent_glass_group();
					tag = "shader_transparent_glass";
					cond = 544;
					break;
				case "smet":
					type = ShaderType.Shader_Transparent_Meter;
					shader = new shader_transparent_meter_group();
					tag = "shader_transparent_meter";
					cond = 324;
					break;
				case "spla":
					type = ShaderType.Shader_Transparent_Plasma;
					shader = new shader_transparent_plasma_group();
					tag = "shader_transparent_plasma";
					cond = 396;
					break;
				case "swat":
					type = ShaderType.Shader_Transparent_Water;
					shader = new shader_transparent_water_group();
					tag = "shader_transparent_water";
					cond = 384;
					break;
			}

			// For example, a "soso" reference with value a\b gives hekFolder +
			// tags\a\b.shader_model; hekFolder is joined directly, so it must end with a path
			// separator.
			string filename = SettingsManager.settings.hekFolder + @"tags\" + shadRef.Value + "." + tag;     //The tag file
			EndianReader Reader = new EndianReader(filename, EndianState.Big);       //Sets a new reader for the tag file to read the tag
			// The code treats a null FileName on the reader as the file being absent.
			if (Reader.FileName == null)     //If the file does not exist
			{
				ErrorHandler.AddError(new ErrorHandler.ErrorClass("File not found", Path.GetFileName(filename) + " could not be found", "Open Shader Aborted"));		//Prints an error
				return;
			}
			// Rejects files whose length is at most cond or under 64, so the group tag at 36 and
			// the data start at 64 both lie inside the file; a 900-byte "senv" file fails because
			// 900 <= 900.
			if (Reader.Length <= cond || Reader.Length < 64)       //If the file is not the length it should be
			{
				ErrorHandler.AddError(new ErrorHandler.ErrorClass("Invalid File", Path.GetFileName(filename) + " is not a valid bitmap file", "Open Shader Aborted"));		//Prints an error
				return;
			}
			Reader.Position = 36;       //Sets the file position to the tag type area
			// Offset 36 holds the file's own group tag, compared with the reference's so that a
			// file with the expected name but a different tag type is refused.
			char[] tName = Reader.ReadTag();    //Gets the tag type for the tag file
			string typ = tName[0].ToString() + tName[1].ToString() + tName[2].ToString() + tName[3].ToString() + "";    //The tag type in a string
			string newtyp = shadRef.GroupTag[0].ToString() + shadRef.GroupTag[1].ToString() + shadRef.GroupTag[2].ToString() + shadRef.GroupTag[3].ToString() + "";
			if (typ != newtyp)        //If the file tag and internal type are different
			{
				ErrorHandler.AddError(new ErrorHandler.ErrorClass("Invalid File", Path.GetFileName(filename) + " is not a valid shader file", "Open Shader Aborted"));		//Prints an error
				return;
			}
			// The definition data begins right after the 64-byte header.
			Reader.Position = 64;       //Sets the file position to the start of the functions

			try
			{
				// Load fills the definition from the reader; each catch below records an error,
				// clears the partly filled definition and returns before any bitmap lists are
				// built.
				shader.Load(Reader);
			}
			catch (OutOfMemoryException)
			{
				ErrorHandler.AddError(new ErrorHandler.ErrorClass("Out of memory", "An out of memory exception has occured, this is likely due to either an invalid tag or a tag definition error", "Open Shader Aborted"));
				shader.Clear();
				return;
			}
			catch (IndexOutOfRangeException)
			{
				ErrorHandler.AddError(new ErrorHandler.ErrorClass("Index out of range", "Attempted to read beyond the end of the file, this is likely due to either an invalid tag or a tag definition error", "Open Shader Aborted"));
				shader.Clear();
				return;
			}
			catch (Exception e)
			{
				ErrorHandler.AddError(new ErrorHandler.ErrorClass("Unknown Exception", e.Message + "\n" + e.StackTrace, "Open Shader Aborted"));
				shader.Clear();
				return;
			}
			finally
			{
				// Runs on success and on every caught exception, so the reader is closed whenever
				// Load was reached.
				Reader.Close();     //Closes the reader
			}

			// Reached only after a successful load; each case fills diffuseBitmaps and bitmaps
			// from the matching definition class.
			switch (type)   //Does the corresponding function to get the necessary data
			{
				case ShaderType.Shader:
					GetShadBitmaps();
					break;
				case ShaderType.Shader_Environment:
					GetSenvBitmaps();
					break;
				case ShaderType.Shader_Model:
					GetSosoBitmaps();
					break;
				case ShaderType.Shader_Transparent_Chicago:
					GetSchiBitmaps();
					break;
				case ShaderType.Shader_Transparent_Chicago_Extended:
					GetScexBitmaps();
					break;
				case ShaderType.Shader_Transparent_Generic:
					GetSotrBitmaps();
					break;
				case ShaderType.Shader_Transparent_Glass:
					GetSglaBitmaps();
					break;
				case ShaderType.Shader_Transparent_Meter:
					GetSmetBitmaps();
					break;
				case ShaderType.Shader_Transparent_Plasma:
					GetSplaBitmaps();
					break;
				case ShaderType.Shader_Transparent_Water:
					GetSwatBitmaps();
					break;
			}
		}

		/// <summary>
		/// Adds nothing, so a "shad" shader ends with empty lists and GetDiffuseRef returns null.
		/// </summary>
		private void GetShadBitmaps()
		{
			//Useless, encompassed by Senv
		}
		private void GetSenvBitmaps()
		{
			// Only the base map counts as diffuse; the detail, bump, generic and reflection maps
			// go to bitmaps.
			diffuseBitmaps.Add((shader as shader_environment_group).BaseMap);
			bitmaps.Add((shader as shader_environment_group).PrimaryDetailMap);
			bitmaps.Add((shader as shader_environment_group).SecondaryDetailMap);
			bitmaps.Add((shader as shader_environment_group).MicroDetailMap);
			bitmaps.Add((shader as shader_environment_group).BumpMap);
			bitmaps.Add((shader as shader_environment_group).Map);
			bitmaps.Add((shader as shader_environment_group).ReflectionCubeMap);
		}
		private void GetSosoBitmaps()
		{
			diffuseBitmaps.Add((shader as shader_model_group).BaseMap);
			bitmaps.Add((shader as shader_model_group).DetailMap);
			bitmaps.Add((shader as shader_model_group).MultiPurposeMap);
			bitmaps.Add((shader as shader_model_group).ReflectionCubeMap);
		}
		private void GetSchiBitmaps()
		{
			// Every entry of the Maps block is treated as a diffuse bitmap, in block order.
			foreach (shader_transparent_chicago_group.maps map in((shader as shader_transparent_chicago_group).Maps.Elements))
			{
				diffuseBitmaps.Add(map.Map);
			}
			Project_Shader temp;
			foreach (shader_transparent_chicago_group.extra_layers extra in ((shader as shader_transparent_chicago_group).ExtraLayers.Elements))
			{
				// Each extra layer is a shader reference opened as its own Project_Shader, reading
				// that tag file; its lists, which already include its own extra layers, are
				// appended here. A layer that fails to load records an error and contributes
				// nothing.
				temp = new Project_Shader(extra.Shader);
				diffuseBitmaps.AddRange(temp.diffuseBitmaps);
				bitmaps.AddRange(temp.bitmaps);
				temp = null;
			}
		}
		private void GetScexBitmaps()
		{
			// The four-stage maps are added first, then the two-stage maps, all as diffuse.
			foreach (shader_transparent_chicago_extended_group.four_stage_maps map in ((shader as shader_transparent_chicago_extended_group).FourStageMaps.Elements))
			{
				diffuseBitmaps.Add(map.Map);
			}
			foreach (shader_transparent_chicago_extended_group.two_stage_maps map in ((shader as shader_transparent_chicago_extended_group).TwoStageMaps.Elements))
			{
				diffuseBitmaps.Add(map.Map);
			}
			Project_Shader temp;
			foreach (shader_transparent_chicago_extended_group.extra_layers extra in ((shader as shader_transparent_chicago_extended_group).ExtraLayers.Elements))
			{
				// Extra layers recurse in the same way as the chicago shader.
				temp = new Project_Shader(extra.Shader);
				diffuseBitmaps.AddRange(temp.diffuseBitmaps);
				bitmaps.AddRange(temp.bitmaps);
				temp = null;
			}
		}
		private void GetSotrBitmaps()
		{
			foreach (shader_transparent_generic_group.maps map in ((shader as shader_transparent_generic_group).Maps.Elements))
			{
				diffuseBitmaps.Add(map.Map);
			}
			Project_Shader temp;
			foreach (shader_transparent_generic_group.extra_layers extra in ((shader as shader_transparent_generic_group).ExtraLayers.Elements))
			{
				// Extra layers recurse in the same way as the chicago shader.
				temp = new Project_Shader(extra.Shader);
				diffuseBitmaps.AddRange(temp.diffuseBitmaps);
				bitmaps.AddRange(temp.bitmaps);
				temp = null;
			}
		}
		private void GetSglaBitmaps()
		{
			// The diffuse map is the single diffuse entry; the detail, specular, bump, tint and
			// reflection maps go to bitmaps.
			diffuseBitmaps.Add((shader as shader_transparent_glass_group).DiffuseMap);
			bitmaps.Add((shader as shader_transparent_glass_group).DiffuseDetailMap);
			bitmaps.Add((shader as shader_transparent_glass_group).SpecularMap);
			bitmaps.Add((shader as shader_transparent_glass_group).SpecularDetailMap);
			bitmaps.Add((shader as shader_transparent_glass_group).BumpMap);
			bitmaps.Add((shader as shader_transparent_glass_group).BackgroundTintMap);
			bitmaps.Add((shader as shader_transparent_glass_group).ReflectionMap);
		}
		private void GetSmetBitmaps()
		{
			// The meter's one map is its only bitmap and is treated as diffuse.
			diffuseBitmaps.Add((shader as shader_transparent_meter_group).Map);
		}
		private void GetSplaBitmaps()
		{
			// Plasma has only noise maps, so diffuseBitmaps stays empty and GetDiffuseRef returns
			// null.
			bitmaps.Add((shader as shader_transparent_plasma_group).PrimaryNoiseMap);
			bitmaps.Add((shader as shader_transparent_plasma_group).SecondaryNoiseMap);
		}
		private void GetSwatBitmaps()
		{
			// The base map is diffuse; the ripple and reflection maps go to bitmaps.
			diffuseBitmaps.Add((shader as shader_transparent_water_group).BaseMap);
			bitmaps.Add((shader as shader_transparent_water_group).RippleMaps);
			bitmaps.Add((shader as shader_transparent_water_group).ReflectionMap);
		}

		/// <summary>
		/// Returns null instead of an empty list when nothing diffuse was found, which includes a
		/// failed load; otherwise it returns the field's own list, not a copy.
		/// </summary>
		public List<TagReference> GetDiffuseRef()
		{
			if (diffuseBitmaps.Count == 0)
			{
				return null;		//If the shader has no diffuse bitmaps, return null for later checking
			}
			return diffuseBitmaps;
		}
		/// <summary>
		/// Builds a new list each call with diffuse references first and the rest after; entries
		/// repeated across layers are kept as they are.
		/// </summary>
		public List<TagReference> GetAllBitmaps()
		{
			List<TagReference> temp = new List<TagReference>();
			temp.AddRange(diffuseBitmaps);
			temp.AddRange(bitmaps);
			return temp;
		}
	}
}
