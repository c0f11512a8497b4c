/*
 * Maps .NET element types to HDF5 datatypes and wraps one datatype handle. A static table, built
 * once, holds copies of library types for float, double, short, int, long, byte, bool and string,
 * and backs type checks, reverse mapping and the creation of new handles. CreateCompound builds a
 * packed compound type from a CompoundTypeDefinition, while GetCompoundDataType does the reverse
 * for a type read from a file and caches the result. Each instance owns TypeId and closes it on
 * Dispose.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using HDF.PInvoke;

namespace HDFPInvokeDotNet
{
        public class H5DataTypeID : IDisposable
        {
            private const long NULLID = long.MinValue;

            public long TypeId = NULLID;
            public CompoundTypeDefinition CompoundType;
            protected static Dictionary<Type, long> _typeDictionary;

        static H5DataTypeID()
        {
            _typeDictionary = new Dictionary<Type, long>();
            // Floating types use explicit little-endian IEEE types; the integer, bool and string
            // types use native ones.
            _typeDictionary.Add(typeof(float), H5T.copy(H5T.IEEE_F32LE));
            _typeDictionary.Add(typeof(double), H5T.copy(H5T.IEEE_F64LE));
            _typeDictionary.Add(typeof(short), H5T.copy(H5T.NATIVE_SHORT));
            _typeDictionary.Add(typeof(int), H5T.copy(H5T.NATIVE_INT));
            _typeDictionary.Add(typeof(long), H5T.copy(H5T.NATIVE_LLONG));
            _typeDictionary.Add(typeof(byte), H5T.copy(H5T.NATIVE_B8));
            _typeDictionary.Add(typeof(bool), H5T.copy(H5T.NATIVE_HBOOL));
            _typeDictionary.Add(typeof(string), H5T.copy(H5T.C_S1));
        }

        /// <summary>
        /// Throws for any T missing from the table; otherwise compares typeId with the table entry.
        /// </summary>
        public static bool TypeMatch<T>(long typeId)
            {
                Type t = typeof(T);
            if (!_typeDictionary.ContainsKey(t))
            {
                throw new Exception("Type " + t.ToString() + " not supported.");
            }
            long h5t = _typeDictionary[t];
                if (H5T.equal(typeId, h5t) > 0)
                {
                    return true;
                }
                else
                {
                    if (typeof(T) == typeof(string))
                    {
                        // Works on a copy so typeId is not changed. Setting width 1 and NULLTERM
                        // padding makes a fixed-length string of any width or padding compare
                        // equal to C_S1; for example, a 32-byte string counts as string.
                        long st = H5T.copy(typeId);
                        H5T.set_size(st, (IntPtr)1);
                        H5T.set_strpad(st, H5T.str_t.NULLTERM);
                        if ((H5T.equal(st, H5T.C_S1) > 0))
                        {
                            H5T.close(st);
                            return true;
                        }
                        else
                        {
                            H5T.close(st);
                            return false;
                        }

                    }
                    else
                    {
                        return false;
                    }
                }
            }

        public static Type TypeConvert(long typeId, int ndims)
        {
            // Returns the entry whose HDF5 type equals typeId; with ndims 2 a float type becomes
            // float[,].
            foreach(var pair in _typeDictionary)
            {
                if (H5T.equal(typeId,pair.Value)>0)
                {
                    if (ndims == 0)
                    {
                        return pair.Key;
                    }
                    else
                    {
                        return pair.Key.MakeArrayType(ndims);
                    }
                }
            }
            // Any type with no match, such as a compound, unsigned or wider string type, falls
            // back to string.
            if (ndims == 0)
            {
                return typeof(string);
            }
            else
            {
                return typeof(string).MakeArrayType(ndims);
            }
        }

        public static Type TypeConvert(H5DataTypeID typeId, int ndims)
        {
            return TypeConvert(typeId.TypeId, ndims);
        }

        public static Type TypeConvert(H5DatasetID datasetId, int ndims)
        {
            return TypeConvert(datasetId.DataType.TypeId, ndims);
        }

        public static H5DataTypeID Open(H5DatasetID d)
            {
                // The returned wrapper owns the handle from get_type and closes it on Dispose.
                return new H5DataTypeID(H5D.get_type(d.DatasetId));
            }

            public static H5DataTypeID Open(H5AttributeID a)
            {
                return new H5DataTypeID(H5A.get_type(a.AttributeId));
            }

        /// <summary>
        /// Creates a compound datatype based on a list of fields, where each field is the name of a variable
        /// of a supported type, and a size.  The size of the whole compound type is the sum of the field sizes.
        /// Both the TypeId and the compound type definition are retained.
        /// </summary>
        public static H5DataTypeID CreateCompound(CompoundTypeDefinition compoundType)
        {
            // Example: an int field (4) and a 16-byte string field give a 20-byte compound.
            int totSize = 0;
            foreach(var f in compoundType.Fields)
            {
                totSize += f.Size;
            }
            long typeID = H5T.create(H5T.class_t.COMPOUND, (IntPtr)totSize);
            // Offsets are recomputed as a running sum and f.Offset is not used, so the fields must
            // be listed in packed order, as AddFieldInternal builds them.
            int off = 0;
            foreach(var f in compoundType.Fields)
            {
                // Throws KeyNotFoundException if the field type is not in the table, for example
                // uint.
                long atype = H5T.copy(_typeDictionary[f.Type]);
                if (f.Type == typeof(string))
                {
                    // Only string members are widened to the field size; other members keep the
                    // table type's width, so their f.Size must equal it.
                    H5T.set_size(atype, (IntPtr)f.Size);
                }
                H5T.insert(typeID, f.Name, (IntPtr)off, atype);
                off += f.Size;
                H5T.close(atype);
            }
            return new H5DataTypeID(typeID, compoundType);
        }

            public H5DataTypeID(Type t, int setSize = 0)
            {
                // Throws KeyNotFoundException for any type not in the table.
                TypeId = H5T.copy(_typeDictionary[t]);
                if (setSize != 0)
                {
                    H5T.set_size(TypeId, (IntPtr)setSize);
                }
            }

            protected H5DataTypeID(long typeID)
            {
                TypeId = typeID;
            }

        protected H5DataTypeID(long typeID, CompoundTypeDefinition compoundType)
        {
            TypeId = typeID;
            CompoundType = compoundType;
        }

        public int GetSize()
            {
                return (int)H5T.get_size(TypeId);
            }

            public bool TypeMatches<T>()
            {
                return TypeMatch<T>(this.TypeId);
            }

            public CompoundTypeDefinition GetCompoundDataType()
            {
                // After the first call the cached definition is returned without querying the
                // file.
                if (CompoundType != null)
                {
                    return CompoundType;
                }

                int nfields = H5T.get_nmembers(TypeId);
                CompoundType = new CompoundTypeDefinition();
                for (int n = 0; n < nfields; n++)
                {
                    IntPtr namePtr = H5T.get_member_name(TypeId, (uint)n);
                    string name = Marshal.PtrToStringAnsi(namePtr);
                    // The managed string is already copied, so the native name buffer is released
                    // here.
                    H5.free_memory(namePtr);
                    // The stored offset is kept, so any padding in the file's layout stays.
                    int offset = (int)H5T.get_member_offset(TypeId, (uint)n);
                    long mtype = H5T.get_member_type(TypeId, (uint)n);
                    int size = (int)H5T.get_size(mtype);
                    // Member types with no table match are read as string.
                    Type t = TypeConvert(mtype, 0);
                    CompoundType.Fields.Add(new CompoundFieldDefinition(t, name, size, offset));
                    H5T.close(mtype);
                }
                CompoundType.SortFields();
                return CompoundType;
            }

            public void Dispose()
            {
                H5T.close(TypeId);
            }
        }

}
