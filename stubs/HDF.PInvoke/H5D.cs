// Stand-in for the HDF.PInvoke binding (no registry here serves it): only the members
// HDFPInvokeDotNet calls, each handing on to Debian's HDF5 1.10 C library (libhdf5_serial.so.103).
// H5DO is in the high-level library libhdf5_serial_hl.so.100.
using System;
using System.Runtime.InteropServices;

namespace HDF.PInvoke
{
    /// <summary>
    /// Binds only the dataset calls this program uses directly to the C entry points, a small
    /// subset of the real binding's H5D and H5DO classes.
    /// </summary>
    public static class H5D
    {
        [DllImport(H5.Lib, EntryPoint = "H5Dopen2")] public static extern long open(long loc, string name, long dapl = 0);
        [DllImport(H5.Lib, EntryPoint = "H5Dcreate2")] public static extern long create(long loc, string name, long type, long space, long lcpl = 0, long dcpl = 0, long dapl = 0);
        [DllImport(H5.Lib, EntryPoint = "H5Dget_space")] public static extern long get_space(long dset);
        [DllImport(H5.Lib, EntryPoint = "H5Dget_type")] public static extern long get_type(long dset);
        [DllImport(H5.Lib, EntryPoint = "H5Dget_create_plist")] public static extern long get_create_plist(long dset);
        [DllImport(H5.Lib, EntryPoint = "H5Dclose")] public static extern int close(long dset);
        [DllImport(H5.Lib, EntryPoint = "H5Dset_extent")] public static extern int set_extent(long dset, ulong[] size);
        [DllImport(H5.Lib, EntryPoint = "H5Dread")] public static extern int read(long dset, long memType, long memSpace, long fileSpace, long xfer, IntPtr buf);
        [DllImport(H5.Lib, EntryPoint = "H5Dwrite")] public static extern int write(long dset, long memType, long memSpace, long fileSpace, long xfer, IntPtr buf);
    }

    public static class H5DO
    {
        [DllImport(H5.HlLib, EntryPoint = "H5DOwrite_chunk")] public static extern int write_chunk(long dset, long dxpl, uint filterMask, ref ulong offset, IntPtr size, IntPtr buf);
    }
}
