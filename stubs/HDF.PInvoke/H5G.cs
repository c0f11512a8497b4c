// Stand-in for the HDF.PInvoke binding (no registry here serves it): only the members
// HDFPInvokeDotNet calls, each handing on to Debian's HDF5 1.10 C library (libhdf5_serial.so.103).
using System.Runtime.InteropServices;

namespace HDF.PInvoke
{
    public static class H5G
    {
        /// <summary>H5G_info_t of the 1.10 headers (32 bytes on x86-64); only the field read is named.</summary>
        [StructLayout(LayoutKind.Explicit, Size = 32)]
        public struct info_t
        {
            [FieldOffset(8)] public ulong nlinks;
        }

        [DllImport(H5.Lib, EntryPoint = "H5Gopen2")] public static extern long open(long loc, string name, long gapl = 0);
        [DllImport(H5.Lib, EntryPoint = "H5Gcreate2")] public static extern long create(long loc, string name, long lcpl = 0, long gcpl = 0, long gapl = 0);
        [DllImport(H5.Lib, EntryPoint = "H5Gget_info")] public static extern int get_info(long loc, ref info_t info);
        [DllImport(H5.Lib, EntryPoint = "H5Gclose")] public static extern int close(long group);
    }
}
