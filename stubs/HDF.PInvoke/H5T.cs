// Stand-in for the HDF.PInvoke binding (no registry here serves it): only the members
// HDFPInvokeDotNet calls, each handing on to Debian's HDF5 1.10 C library (libhdf5_serial.so.103).
using System;
using System.Runtime.InteropServices;

namespace HDF.PInvoke
{
    /// <summary>
    /// Exposes only the datatype calls and predefined type ids this program uses, a subset of the
    /// real binding's H5T class.
    /// </summary>
    public static class H5T
    {
        public static readonly long IEEE_F32LE = H5.Global("H5T_IEEE_F32LE_g");
        public static readonly long IEEE_F64LE = H5.Global("H5T_IEEE_F64LE_g");
        public static readonly long NATIVE_SHORT = H5.Global("H5T_NATIVE_SHORT_g");
        public static readonly long NATIVE_INT = H5.Global("H5T_NATIVE_INT_g");
        public static readonly long NATIVE_LLONG = H5.Global("H5T_NATIVE_LLONG_g");
        public static readonly long NATIVE_B8 = H5.Global("H5T_NATIVE_B8_g");
        public static readonly long NATIVE_HBOOL = H5.Global("H5T_NATIVE_HBOOL_g");
        public static readonly long C_S1 = H5.Global("H5T_C_S1_g");

        /// <summary>
        /// Only COMPOUND is defined here, with the library's value 6; the real enum names every
        /// type class.
        /// </summary>
        public enum class_t { COMPOUND = 6 }
        public enum str_t { NULLTERM = 0 }

        [DllImport(H5.Lib, EntryPoint = "H5Tcopy")] public static extern long copy(long type);
        [DllImport(H5.Lib, EntryPoint = "H5Tcreate")] public static extern long create(class_t cls, IntPtr size);
        [DllImport(H5.Lib, EntryPoint = "H5Tequal")] public static extern int equal(long type1, long type2);
        [DllImport(H5.Lib, EntryPoint = "H5Tget_size")] public static extern IntPtr get_size(long type);
        [DllImport(H5.Lib, EntryPoint = "H5Tset_size")] public static extern int set_size(long type, IntPtr size);
        [DllImport(H5.Lib, EntryPoint = "H5Tset_strpad")] public static extern int set_strpad(long type, str_t pad);
        [DllImport(H5.Lib, EntryPoint = "H5Tinsert")] public static extern int insert(long parent, string name, IntPtr offset, long member);
        [DllImport(H5.Lib, EntryPoint = "H5Tget_nmembers")] public static extern int get_nmembers(long type);
        [DllImport(H5.Lib, EntryPoint = "H5Tget_member_name")] public static extern IntPtr get_member_name(long type, uint index);
        [DllImport(H5.Lib, EntryPoint = "H5Tget_member_offset")] public static extern IntPtr get_member_offset(long type, uint index);
        [DllImport(H5.Lib, EntryPoint = "H5Tget_member_type")] public static extern long get_member_type(long type, uint index);
        [DllImport(H5.Lib, EntryPoint = "H5Tclose")] public static extern int close(long type);
    }
}
