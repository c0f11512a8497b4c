// Stand-in for the HDF.PInvoke binding (no registry here serves it): only the members
// HDFPInvokeDotNet calls, each handing on to Debian's HDF5 1.10 C library (libhdf5_serial.so.103).
using System.Runtime.InteropServices;

namespace HDF.PInvoke
{
    public static class H5O
    {
        public enum type_t { GROUP = 0, DATASET = 1 }

        /// <summary>H5O_info_t of the 1.10 headers (160 bytes on x86-64); only the fields read are named.</summary>
        [StructLayout(LayoutKind.Explicit, Size = 160)]
        public struct info_t
        {
            [FieldOffset(16)] public type_t type;
            [FieldOffset(56)] public ulong num_attrs;
        }

        [DllImport(H5.Lib, EntryPoint = "H5Oopen")] public static extern long open(long loc, string name, long lapl = 0);
        [DllImport(H5.Lib, EntryPoint = "H5Oclose")] public static extern int close(long obj);
        [DllImport(H5.Lib, EntryPoint = "H5Oget_info1")] public static extern int get_info(long obj, ref info_t info);
        [DllImport(H5.Lib, EntryPoint = "H5Oget_info_by_name1")] public static extern int get_info_by_name(long loc, string name, ref info_t info, long lapl = 0);
        [DllImport(H5.Lib, EntryPoint = "H5Oget_info_by_idx1")] static extern int get_info_by_idx(long loc, string groupName, H5.index_t idxType, H5.iter_order_t order, ulong n, ref info_t info, long lapl);
        public static int get_info_by_idx(long loc, byte[] groupName, H5.index_t idxType, H5.iter_order_t order, ulong n, ref info_t info, long lapl = 0)
        {
            return get_info_by_idx(loc, H5.Name(groupName), idxType, order, n, ref info, lapl);
        }
        [DllImport(H5.Lib, EntryPoint = "H5Ocopy")] public static extern int copy(long srcLoc, string srcName, long dstLoc, string dstName, long ocpypl = 0, long lcpl = 0);
    }
}
