// Stand-in for the Tao.DevIl wrapper (namespace Tao.DevIl, classes Il and Ilu): P/Invoke
// declarations of the DevIL functions and constants that the programs call, handed on to Debian's
// DevIL (libIL.so.1 copied beside the program as devil.dll, libILU.so.1 as ilu.dll). The native
// library never sees MONO_IOMAP, so the file names handed to it get '/' for '\'.
using System;
using System.Runtime.InteropServices;

namespace Tao.DevIl
{
    public static class Il
    {
        const string DevIL = "devil.dll";

        public const int IL_BYTE = 0x1400;
        public const int IL_UNSIGNED_BYTE = 0x1401;
        public const int IL_RGBA = 0x1908;
        public const int IL_BGRA = 0x80E1;
        public const int IL_BMP = 0x0420;
        public const int IL_JPG = 0x0425;
        public const int IL_PNG = 0x042A;
        public const int IL_TGA = 0x042D;
        public const int IL_TIF = 0x042E;
        public const int IL_DDS = 0x0437;
        public const int IL_ORIGIN_SET = 0x0600;
        public const int IL_ORIGIN_UPPER_LEFT = 0x0602;
        public const int IL_FILE_OVERWRITE = 0x0620;
        public const int IL_DXT1 = 0x0706;
        public const int IL_DXT3 = 0x0708;
        public const int IL_DXT5 = 0x070A;
        public const int IL_DXT_NO_COMP = 0x070B;
        public const int IL_IMAGE_WIDTH = 0x0DE4;
        public const int IL_IMAGE_HEIGHT = 0x0DE5;
        public const int IL_IMAGE_ORIGIN = 0x0DFE;

        [DllImport(DevIL)] public static extern void ilInit();
        [DllImport(DevIL)] public static extern void ilShutDown();
        [DllImport(DevIL)] [return: MarshalAs(UnmanagedType.U1)] public static extern bool ilEnable(int mode);
        [DllImport(DevIL)] [return: MarshalAs(UnmanagedType.U1)] public static extern bool ilOriginFunc(int mode);
        [DllImport(DevIL)] public static extern void ilGenImages(int num, out int image);
        [DllImport(DevIL)] public static extern void ilBindImage(int image);
        [DllImport(DevIL)] public static extern void ilDeleteImage(int image);
        [DllImport(DevIL)] public static extern int ilGetInteger(int mode);
        [DllImport(DevIL)] public static extern int ilGetError();
        [DllImport(DevIL)] [return: MarshalAs(UnmanagedType.U1)] public static extern bool ilLoadL(int type, byte[] lump, int size);
        [DllImport(DevIL)] [return: MarshalAs(UnmanagedType.U1)] public static extern bool ilConvertImage(int format, int type);
        [DllImport(DevIL)] public static extern int ilCopyPixels(int x, int y, int z, int width, int height, int depth, int format, int type, IntPtr data);
        [DllImport(DevIL)] public static extern void ilRegisterOrigin(int origin);
        [DllImport(DevIL)] [return: MarshalAs(UnmanagedType.U1)] public static extern bool ilTexImage(int width, int height, int depth, byte bpp, int format, int type, IntPtr data);
        [DllImport(DevIL, EntryPoint = "ilLoadImage")] [return: MarshalAs(UnmanagedType.U1)] static extern bool ilLoadImageNative(string fileName);
        [DllImport(DevIL, EntryPoint = "ilSaveImage")] [return: MarshalAs(UnmanagedType.U1)] static extern bool ilSaveImageNative(string fileName);

        /// <summary>
        /// Backslashes become slashes before the name reaches native DevIL; the Tao.DevIl wrapper
        /// passes the name unchanged. Here a null name throws NullReferenceException instead of
        /// being marshalled as a null pointer.
        /// </summary>
        public static bool ilLoadImage(string fileName)
        {
            return ilLoadImageNative(fileName.Replace('\\', '/'));
        }

        /// <summary>
        /// This gets the same slash rewriting as ilLoadImage, which the Tao.DevIl wrapper does not
        /// do.
        /// </summary>
        public static bool ilSaveImage(string fileName)
        {
            return ilSaveImageNative(fileName.Replace('\\', '/'));
        }
    }

    public static class Ilu
    {
        const string ILU = "ilu.dll";

        public const int ILU_FILTER = 0x2600;

        [DllImport(ILU)] public static extern void iluInit();
        [DllImport(ILU)] public static extern void iluImageParameter(int name, int param);
        [DllImport(ILU)] [return: MarshalAs(UnmanagedType.U1)] public static extern bool iluScale(int width, int height, int depth);
        [DllImport(ILU, EntryPoint = "iluErrorString")] static extern IntPtr iluErrorStringNative(int error);

        public static string iluErrorString(int error)
        {
            return Marshal.PtrToStringAnsi(iluErrorStringNative(error));
        }
    }
}
