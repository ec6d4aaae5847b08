/*
 * Reads a BSP file through a little-endian EndianReader into a BSPStruct, and closes the reader on
 * both the success path and the failure path.
 */
using System;
using TagInterfaceV2;
using System.Windows.Forms;
using BSP_Tag_Converter_V2_5;

namespace BSP_Tag_Converter_V2_5
{
    class BSPParser
    {
        public BSPStruct LoadBSP(string BSPFile)
        {
            EndianReader EReader;
            EReader = new EndianReader(BSPFile, EndianState.Little);
            BSPStruct result = new BSPStruct();

            try
            {
                //go!
                result.Initialise(EReader);
            }
            catch (Exception)
            {
                MessageBox.Show("An error has occured while loading the BSP. Action cancelled", "BSP Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                EReader.Close();
                // Any exception discards the partly filled struct, so callers get a default
                // BSPStruct whose string and array fields are null.
                result = new BSPStruct();
                return result;
            }

            EReader.Close();
            return result;

        }
    }
}
