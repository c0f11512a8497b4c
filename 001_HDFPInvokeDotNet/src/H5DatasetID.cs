/*
 * Wraps the native handles of one HDF5 dataset (dataset, datatype wrapper, dataspace and property
 * lists). Open reads an existing dataset and fetches only the parts asked for. CreateBasic makes a
 * fixed-size, chunked, deflate-compressed dataset; CreateExtendible and CreateCompound make
 * chunked, compressed datasets that start empty with no upper bound in any dimension. Dispose
 * closes each handle that was obtained, with long.MinValue marking those never obtained.
 */
using System;
using System.Linq;
using HDF.PInvoke;


namespace HDFPInvokeDotNet
{
    public partial class H5DatasetID : IDisposable
    {
        private const long NULLID = long.MinValue;

        public long DatasetId = NULLID;
        public long SpaceId = NULLID;
        public long CreatePropertyListId = NULLID;
        public long AccessPropertyListId = NULLID;
        public H5DataTypeID DataType;
        public string DatasetName;


        public static H5DatasetID Open(long FileId, string datasetName, bool needType, bool needSpace, bool needCreatePropertyList = false,int chunkCacheSizeBytes = 0)
        {
            H5DatasetID di = new H5DatasetID();
            di.DatasetName = datasetName;

            // The access list is built before opening because the chunk-cache setting must be in
            // place when the dataset is opened.
            di.AccessPropertyListId = H5P.create(H5P.DATASET_ACCESS);
            if (chunkCacheSizeBytes > 0)
            {
                di.SetChunkSize(chunkCacheSizeBytes);
            }
            di.DatasetId = H5D.open(FileId, di.DatasetName, di.AccessPropertyListId);

            if (needType)
            {
                di.DataType = H5DataTypeID.Open(di);
            }
            if (needSpace)
            {
                di.SpaceId = H5D.get_space(di.DatasetId);
            }
            if (needCreatePropertyList)
            {
                di.CreatePropertyListId = H5D.get_create_plist(di.DatasetId);
            }
            return di;
        }

        /// <summary>
        /// Opens the dataset with its type and space, which every writer uses. datasetAccess is the
        /// chunk-cache size in bytes; zero keeps the library default.
        /// </summary>
        public static H5DatasetID Open(long FileId, string datasetName, bool needCreatePropertyList = false, int datasetAccess = 0)
        {
            return Open(FileId, datasetName, true, true, needCreatePropertyList, datasetAccess);
        }

        private void SetChunkSize(int sizeInBytes, int numSlots = 511)
        {
            // Sets the number of slots and bytes; a w0 of 1.0 makes fully read or written chunks
            // the first to leave the cache.
            H5P.set_chunk_cache(AccessPropertyListId, (IntPtr)numSlots, (IntPtr)sizeInBytes, 1.0);
        }

        public void GetNativeIDs(out long datasetID, out long datatypeID, out long dataspaceID)
        {
            datasetID = DatasetId;
            // DataType must have been obtained, or this throws.
            datatypeID = DataType.TypeId;
            dataspaceID = SpaceId;
        }

        public static H5DatasetID CreateBasic(long fileId, string datasetName, Type type, ulong[] size, ulong[] chunking, int setSize = 0)
        {
            H5DatasetID di = new H5DatasetID();
            di.DatasetName = datasetName;
            di.DataType = new H5DataTypeID(type, setSize);
            // A null maximum fixes the dataset at its creation size.
            di.SpaceId = H5S.create_simple(size.Length, size, null);
            di.CreatePropertyListId = H5P.create(H5P.DATASET_CREATE);
            // chunking must have one entry per dimension of size; a chunked layout is needed for
            // deflate.
            H5P.set_chunk(di.CreatePropertyListId, chunking.Length, chunking);
            // Deflate level 1, the fastest and least compressing level.
            H5P.set_deflate(di.CreatePropertyListId, 1);
            di.DatasetId = H5D.create(fileId, datasetName, di.DataType.TypeId, di.SpaceId, H5P.DEFAULT, di.CreatePropertyListId);
            return di;
        }

        public static H5DatasetID CreateBasic(H5Reader reader, string datasetName, Type type, ulong[] size, ulong[] chunking, int setSize = 0)
        {
            return CreateBasic(reader.H5FileID, datasetName, type, size, chunking, setSize);
        }

