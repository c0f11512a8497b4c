// Stand-in for the HDF.PInvoke binding (no registry here serves it): only the members
// HDFPInvokeDotNet calls, each handing on to Debian's HDF5 1.10 C library (libhdf5_serial.so.103).
using System;
using System.Runtime.InteropServices;

namespace HDF.PInvoke
{
    public static class H5L
    {
        [DllImport(H5.Lib, EntryPoint = "H5Lget_name_by_idx")] static extern IntPtr get_name_by_idx(long loc, string groupName, H5.index_t idxType, H5.iter_order_t order, ulong n, byte[] name, IntPtr size, long lapl);
        public static IntPtr get_name_by_idx(long loc, byte[] groupName, H5.index_t idxType, H5.iter_order_t order, ulong n, byte[] name, IntPtr size, long lapl = 0)
        {
            return get_name_by_idx(loc, H5.Name(groupName), idxType, order, n, name, size, lapl);
        }
        [DllImport(H5.Lib, EntryPoint = "H5Lexists")] public static extern int exists(long loc, string name, long lapl = 0);
        [DllImport(H5.Lib, EntryPoint = "H5Lmove")] public static extern int move(long srcLoc, string srcName, long dstLoc, string dstName, long lcpl = 0, long lapl = 0);
        [DllImport(H5.Lib, EntryPoint = "H5Ldelete")] public static extern int delete(long loc, string name, long lapl = 0);
    }
}
