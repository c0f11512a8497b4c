// Stand-in for the HDF.PInvoke binding (no registry here serves it): only the members
// HDFPInvokeDotNet calls, each handing on to Debian's HDF5 1.10 C library (libhdf5_serial.so.103).
using System.Runtime.InteropServices;

namespace HDF.PInvoke
{
    public static class H5S
    {
        public const long ALL = 0;
        public enum class_t { SCALAR = 0 }
        public enum seloper_t { SET = 0, OR = 1 }

        [DllImport(H5.Lib, EntryPoint = "H5Screate")] public static extern long create(class_t type);
        [DllImport(H5.Lib, EntryPoint = "H5Screate_simple")] public static extern long create_simple(int rank, ulong[] dims, ulong[] maxDims);
        [DllImport(H5.Lib, EntryPoint = "H5Sselect_hyperslab")] public static extern int select_hyperslab(long space, seloper_t op, ulong[] start, ulong[] stride, ulong[] count, ulong[] block);
        [DllImport(H5.Lib, EntryPoint = "H5Sget_simple_extent_ndims")] public static extern int get_simple_extent_ndims(long space);
        [DllImport(H5.Lib, EntryPoint = "H5Sget_simple_extent_dims")] public static extern int get_simple_extent_dims(long space, ulong[] dims, ulong[] maxDims);
        [DllImport(H5.Lib, EntryPoint = "H5Sclose")] public static extern int close(long space);
    }
}