        public static H5DatasetID CreateExtendible(long fileId, string datasetName, Type type, ulong[] chunking, int setSize = 0)
        {
            H5DataTypeID datatype = new H5DataTypeID(type, setSize);
            // Every dimension starts at 0 and has maximum ulong.MaxValue, which is HDF5's
            // unlimited size; chunking {1000} gives an empty 1-D dataset that can grow without
            // bound.
            ulong[] startsize = Enumerable.Repeat((ulong)0, chunking.Length).ToArray();
            ulong[] maxSize = Enumerable.Repeat(ulong.MaxValue, chunking.Length).ToArray();

            var space = H5S.create_simple(startsize.Length, startsize, maxSize);
            var cParms = H5P.create(H5P.DATASET_CREATE);
            H5P.set_chunk(cParms, chunking.Length, chunking);
            H5P.set_deflate(cParms, 1);
            // The fill value belongs to the creation property list, so it must be set before
            // H5D.create.
            SetDefaultFillValue(type, cParms, datatype.TypeId);
            var id1 = H5D.create(fileId, datasetName, datatype.TypeId, space, H5P.DEFAULT, cParms);
            // AccessPropertyListId stays unset, so Dispose skips it.
            return new H5DatasetID() { DatasetId = id1, DataType = datatype, SpaceId = space, CreatePropertyListId = cParms };
        }

        /// <summary>
        /// This overload closes the handles it creates.
        /// </summary>
        public static void CreateExtendible(H5Reader reader, string datasetName, Type type, ulong[] chunking, int setSize = 0)
        {
            CreateExtendible(reader.H5FileID, datasetName, type, chunking, setSize).Dispose();
        }

        /// <summary>
        /// Float and double elements never written read back as NaN; other types keep the
        /// library's zero fill.
        /// </summary>
        private static unsafe void SetDefaultFillValue(Type type, long dcpl, long typeId)
        {
            float nanF = float.NaN;
            double nanD = double.NaN;
            if (type == typeof(float))
                H5P.set_fill_value(dcpl, typeId, (IntPtr)(&nanF));
            else if (type == typeof(double))
                H5P.set_fill_value(dcpl, typeId, (IntPtr)(&nanD));
        }

        public static H5DatasetID CreateCompound(long fileId, string datasetName, CompoundTypeDefinition compoundType, ulong[] chunking)
        {
            H5DataTypeID datatype = H5DataTypeID.CreateCompound(compoundType);
            ulong[] startsize = Enumerable.Repeat((ulong)0, chunking.Length).ToArray();
            ulong[] maxSize = Enumerable.Repeat(ulong.MaxValue, chunking.Length).ToArray();

            var space = H5S.create_simple(startsize.Length, startsize, maxSize);
            var cParms = H5P.create(H5P.DATASET_CREATE);
            H5P.set_chunk(cParms, chunking.Length, chunking);
            H5P.set_deflate(cParms, 1);

            // No fill value is set, so unwritten records keep the library's default.
            var id1 = H5D.create(fileId, datasetName, datatype.TypeId, space, H5P.DEFAULT, cParms);
            return new H5DatasetID() { DatasetId = id1, DataType = datatype, SpaceId = space, CreatePropertyListId = cParms };
        }

        /// <summary>
        /// Like CreateExtendible(reader, ...), this overload closes the handles it creates.
        /// </summary>
        public static void CreateCompound(H5Reader reader, string datasetName, CompoundTypeDefinition compoundType, ulong[] chunking)
        {
            CreateCompound(reader.H5FileID, datasetName, compoundType, chunking).Dispose();
        }


        public void Dispose()
        {
            H5D.close(DatasetId);

            DataType?.Dispose();


            if (SpaceId != NULLID)
            {
                H5S.close(SpaceId);
            }

            if (CreatePropertyListId != NULLID)
            {
                H5P.close(CreatePropertyListId);
            }

            if (AccessPropertyListId != NULLID)
            {
                H5P.close(AccessPropertyListId);
            }
        }

        private void Testing()
        {
            IntPtr rdcc_nslots = IntPtr.Zero,
            rdcc_nbytes = IntPtr.Zero;
            double rdcc_w0 = 0;
            H5P.get_chunk_cache(AccessPropertyListId, ref rdcc_nslots,
                                ref rdcc_nbytes, ref rdcc_w0);
        }

    }
}
