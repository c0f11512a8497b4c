// Stand-in for the HDF.PInvoke binding (no registry here serves it): only the members
// HDFPInvokeDotNet calls, each handing on to Debian's HDF5 1.10 C library (libhdf5_serial.so.103).
using System.Runtime.InteropServices;

namespace HDF.PInvoke
{
    public static class H5F
    {
        public const uint ACC_RDONLY = 0, ACC_RDWR = 1, ACC_TRUNC = 2;
        public enum scope_t { GLOBAL = 1 }

        [DllImport(H5.Lib, EntryPoint = "H5Fopen")] public static extern long open(string name, uint flags, long fapl = 0);
        [DllImport(H5.Lib, EntryPoint = "H5Fcreate")] public static extern long create(string name, uint flags, long fcpl = 0, long fapl = 0);
        [DllImport(H5.Lib, EntryPoint = "H5Fclose")] public static extern int close(long file);
        [DllImport(H5.Lib, EntryPoint = "H5Fget_access_plist")] public static extern long get_access_plist(long file);
        [DllImport(H5.Lib, EntryPoint = "H5Fflush")] public static extern int flush(long obj, scope_t scope);
    }
}
