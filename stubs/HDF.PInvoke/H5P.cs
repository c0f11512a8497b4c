// Stand-in for the HDF.PInvoke binding (no registry here serves it): only the members
// HDFPInvokeDotNet calls, each handing on to Debian's HDF5 1.10 C library (libhdf5_serial.so.103).
using System;
using System.Runtime.InteropServices;

namespace HDF.PInvoke
{
    /// <summary>
    /// Binds the property-list calls and class ids this program uses, a subset of the real
    /// binding's H5P class; the three class ids are taken from C library globals through H5.Global.
    /// </summary>
    public static class H5P
    {
        public const long DEFAULT = 0;
        public static readonly long DATASET_ACCESS = H5.Global("H5P_CLS_DATASET_ACCESS_ID_g");
        public static readonly long DATASET_CREATE = H5.Global("H5P_CLS_DATASET_CREATE_ID_g");
        public static readonly long FILE_ACCESS = H5.Global("H5P_CLS_FILE_ACCESS_ID_g");

        [DllImport(H5.Lib, EntryPoint = "H5Pcreate")] public static extern long create(long cls);
        [DllImport(H5.Lib, EntryPoint = "H5Pclose")] public static extern int close(long plist);
        [DllImport(H5.Lib, EntryPoint = "H5Pset_chunk")] public static extern int set_chunk(long plist, int ndims, ulong[] dims);
        [DllImport(H5.Lib, EntryPoint = "H5Pget_chunk")] public static extern int get_chunk(long plist, int maxNdims, ulong[] dims);
        [DllImport(H5.Lib, EntryPoint = "H5Pset_deflate")] public static extern int set_deflate(long plist, uint level);
        [DllImport(H5.Lib, EntryPoint = "H5Pset_fill_value")] public static extern int set_fill_value(long plist, long type, IntPtr value);
        [DllImport(H5.Lib, EntryPoint = "H5Pset_chunk_cache")] public static extern int set_chunk_cache(long dapl, IntPtr nslots, IntPtr nbytes, double w0);
        [DllImport(H5.Lib, EntryPoint = "H5Pget_chunk_cache")] public static extern int get_chunk_cache(long dapl, ref IntPtr nslots, ref IntPtr nbytes, ref double w0);
        [DllImport(H5.Lib, EntryPoint = "H5Pset_cache")] public static extern int set_cache(long fapl, int mdcNelmts, IntPtr nslots, IntPtr nbytes, double w0);
        [DllImport(H5.Lib, EntryPoint = "H5Pget_cache")] public static extern int get_cache(long fapl, ref int mdcNelmts, ref IntPtr nslots, ref IntPtr nbytes, ref double w0);
    }
}
