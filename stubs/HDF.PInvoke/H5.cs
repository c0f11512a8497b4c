// Stand-in for the HDF.PInvoke binding (no registry here serves it): only the members
// HDFPInvokeDotNet calls, each handing on to Debian's HDF5 1.10 C library (libhdf5_serial.so.103).
using System;
using System.Runtime.InteropServices;

namespace HDF.PInvoke
{
    public static class H5
    {
        internal const string Lib = "libhdf5_serial.so.103";
        internal const string HlLib = "libhdf5_serial_hl.so.100";

        public enum index_t { NAME = 0 }
        public enum iter_order_t { NATIVE = 2 }

        [DllImport(Lib)] static extern int H5open();
        [DllImport(Lib, EntryPoint = "H5free_memory")] public static extern int free_memory(IntPtr mem);
        [DllImport("libdl.so.2")] static extern IntPtr dlopen(string file, int mode);
        [DllImport("libdl.so.2")] static extern IntPtr dlsym(IntPtr handle, string name);

        /// <summary>The callers pass object names as bytes with no terminating null; C wants one.</summary>
        internal static string Name(byte[] name)
        {
            return System.Text.Encoding.ASCII.GetString(name).TrimEnd('\0');
        }

        /// <summary>Reads one of the C library's global ids (H5T_NATIVE_INT_g ...), valid once H5open has run.</summary>
        internal static long Global(string name)
        {
            H5open();
            return Marshal.ReadInt64(dlsym(dlopen(Lib, 2), name));
        }
    }
}
