// Stand-in for the HDF.PInvoke binding (no registry here serves it): only the members
// HDFPInvokeDotNet calls, each handing on to Debian's HDF5 1.10 C library (libhdf5_serial.so.103).
using System;
using System.Runtime.InteropServices;

namespace HDF.PInvoke
{
    public static class H5A
    {
        [DllImport(H5.Lib, EntryPoint = "H5Aopen_by_name")] public static extern long open_by_name(long loc, string objName, string attrName, long aapl = 0, long lapl = 0);
        [DllImport(H5.Lib, EntryPoint = "H5Aopen")] public static extern long open(long obj, string attrName, long aapl = 0);
        [DllImport(H5.Lib, EntryPoint = "H5Acreate2")] public static extern long create(long loc, string attrName, long type, long space, long acpl = 0, long aapl = 0);
        [DllImport(H5.Lib, EntryPoint = "H5Aget_space")] public static extern long get_space(long attr);
        [DllImport(H5.Lib, EntryPoint = "H5Aget_type")] public static extern long get_type(long attr);
        [DllImport(H5.Lib, EntryPoint = "H5Aclose")] public static extern int close(long attr);
        [DllImport(H5.Lib, EntryPoint = "H5Aread")] public static extern int read(long attr, long memType, IntPtr buf);
        [DllImport(H5.Lib, EntryPoint = "H5Awrite")] public static extern int write(long attr, long memType, IntPtr buf);
        [DllImport(H5.Lib, EntryPoint = "H5Aget_name_by_idx")] static extern IntPtr get_name_by_idx(long loc, string objName, H5.index_t idxType, H5.iter_order_t order, ulong n, byte[] name, IntPtr size, long lapl);
        /// <summary>
        /// This stub decodes objName as ASCII and trims trailing nulls before passing a string, so
        /// non-ASCII bytes become '?'; HDF.PInvoke passes the byte array to C as is.
        /// </summary>
        public static IntPtr get_name_by_idx(long loc, byte[] objName, H5.index_t idxType, H5.iter_order_t order, ulong n, byte[] name, IntPtr size, long lapl = 0)
        {
            return get_name_by_idx(loc, H5.Name(objName), idxType, order, n, name, size, lapl);
        }
        [DllImport(H5.Lib, EntryPoint = "H5Aexists")] public static extern int exists(long obj, string attrName);
        [DllImport(H5.Lib, EntryPoint = "H5Aexists_by_name")] public static extern int exists_by_name(long loc, string objName, string attrName, long lapl = 0);
        [DllImport(H5.Lib, EntryPoint = "H5Adelete")] public static extern int delete(long loc, string attrName);
    }
}
