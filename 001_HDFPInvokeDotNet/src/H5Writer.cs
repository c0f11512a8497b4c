using HDF.PInvoke;
using System;
using System.Collections.Generic;
using System.Text;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.IO.Compression;

namespace HDFPInvokeDotNet
{
    /// <summary>
    ///  This class is used to write Hdf5 files. Can also Read.
    /// </summary>
    public partial class H5Writer : H5Reader
    {
        public bool UseCompression;
        public int MaxChunkSizeBytes = 1048576;

        /// <summary>
        /// Open a file for writing. If file does not exist and DeleteExistingFile is set to False, then the file will be created 
        /// </summary>
        /// <param name="fileName">File name</param>
        /// <param name="AutoCompress">If true, then datasets will be compressed when written to file</param>
        /// <param name="DeleteExistingFile">If true, new file will be created with given file name, if it already exists.</param>
        public H5Writer(string fileName, bool AutoCompress = true, bool DeleteExistingFile=true)
        {
            // Non-short-circuit OR: both sides are evaluated, which is harmless here. A new file
            // is made when deletion was asked for or none exists; otherwise it is opened
            // read/write and data is kept.
            if (DeleteExistingFile | (!File.Exists(fileName)))
            {
                if (File.Exists(fileName))
                    File.Delete(fileName);
                // it's a fresh, new file!
                FileId = H5F.create(fileName, H5F.ACC_TRUNC);
            }
            else
            {
                // append, by opening
                FileId = H5F.open(fileName, H5F.ACC_RDWR);
            }
            _filename = fileName;
            UseCompression = AutoCompress;
        }

        /// <summary>
        /// Open for read/write or read only, depending on input parameter openReadWriteMode. If open for RW and the file does exist, it will be created unless DeleteExistingFile is False.
        /// Depending on the file permission settings. Opens with write/read permissions by default.
        /// </summary>
        /// <param name="fileName">file to open</param>
        /// <param name="openReadWriteMode">False to open for read only.</param>
        /// <param name="AutoCompress">Whether to compress written datasets.</param>
        /// <returns>returns H5Writer object</returns>
        private H5Writer(string fileName, bool openReadWriteMode, bool AutoCompress, bool DeleteExistingFile)
        {
            if (openReadWriteMode)
            {
                // Same create-or-open rule as the public constructor, only reached in read/write
                // mode.
                if (DeleteExistingFile | (!File.Exists(fileName)))
                {
                    if (File.Exists(fileName))
                        File.Delete(fileName);
                    // it's a fresh, new file!
                    FileId = H5F.create(fileName, H5F.ACC_TRUNC);
                }
                else
                {
                    // append, by opening
                    FileId = H5F.open(fileName, H5F.ACC_RDWR);
                }
            }
            else
            {
                // Read-only mode cannot create a file, so a missing file is reported before asking
                // HDF5 to open it.
                if (!File.Exists(fileName))
                    throw new Exception("Operation failed, does " + fileName + " exist?");
                FileId = H5F.open(fileName, H5F.ACC_RDONLY);
            }
            _filename = fileName;
            UseCompression = AutoCompress;
        }



        /// <summary>
        /// Open for read/write or read only, depending on input parameter openReadWriteMode. If open for RW and the file does exist, it will recreate the file, 
        /// depending on the file permission settings. Opens with write/read permissions by default.
        /// </summary>
        /// <param name="fileName">file to open</param>
        /// <param name="openReadWriteMode">False to open for read only.</param>
        /// <param name="AutoCompress">Whether to compress written datasets.</param>
        /// <returns>returns H5Writer object</returns>
        public static H5Writer OpenWithPermissions(string fileName, bool openReadWriteMode, bool AutoCompress=true, bool DeleteExistingFile=true)
        {
            return new H5Writer(fileName, openReadWriteMode, AutoCompress, DeleteExistingFile);
        }

        /// <summary>
        /// A file that has had deletions/where things were extended may be large or fragmented on disk/in size. Call this to remove leftover fragments.
        /// This process may be time consuming (equivalent with the free free-space manager treating it as a normal file, and reading it into memory!)
        /// It is safer to save the squeezed version as a new file, to be confirmed by the user later
        /// </summary>
        /// <param name="sourceFile">File to squeeze/remove the fragmentation of.</param>
        /// <param name="destFile">File the squeezed copy is written to.</param>
        public static void Squeeze(string sourceFile, string destFile)
        {
            // The destination is removed first so the copy starts from an empty file; File.Delete
            // does nothing when the file is absent.
            File.Delete(destFile); // just to try to ensure the new one isn't fragmented
            using (H5Reader src = new H5Reader(sourceFile))
            { // source from where we are reading
                using (H5Writer dst = new H5Writer(destFile))
                { // where we are writing to
                    // Groups are copied before root datasets, and root attributes last, each
                    // top-level object by name at the same path in the new file.
                    foreach (string groupName in src.GetGroupNames("/"))
                    {
                        src.CopyTo(dst, groupName, groupName);
                    }
                    foreach (string setName in src.GetDatasetNames("/"))
                    {
                        src.CopyTo(dst, setName, setName);
                    }
                    // Copy the root attributes
                    src.CopyAttributesTo(dst, "/", "/");
                }
            }
        }
        #region Messy, but organized methods for making the .HDF5 file conforming

        /// <summary>
        /// Creates group, but only if group does not already exists
        /// </summary>
        /// <param name="absolutePath">Absolute path</param>
        public void CreateGroup(string absolutePath)
        {
            // Splitting on '/' and dropping empty pieces treats "a/b", "/a/b" and "/a//b/" alike.
            string[] pieces = absolutePath.Split('/');
            StripEmpty(ref pieces);
            string addTo = "/";
            for (int idx = 0; idx < pieces.Length; idx++)
            {
                // first, check if it exists; if not, create it
                if (!ExistsAsGroup(addTo + pieces[idx]))
                {
                    // The using block only creates the group and closes its handle right away.
                    using (var groupId = H5GroupID.Create(FileId, addTo + pieces[idx]))
                    {
                    }
                }
                // The path is grown one level at a time so each parent exists before its child is
                // created.
                addTo = addTo + pieces[idx] + "/";
            }
        }

        /// <summary>
        /// Rename a group or a set
        /// </summary>
        /// <param name="currentGroupName">The path to be changed</param>
        /// <param name="newGroupName">The full new path</param>
        public void RenameGroup(string currentGroupName, string newGroupName)
        {
            H5L.move(FileId, currentGroupName, FileId, newGroupName);
        }

        /// <summary>
        /// Delete an object (/Group or /Set) and anything below it. If it doesn't exist, do nothing.
        /// </summary>
        /// <param name="datasetName">The dataName. Could be an absolute path.</param>
        public void Delete(string datasetName)
        {
            // Deleting a missing path is a no-op rather than an error. Removing a link may leave
            // its space unused in the file until Squeeze copies it.
            if (ObjectExists(datasetName))
                H5L.delete(FileId, datasetName);
        }

        private void DeleteAttributeIfExists(long objectId, string attributeName)
        {
            // H5A.exists returns a positive value for present, zero for absent and negative on
            // error; only a positive result deletes.
            if (H5A.exists(objectId, attributeName) > 0)
                H5A.delete(objectId, attributeName);
        }

        private void WriteAttributePreCheck(string objectName, string attributeName)
        {
            // Both checks depend on the logging flags; with logging off the object is not verified
            // here.
            if ((_log & Log.RecordOperation) > 0)
                LogAttributeOperation<object>(objectName, attributeName, "WriteAttributePreCheck");
            if ((_log & Log.SafetyChecks) > 0)
                EnsureObjectExists(objectName, "WriteAttributePreCheck");
        }
        #endregion

        #region Write attribute methods

        public void WriteAttribute<T>(string objectName, string attributeName, T value)
        {
            try
            {
                WriteAttributePreCheck(objectName, attributeName);
                using (H5ObjectID objHdl = new H5ObjectID(FileId, objectName))
                {
                    // Any existing attribute of that name is removed first, so writing again
                    // replaces it even when its type or size changes.
                    DeleteAttributeIfExists(objHdl.ObjectId, attributeName);
                    bool isString = typeof(T) == typeof(string);
                    int maxStringSizeInBytes = 0;
                    if (isString)
                    {
                        // A scalar string attribute is sized by its character count; an empty
                        // string is given one byte because zero-length fixed strings are not
                        // allowed.
                        maxStringSizeInBytes = (value as string).Length;
                        if (maxStringSizeInBytes == 0)
                            maxStringSizeInBytes = 1;
                    }
                    using (H5AttributeID attrHdl = H5AttributeID.CreateScalar(objHdl.ObjectId, attributeName, typeof(T), maxStringSizeInBytes))
                    {
                        if (isString)
                        {
                            var buffer = (new ASCIIEncoding()).GetBytes(value as string);
                            // Matches the one-byte size chosen above so the written buffer is
                            // never shorter than the attribute type.
                            if (buffer.Length == 0)
                                buffer = new byte[1];
                            H5AWriteInternal(attrHdl.AttributeId, attrHdl.DataType.TypeId, buffer);
                        }
                        else
                        {
                            H5AWriteInternal(attrHdl.AttributeId, attrHdl.DataType.TypeId, new T[] { value });
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are printed to the console and passed on to the caller.
                Console.WriteLine("WRITE ATTR ERROR: " + ex.Message);
                throw;
            }
        }

        /// <summary>
        ///  Write attribute to dataset/group. Will overwrite an existing attribute
        /// </summary>
        /// <typeparam name="T">Type of the value to be written</typeparam>
        /// <param name="objectName">The path to the dataset or group</param>
        /// <param name="attributeName">Name of the attributeto create</param>
        /// <param name="values">Values to write</param>
        public void WriteAttribute<T>(string objectName, string attributeName, T[] values)
        {
            try
            {
                ThrowIfNull(values, objectName, attributeName);
                WriteAttributePreCheck(objectName, attributeName);
                using (H5ObjectID objHdl = new H5ObjectID(FileId, objectName))
                {
                    DeleteAttributeIfExists(objHdl.ObjectId, attributeName);
                    // Attributes of arrays are stored with one dimension equal to the array
                    // length.
                    ulong[] dims = new ulong[] { (ulong)values.Length };
                    bool isString = typeof(T) == typeof(string);
                    int maxStringSizeInBytes = 0;
                    if (isString)
                    {
                        // Every string gets the width of the longest one, with a minimum of one
                        // byte.
                        maxStringSizeInBytes = GetMaxStringSize((values as string[]));
                    }
                    using (H5AttributeID attrHdl = H5AttributeID.Create(objHdl.ObjectId, attributeName, typeof(T), dims, maxStringSizeInBytes))
                    {
                        if (isString)
                        {
                            H5AWriteInternal(attrHdl.AttributeId, attrHdl.DataType.TypeId, GetBytes(values as string[], maxStringSizeInBytes));
                        }
                        else
                            H5AWriteInternal(attrHdl.AttributeId, attrHdl.DataType.TypeId, values);
                    }
                }
            }
            catch(Exception ex)
            {
                Console.WriteLine("WRITE ATTR ERROR: " + ex.Message);
                throw;
            }
        }

        /// <summary>
        /// Write multi-dimensional attribute
        /// </summary>
        /// <typeparam name="T">Attribute type</typeparam>
        /// <param name="objectName">Path to the object</param>
        /// <param name="attributeName">Name of the attribute</param>
        /// <param name="values">values to write</param>
        public void WriteAttribute<T>(string objectName, string attributeName, T[,] values)
        {
            // Unlike the 1-D overload, this one has no try/catch; failures propagate to the
            // caller in both.
            ThrowIfNull(values, objectName, attributeName);
            WriteAttributePreCheck(objectName, attributeName);
            using (H5ObjectID objHdl = new H5ObjectID(FileId, objectName))
            {
                DeleteAttributeIfExists(objHdl.ObjectId, attributeName);
                ulong[] dims = new ulong[] { (ulong)values.GetLength(0), (ulong)values.GetLength(1) };
                bool isString = typeof(T) == typeof(string);
                int maxStringSizeInBytes = 0;
                if (isString)
                {
                    maxStringSizeInBytes = GetMaxStringSize(values as string[,]);
                }
                using (H5AttributeID attrHdl = H5AttributeID.Create(objHdl.ObjectId, attributeName, typeof(T), dims, maxStringSizeInBytes))
                {
                    if (isString)
                    {
                        H5AWriteInternal(attrHdl, GetBytes(values as string[,], maxStringSizeInBytes));
                    }
                    else
                        H5AWriteInternal(attrHdl, values);
                }
            }
        }

        public void WriteAttribute<T>(string objectName, string attributeName, T[,,] values)
        {
            // 3-D strings are not supported, as in the reader.
            if (typeof(string) == typeof(T))
                throw new NotSupportedException("3D string attributes are not supported.");
            ThrowIfNull(values, objectName, attributeName);
            WriteAttributePreCheck(objectName, attributeName);
            using (H5ObjectID objHdl = new H5ObjectID(FileId, objectName))
            {
                DeleteAttributeIfExists(objHdl.ObjectId, attributeName);
                ulong[] dims = new ulong[] { (ulong)values.GetLength(0), (ulong)values.GetLength(1), (ulong)values.GetLength(2) };
                using (H5AttributeID attrHdl = H5AttributeID.Create(objHdl.ObjectId, attributeName, typeof(T), dims))
                {
                    H5AWriteInternal(attrHdl, values);
                }
            }
        }

        public void DeleteAttribute(string objectName, string attributeName)
        {
            using (H5ObjectID objHdl = new H5ObjectID(FileId, objectName))
            {
                DeleteAttributeIfExists(objHdl.ObjectId, attributeName);
            }
        }
        #region H5A write

        /// <summary>
        /// Call H5A.write using given attributeId and typeId. It's easier to use the existing overloads. Make sure the type is correct or you won't be able to read it back.
        /// </summary>
        /// <typeparam name="T">Value type</typeparam>
        /// <param name="attributeId">Attribute ID</param>
        /// <param name="typeId">Type ID</param>
        /// <param name="buffer">Buffer to write. CANNOT BE NULL.</param>
        private void H5AWriteInternal<T>(long attributeId, long typeId, T[] buffer)
        {
            H5ReadWriteInternal(buffer, (ptr) => { H5A.write(attributeId, typeId, ptr); });
        }

        /// <summary>
        /// Call H5A.write using given attributeId and typeId. It's easier to use the existing overloads. Make sure the type is correct or you won't be able to read it back.
        /// </summary>
        /// <typeparam name="T">Value type</typeparam>
        /// <param name="attributeId">Attribute ID</param>
        /// <param name="typeId">Type ID</param>
        /// <param name="buffer">Buffer to write. CANNOT BE NULL.</param>
        private void H5AWriteInternal<T>(long attributeId, long typeId, T[,] buffer)
        {
            H5ReadWriteInternal(buffer, (ptr) => { H5A.write(attributeId, typeId, ptr); });
        }

        /// <summary>
        /// Call H5A.write using given attributeId and typeId. It's easier to use the existing overloads. Make sure the type is correct or you won't be able to read it back.
        /// </summary>
        /// <typeparam name="T">Value type</typeparam>
        /// <param name="attributeId">Attribute ID</param>
        /// <param name="typeId">Type ID</param>
        /// <param name="buffer">Buffer to write. CANNOT BE NULL.</param>
        private void H5AWriteInternal<T>(long attributeId, long typeId, T[,,] buffer)
        {
            H5ReadWriteInternal(buffer, (ptr) => { H5A.write(attributeId, typeId, ptr); });
        }

        private void H5AWriteInternal<T>(H5AttributeID attr, T[] buffer)
        {
            H5AWriteInternal(attr.AttributeId, attr.DataType.TypeId, buffer);
        }

        private void H5AWriteInternal<T>(H5AttributeID attr, T[,] buffer)
        {
            H5AWriteInternal(attr.AttributeId, attr.DataType.TypeId, buffer);
        }

        private void H5AWriteInternal<T>(H5AttributeID attr, T[,,] buffer)
        {
            H5AWriteInternal(attr.AttributeId, attr.DataType.TypeId, buffer);
        }
        #endregion
        #endregion

        #region Write dataset methods

        /// <summary>
        /// Perform all the pre-checks to ensure we have a valid state for writing a dataset,
        /// Useful for any overload of WriteArray. This method will gaurantee that the group structure already exists.
        /// If a dataset or group already exists at the given path, it is deleted.
        /// </summary>
        /// <param name="datasetName">absolute path to new dataset</param>
        private void WriteDatasetPreCheck(string datasetName, [CallerMemberName] string callerName = "")
        {
            // Builds every missing parent group before creating the dataset. Example: "/a/b/data"
            // makes sure "/a/" and "/a/b/" exist.
            CreateGroup(GetOneLevelUp(datasetName));
            // An object already at the path is removed so the create call below does not fail on a
            // name clash; its contents are lost.
            if (ExistsAsDataset(datasetName) || ExistsAsGroup(datasetName))
                Delete(datasetName);
        }
        /// <summary>
        /// Perform necessary prechecks for adding datasets and elements. Intended to be used for specific overloads on specific method calls.
        /// Verifies that the dataset already exists and can be written to.
        /// </summary>
        /// <param name="datasetName">absolute path to new dataset</param>
        /// <param name="callerName">Ignore - name of the calling method, filled in by the compiler</param>
        private void AppendDatasetPreCheck(string datasetName, [CallerMemberName] string callerName = "")
        {
            // The existence check runs only with safety checks on; otherwise a missing
            // dataset surfaces as a failure from the open call.
            if ((_log & Log.SafetyChecks) > 0)
                EnsureDatasetExists(datasetName, callerName);
        }

        private void InsertDatasetPreCheck(string datasetName, [CallerMemberName] string callerName = "")
        {
            AppendDatasetPreCheck(datasetName, callerName);
        }


        #region Single Write Overloads - Two, Three dimensions

        /// <summary>
        /// Write 1d dataset. This creates a non-resizable dataset with chunking optimized.
        /// </summary>
        /// <typeparam name="T">Value type</typeparam>
        /// <param name="datasetName"></param>
        /// <param name="values"></param>
        public void WriteArray<T>(string datasetName, T[] values)
        {
            ThrowIfNull(values, datasetName);
            WriteDatasetPreCheck(datasetName);
            ulong[] dims = { (ulong)values.Length };
            // Chunking is sized to keep each chunk at or below MaxChunkSizeBytes where the shape
            // allows.
            ulong[] chunkSize = OptimalChunking(values);
            bool isString = typeof(T) == typeof(string);
            int maxStringSizeInBytes = 0;
            if (isString)
            {
                maxStringSizeInBytes = GetMaxStringSize(values as string[]);
            }
            using (H5DatasetID dsetHdl = H5DatasetID.CreateBasic(FileId, datasetName, typeof(T), dims, chunkSize, maxStringSizeInBytes))
            {
                if (isString)
                {
                    H5DWriteInternal(dsetHdl.DatasetId, dsetHdl.DataType.TypeId, GetBytes( (values as string[]), maxStringSizeInBytes));
                }
                else
                    H5DWriteInternal(dsetHdl.DatasetId, dsetHdl.DataType.TypeId, values);
            }
        }

        public void WriteArray<T>(string datasetName, T[,] values)
        {
            // shorten the overloads using H5DWrite with good defaults
            ThrowIfNull(values, datasetName);
            WriteDatasetPreCheck(datasetName);
            ulong[] initSize = { (ulong)values.GetLength(0), (ulong)values.GetLength(1) };
            ulong[] chunkSize = OptimalChunking(values);
            bool isString = typeof(T) == typeof(string);
            int maxStringSizeInBytes = 0;
            if (isString)
            {
                maxStringSizeInBytes = GetMaxStringSize(values as string[,]);
            }
            using (H5DatasetID dsetHdl = H5DatasetID.CreateBasic(FileId, datasetName, typeof(T), initSize, chunkSize, maxStringSizeInBytes))
            {
                if (isString)
                {
                    H5DWriteInternal(dsetHdl.DatasetId, dsetHdl.DataType.TypeId, GetBytes(values as string[,], maxStringSizeInBytes));
                }
                else
                    H5DWriteInternal(dsetHdl.DatasetId, dsetHdl.DataType.TypeId, values);
            }
        }

        public void WriteArray<T>(string datasetName, T[,,] values)
        {
            ThrowIfNull(values, datasetName);
            WriteDatasetPreCheck(datasetName);
            ulong[] initSize = { (ulong)values.GetLength(0), (ulong)values.GetLength(1), (ulong)values.GetLength(2) };
            ulong[] chunkSize = OptimalChunking(values);
            bool isString = typeof(T) == typeof(string);
            int maxStringSizeInBytes = 0;
            if (isString)
            {
                maxStringSizeInBytes = GetMaxStringSize(values as string[,,]);
            }
            using (H5DatasetID dsetHdl = H5DatasetID.CreateBasic(FileId, datasetName, typeof(T), initSize, chunkSize, maxStringSizeInBytes))
            {
                if (isString)
                {
                    H5DWriteInternal(dsetHdl.DatasetId, dsetHdl.DataType.TypeId, GetBytes(values as string[,,], maxStringSizeInBytes));
                }
                else
                    H5DWriteInternal(dsetHdl.DatasetId, dsetHdl.DataType.TypeId, values);
            }
        }
        #endregion
    
        #region Generate resizable dataset and set max data sizes

        /// <summary>
        /// 
        /// Create an extendible 2d dataset (can set data later.)
        /// Adding in elements can take place one element at a time, a row at a time, a column at a time, or a subarray at a time
        /// </summary>
        /// <param name="datasetName">Absolute path</param>
        /// <param name="type">the data type this dataset will hold. Integer, String, etc.</param>
        /// <param name="numRowsPerChunk"></param>
        /// <param name="numColsPerChunk"></param>
        public void Create2dExtendibleDataset(string datasetName, Type type, int numRowsPerChunk, int numColsPerChunk)
        {
            WriteDatasetPreCheck(datasetName);
            // Strings need a fixed maximum size; use Create2dExtendibleStringDataset for them.
            if (type == typeof(string))
                throw new NotImplementedException();
            ulong[] chunkSize = new ulong[] { (ulong)numRowsPerChunk, (ulong)numColsPerChunk };
            using (H5DatasetID dsetHdl = H5DatasetID.CreateExtendible(FileId, datasetName, type, chunkSize, 0))
            {
            }
        }

        public void Create2dExtendibleDataset<T>(string datasetName, int numRowsPerChunk, int numColsPerChunk)
        {
            Create2dExtendibleDataset(datasetName, typeof(T), numRowsPerChunk, numColsPerChunk);
        }

        /// <summary>
        /// Create an extendible 1 dimension dataset for the specified datatype
        /// </summary>
        /// <typeparam name="T">Type of the dataset</typeparam>
        /// <param name="datasetName">name of the dataset, including path from root.</param>
        /// <param name="numElementsPerChunk">Greater than or equal to 1</param>
        public void Create1dExtendibleDataset<T>(string datasetName, int numElementsPerChunk)
        {
            Create1dExtendibleDataset(datasetName, typeof(T), numElementsPerChunk);
        }

        /// <summary>
        /// Create a 1-D extendible dataset with data unset.
        /// </summary>
        /// <param name="datasetName">name of the dataset, including path from root.</param>
        /// <param name="type">data (class) type of the desired dataset</param>
        /// <param name="numElementsPerChunk">Number of elements per "page" - controls chunking</param>
        public void Create1dExtendibleDataset(string datasetName, Type type, int numElementsPerChunk)
        {
            WriteDatasetPreCheck(datasetName);
            // Strings need a fixed maximum size; use Create1dExtendibleStringDataset for them.
            if (type == typeof(string))
                throw new NotImplementedException();
            ulong[] chunkSize = new ulong[] { (ulong)numElementsPerChunk };
            using (H5DatasetID dsetHdl = H5DatasetID.CreateExtendible(FileId, datasetName, type, chunkSize, 0))
            {
            }
        }

        public void Create1dExtendibleStringDataset(string datasetName, int numElementsPerChunk, int maxStringSize)
        {
            WriteDatasetPreCheck(datasetName);
            ulong[] chunkSize = new ulong[] { (ulong)numElementsPerChunk };
            using (H5DatasetID dsetHdl = H5DatasetID.CreateExtendible(FileId, datasetName, typeof(string), chunkSize, maxStringSize))
            {
            }
        }

        public void Create2dExtendibleStringDataset(string datasetName, int numRowsPerChunk, int numColsPerChunk, int maxStringSize)
        {
            WriteDatasetPreCheck(datasetName);
            ulong[] chunkSize = new ulong[] { (ulong)numRowsPerChunk, (ulong)numColsPerChunk };
            using (H5DatasetID dsetHdl = H5DatasetID.CreateExtendible(FileId, datasetName, typeof(string), chunkSize, maxStringSize))
            {
            }
        }

        #endregion
    
        #region Adding in elements 

        /// <summary>
        /// Add string elements/strings that will fill 1 chunk. Appends on the last dimension, increasing the size of the chunk.
        /// </summary>
        /// <param name="datasetName">Absolute path, leading slash required.</param>
        /// <param name="values">Array of strings</param>
        /// <param name="elementsToWrite">Number of elements to write - defaults to Values.Length. Allows buffer to be written that is actually larger than values length (but still need at least one full element)</param>
        public void AddStringElements(string datasetName, string[] values, int elementsToWrite = int.MinValue)
        {
            ThrowIfNull(values, datasetName);
            AppendDatasetPreCheck(datasetName);
            using (H5DatasetID dSetHdl = H5DatasetID.Open(FileId, datasetName))
            {
                ulong[] chunkSize = new ulong[1];
                // int.MinValue marks the argument as not given, so the whole array length is used.
                // A value above the array length would make HDF5 read past the buffer.
                if (elementsToWrite == Int32.MinValue)
                    chunkSize[0] = (ulong)values.Length;
                else
                    chunkSize[0] = (ulong)elementsToWrite;
                using (H5HyperslabID hypHdl = H5HyperslabID.AppendElements(dSetHdl, chunkSize))
                {
                    // Strings are packed at the dataset's stored string width rather than their
                    // own lengths, so they match the fixed-length type on file.
                    int setSize = dSetHdl.DataType.GetSize();
                    byte[] buffer = GetBytes(values, setSize);
                    H5DWriteInternal(dSetHdl.DatasetId, dSetHdl.DataType.TypeId, dSetHdl.SpaceId, hypHdl.SpaceId, buffer);
                }
            }
        }

        /// <summary>
        /// Create 1 Dimensional dataset with the given compound datatype
        /// </summary>
        /// <param name="datasetName">Path to the dataset</param>
        /// <param name="numElementsPerChunk">Number of elements per chunk</param>
        /// <param name="compoundType">Definition of the compound datatype</param>
        public void Create1DCompoundDataset(string datasetName, int numElementsPerChunk, CompoundTypeDefinition compoundType)
        {
            WriteDatasetPreCheck(datasetName);
            ulong[] chunkSize = { (ulong)numElementsPerChunk };
            using (H5DatasetID dsetHdl = H5DatasetID.CreateCompound(FileId, datasetName, compoundType, chunkSize))
            {
            }
        }

        /// <summary>
        /// Adds one element to a dataset of compound type. Accepts an object array.
        /// </summary>
        /// <param name="datasetName">Dataset name path</param>
        /// <param name="row">Values, should be in same order as were passed in to create(compoundDefinition)</param>
        public void AddCompoundElement(string datasetName, object[] row)
        {
            ThrowIfNull(row, datasetName);
            AppendDatasetPreCheck(datasetName);
            using (H5DatasetID dSetHdl = H5DatasetID.Open(FileId, datasetName, true))
            {
                // Each call grows the dataset by exactly one record.
                ulong[] chunkSize = { 1 };
                using (H5HyperslabID hypHdl = H5HyperslabID.AppendElements(dSetHdl, chunkSize))
                {
                    // The record bytes are built field by field in the order of the compound
                    // definition.
                    H5DWriteInternal(dSetHdl, hypHdl.SpaceId, ByteifyObjects(row, dSetHdl.DataType));
                }
            }
        }

        public void AddBuffer1D(string datasetName, byte[] buffer)
        {
            ThrowIfNull(buffer, datasetName);
            AppendDatasetPreCheck(datasetName);
            using (H5DatasetID dSetHdl = H5DatasetID.Open(FileId, datasetName, true))
            {
                int setSize = dSetHdl.DataType.GetSize();
                // The buffer must hold whole elements of the dataset's type. Example: a 12-byte
                // record type accepts 24 bytes as two elements but rejects 25.
                if (buffer.Length % setSize != 0)
                    throw new ArgumentException("Buffer size not an integer number of elements");
                int bufferElementsToWrite = buffer.Length / setSize;
                ulong[] chunkSize = { (ulong)bufferElementsToWrite };
                using (H5HyperslabID hypHdl = H5HyperslabID.AppendElements(dSetHdl, chunkSize))
                {
                    H5DWriteInternal(dSetHdl, hypHdl.SpaceId, buffer);
                }
            }
        }

        /// <summary>
        /// Return byte representation of objs in given order
        /// </summary>
        /// <param name="objs"></param>
        /// <param name="datatype"></param>
        /// <returns></returns>
        private static byte[] ByteifyObjects(object[] objs, H5DataTypeID datatype)
        {
            CompoundTypeDefinition definition = datatype.GetCompoundDataType();
            // One value is required per compound field, in the same order.
            if (objs.Length != definition.Fields.Count)
                throw new ArgumentException("Incorrect compound type definition");
            ASCIIEncoding ascii = new ASCIIEncoding();
            byte[] retVal = new byte[datatype.GetSize()];
            byte[] newVal = null;
            int idxInbuffer = 0;
            for (int i = 0; i < objs.Length; i++)
            {
                object val = objs[i];
                // A null value throws here; each value's runtime type must equal the field type
                // exactly, with no widening.
                Type type = val.GetType();
                CompoundFieldDefinition fieldSpec = definition.Fields[i];
                if (type != fieldSpec.Type)
                    throw new ArgumentException("Incorrect compound type definition");
                if (type == typeof(byte))
                    newVal = new byte[] { (byte)val };
                else if (type == typeof(Boolean))
                    newVal = BitConverter.GetBytes((Boolean)val);
                else if (type == typeof(Int16))
                    newVal = BitConverter.GetBytes((Int16)val);
                else if (type == typeof(Int32))
                    newVal = BitConverter.GetBytes((Int32)val);
                else if (type == typeof(Int64))
                    newVal = BitConverter.GetBytes((Int64)val);
                else if (type == typeof(float))
                    newVal = BitConverter.GetBytes((float)val);
                else if (type == typeof(double))
                    newVal = BitConverter.GetBytes((double)val);
                else if (type == typeof(string))
                {
                    // String fields use their fixed field size; longer text is cut and shorter
                    // text is zero padded.
                    int stringSize = fieldSpec.Size;
                    string strVal = (string)val;
                    newVal = new byte[stringSize];
                    // max length of the string is stringSize, so can't have any chars past that.
                    if (strVal.Length > stringSize)
                        ascii.GetBytes(strVal.Substring(0, stringSize)).CopyTo(newVal, 0);
                    else
                        ascii.GetBytes(strVal).CopyTo(newVal, 0);
                }
                // Fields are packed back to back with no alignment gaps, so the offsets in the
                // compound type must match these sizes.
                Buffer.BlockCopy(newVal, 0, retVal, idxInbuffer, newVal.Length);
                idxInbuffer += newVal.Length;
            }
            return retVal;
        }

        /// <summary>
        /// Add 1 dimensional arrayed data to the specified 1 dimensional dataset.
        /// </summary>
        /// <typeparam name="T">Type of the values to add</typeparam>
        /// <param name="datasetName">Path to dataset</param>
        /// <param name="values">Value to add</param>
        /// <param name="elementsToWrite">Number of elements to write - defaults to Values.Length. Allows buffer to be written that is actually larger than values length (but still need at least one full element)</param>
        public void AddElements<T>(string datasetName, T[] values, int elementsToWrite = int.MinValue)
        {
            ThrowIfNull(values, datasetName);
            AppendDatasetPreCheck(datasetName);
            using (H5DatasetID dSetHdl = H5DatasetID.Open(FileId, datasetName))
            {
                ulong[] chunkSize = new ulong[1];
                if (elementsToWrite == Int32.MinValue)
                    chunkSize[0] = (ulong)values.Length;
                else
                    chunkSize[0] = (ulong)elementsToWrite;
                using (H5HyperslabID hypHdl = H5HyperslabID.AppendElements(dSetHdl, chunkSize))
                {
                    H5DWriteInternal(dSetHdl, hypHdl.SpaceId, values);
                }
            }
        }

        /// <summary>
        /// Write a one dimensional array to a particular chunk. This does not set the chunk size of the dataset. 
        /// </summary>
        /// <typeparam name="T">Value type</typeparam>
        /// <param name="datasetName">Name of the dataset</param>
        /// <param name="values">Values to insert</param>
        /// <param name="chunkIdx">the chunk being written to</param>
        public void InsertChunk<T>(string datasetName, T[] values, int chunkIdx)
        {
            ThrowIfNull(values, datasetName);
            InsertDatasetPreCheck(datasetName);
            long[] currentDims = GetChunkSize(datasetName);
            // The offset is the first dimension of the chunk size times the chunk index. Example:
            // chunks of 1000 and chunkIdx 3 start at element 3000.
            long offsetIdx = currentDims[0] * chunkIdx;
            // The int cast overflows for offsets above int.MaxValue.
            InsertValues(datasetName, values, (int)offsetIdx);
        }

        /// <summary>
        /// Write a two dimensional array to the dataset at the specified chunk. This does not set the size of the dataset. 
        /// </summary>
        /// <typeparam name="T">Value type</typeparam>
        /// <param name="datasetName">Name of the dataset</param>
        /// <param name="values">Values to insert</param>
        /// <param name="chunkRowIdx">The row to write into</param>
        /// <param name="chunkColIdx">The column to write into</param>
        public void InsertChunk<T>(string datasetName, T[,] values, int chunkRowIdx, int chunkColIdx)
        {
            ThrowIfNull(values, datasetName);
            InsertDatasetPreCheck(datasetName);
            long[] currentDims = GetChunkSize(datasetName);
            // Row and column offsets are each chunk size times the index. Example: 64 x 128 chunks
            // at (2, 1) start at row 128, column 128.
            long offsetRow = currentDims[0] * chunkRowIdx;
            long offsetCol = currentDims[1] * chunkColIdx;
            InsertValues(datasetName, values, (int)offsetRow, (int)offsetCol);
        }

        /// <summary>
        /// Insert arrayed data into an existing dataset at the given index. Starts with 0. Good for overwriting data already in the dataset.
        /// Does not work for strings!
        /// </summary>
        /// <typeparam name="T">Type</typeparam>
        /// <param name="datasetName">Absolute path to</param>
        /// <param name="values">the values to insert</param>
        /// <param name="startIdx">Start index, indexes at zero</param>
        public void InsertValues<T>(string datasetName, T[] values, int startIdx)
        {
            ThrowIfNull(values, datasetName);
            InsertDatasetPreCheck(datasetName);
            if (typeof(T) == typeof(string))
                throw new NotImplementedException();
            using (H5DatasetID dSetHdl = H5DatasetID.Open(FileId, datasetName))
            {
                // The selected region is exactly the array length starting at startIdx.
                ulong[] chunkSize = { (ulong)values.Length };
                using (H5HyperslabID hypHdl = H5HyperslabID.Insert1D(dSetHdl, chunkSize, startIdx))
                {
                    H5DWriteInternal(dSetHdl, hypHdl.SpaceId, values);
                }
            }
        }

        /// <summary>
        /// Insert arrayed data into a two dimensional dataset at the given row and column. Starts with 0.
        /// Does not work for strings!
        /// </summary>
        /// <typeparam name="T">Type</typeparam>
        /// <param name="datasetName">Absolute path to the dataset. Includes don the / character.</param>
        /// <param name="values">the values to insert</param>
        /// <param name="startRow">Start index row, indexes at zero</param>
        /// <param name="startCol">Start index column, indexes at zero</param>
        public void InsertValues<T>(string datasetName, T[,] values, int startRow, int startCol)
        {
            ThrowIfNull(values, datasetName);
            InsertDatasetPreCheck(datasetName);
            if (typeof(T) == typeof(string))
                throw new NotImplementedException();
            using (H5DatasetID dSetHdl = H5DatasetID.Open(FileId, datasetName))
            {
                ulong[] chunkSize = { (ulong)values.GetLength(0), (ulong)values.GetLength(1) };
                using (H5HyperslabID hypHdl = H5HyperslabID.Insert2D(dSetHdl, chunkSize, startRow, startCol))
                {
                    H5DWriteInternal(dSetHdl, hypHdl.SpaceId, values);
                }
            }
        }

        /// <summary>
        /// Add columns to a dataset
        /// </summary>
        /// <typeparam name="T">Type to write</typeparam>
        /// <param name="datasetName">Dataset name - must already be created as a 2 dataset set</param>
        /// <param name="values">values to write</param>
        public void AddColumns<T>(string datasetName, T[,] values)
        {
            ThrowIfNull(values, datasetName);
            AppendDatasetPreCheck(datasetName);
            using (H5DatasetID dSetHdl = H5DatasetID.Open(FileId, datasetName))
            {
                ulong[] chunkSize = { (ulong)values.GetLength(0), (ulong)values.GetLength(1) };
                using (H5HyperslabID hypHdl = H5HyperslabID.AppendColumns(dSetHdl, chunkSize))
                {
                    H5DWriteInternal(dSetHdl, hypHdl.SpaceId, values);
                }
            }
        }


        /// <summary>
        /// Add rows to a dataset
        /// </summary>
        /// <typeparam name="T">Type to write</typeparam>
        /// <param name="datasetName">Dataset name - must already be created as a 2 dataset set</param>
        /// <param name="values">values to write</param>
        /// <param name="rowsToWrite">Number of rows to write - defaults to Values.GetLength(0). Allows buffer to be written that is actually larger than values length (but still need at least one full row)</param>
        public void AddRows<T>(string datasetName, T[,] values, int rowsToWrite = int.MinValue)
        {
            ThrowIfNull(values, datasetName);
            AppendDatasetPreCheck(datasetName);
            using (H5DatasetID dSetHdl = H5DatasetID.Open(FileId, datasetName))
            {
                ulong[] chunkSize = new ulong[2];
                if (rowsToWrite == Int32.MinValue)
                    chunkSize[0] = (ulong)values.GetLength(0);
                else
                    chunkSize[0] = (ulong)rowsToWrite;
                // The column count always comes from the array, so it must match the dataset
                // width.
                chunkSize[1] = (ulong)values.GetLength(1);
                using (H5HyperslabID hypHdl = H5HyperslabID.AppendRows(dSetHdl, chunkSize))
                {
                    H5DWriteInternal(dSetHdl, hypHdl.SpaceId, values);
                }
            }
        }

        /// <summary>
        /// Add rows to a dataset
        /// </summary>
        /// <typeparam name="T">Type to write</typeparam>
        /// <param name="datasetName">Dataset name - must already be created as a 2 dataset set</param>
        /// <param name="values">Buffer containing data to write</param>
        /// <param name="rowsToWrite">Number of rows to be written from the buffer</param>
        /// <param name="dstStartRow">Row offset to write at</param>
        public void AddRows<T>(string datasetName, T[,] values, int rowsToWrite, int dstStartRow)
        {
            ThrowIfNull(values, datasetName);
            AppendDatasetPreCheck(datasetName);
            using (H5DatasetID dSetHdl = H5DatasetID.Open(FileId, datasetName))
            {
                ulong[] chunkSize = new ulong[2];
                // Here int.MinValue selects all rows of the array, matching the other overloads.
                if (rowsToWrite == Int32.MinValue)
                    chunkSize[0] = (ulong)values.GetLength(0);
                else
                    chunkSize[0] = (ulong)rowsToWrite;
                chunkSize[1] = (ulong)values.GetLength(1);
                using (H5HyperslabID hypHdl = H5HyperslabID.InsertRows(dSetHdl, chunkSize, dstStartRow))
                {
                    H5DWriteInternal(dSetHdl, hypHdl.SpaceId, values);
                }
            }
        }

        public H5DatasetID PrepareOpenDatasetForWriting(string datasetName, int cacheSizeInBytes=0)
        {
            // Checks the dataset before opening; the caller owns the returned handle and must
            // dispose it.
            DatasetPreCheck<object>(datasetName, "PrepareOpenDatasetForWriting");
            // A zero cache size is passed through as the dataset access setting.
            return H5DatasetID.Open(FileId, datasetName, datasetAccess: cacheSizeInBytes);
        }

        /// <summary>
        /// Writes through a handle the caller opened, so the dataset is not reopened per call; the
        /// handle stays open after the call.
        /// </summary>
        public void AddRows<T>(H5DatasetID dataset, T[,] values, int rowsToWrite, int dstStartRow)
        {
            ThrowIfNull(values, dataset.DatasetName);
            ulong[] chunkSize = new ulong[2];
            if (rowsToWrite == Int32.MinValue)
                chunkSize[0] = (ulong)values.GetLength(0);
            else
                chunkSize[0] = (ulong)rowsToWrite;
            chunkSize[1] = (ulong)values.GetLength(1);
            using (H5HyperslabID hypHdl = H5HyperslabID.InsertRows(dataset, chunkSize, dstStartRow))
            {
                H5DWriteInternal(dataset, hypHdl.SpaceId, values);
            }
        }

        /// <summary>
        /// Appends through an open handle; repeated calls avoid reopening the dataset each time.
        /// </summary>
        public void AddRows<T>(H5DatasetID dataset, T[,] values, int rowsToWrite= Int32.MinValue)
        {
            ThrowIfNull(values, dataset.DatasetName);
            ulong[] chunkSize = new ulong[2];
            if (rowsToWrite == Int32.MinValue)
                chunkSize[0] = (ulong)values.GetLength(0);
            else
                chunkSize[0] = (ulong)rowsToWrite;
            chunkSize[1] = (ulong)values.GetLength(1);
            using (H5HyperslabID hypHdl = H5HyperslabID.AppendRows(dataset, chunkSize))
            {
                H5DWriteInternal(dataset, hypHdl.SpaceId, values);
            }
        }

        public unsafe void TestDirectChunkWriting(string dsetName, float[] values)
        {
            ulong[] dims = { (ulong)values.Length };
            ulong[] chunkSize = { (ulong)values.Length };
            // The chunk is as long as the whole array, so one compressed chunk at offset zero
            // covers the dataset.
            var dset = H5DatasetID.CreateBasic(FileId, dsetName, typeof(float), dims, chunkSize, 0);
            byte[] bytes = new byte[values.Length*sizeof(float)];
            Buffer.BlockCopy(values, 0, bytes, 0, bytes.Length);
            using (var source = new MemoryStream(bytes))
            using (var compressed = new MemoryStream())
            using (var target = new DeflateStream(compressed, CompressionLevel.Fastest, true))
            {
                source.CopyTo(target);
                // The deflate stream is closed before reading the length so all compressed bytes
                // are flushed into the memory stream; leaveOpen keeps that stream usable.
                target.Close();
                int bufferSize = (int)compressed.Length;
                // GetBuffer may be longer than the data; only the first bufferSize bytes are
                // passed on.
                var chunkBuffer = compressed.GetBuffer();
                ulong[] offset = new ulong[1];
                fixed (byte* ptr = chunkBuffer)
                {
                    // A filter mask of zero tells HDF5 that every filter in the pipeline was
                    // applied to this chunk.
                    H5DO.write_chunk(dset.DatasetId, H5P.DEFAULT, 0, ref offset[0], (IntPtr) bufferSize, (IntPtr) ptr);
                }
            }
            dset.Dispose();
            float[] output = null;
            ReadDataset(dsetName, ref output);
        }

        /// <summary>
        /// Add strings buffer at the end of the dataset
        /// </summary>
        /// <param name="datasetName"></param>
        /// <param name="values"></param>
        /// <param name="rowsToWrite"></param>
        public void AddStringRows(string datasetName, string[,] values, int rowsToWrite = Int32.MinValue)
        {
            ThrowIfNull(values, datasetName);
            AppendDatasetPreCheck(datasetName);
            using (H5DatasetID dSetHdl = H5DatasetID.Open(FileId, datasetName))
            {
                ulong[] chunkSize = new ulong[2];
                if (rowsToWrite == Int32.MinValue)
                    chunkSize[0] = (ulong)values.GetLength(0);
                else
                    chunkSize[0] = (ulong)rowsToWrite;
                chunkSize[1] = (ulong)values.GetLength(1);
                using (H5HyperslabID hypHdl = H5HyperslabID.AppendRows(dSetHdl, chunkSize))
                {
                    int setSize = dSetHdl.DataType.GetSize();
                    // Strings are packed at the stored width so rows match the dataset's
                    // fixed-length string type.
                    byte[,] buffer = GetBytes(values, setSize);
                    H5DWriteInternal(dSetHdl, hypHdl.SpaceId, buffer);
                }
            }
        }
        #endregion
    
        /// <summary>
        /// Best-effort writing of data in memory down to file. No flushes performed until right now.
        /// </summary>
        public void Flush()
        {
            // Global scope flushes this file and any files mounted on it.
            H5F.flush(FileId, H5F.scope_t.GLOBAL);
        }
        #region H5D Write


        /// <summary>
        /// Call H5D.write using given datasetId and typeId. It's easier to use the existing overloads. Make sure the type is correct or you won't be able to read it back.
        /// </summary>
        /// <typeparam name="T">Value type</typeparam>
        /// <param name="datasetId">Dataset Id</param>
        /// <param name="typeId">Type Id</param>
        /// <param name="buffer">Buffer to write. CANNOT BE NULL.</param>
        private void H5DWriteInternal<T>(long datasetId, long typeId, T[] buffer)
        {
            H5ReadWriteInternal(buffer, (ptr) => { H5D.write(datasetId, typeId, H5S.ALL, H5S.ALL, H5P.DEFAULT, ptr); });
        }


        /// <summary>
        /// Call H5D.write using given datasetId and typeId. It's easier to use the existing overloads. Make sure the type is correct or you won't be able to read it back.
        /// </summary>
        /// <typeparam name="T">Value type</typeparam>
        /// <param name="datasetId">Dataset Id</param>
        /// <param name="typeId">Type Id</param>
        /// <param name="buffer">Buffer to write. CANNOT BE NULL.</param>
        private void H5DWriteInternal<T>(long datasetId, long typeId, T[,] buffer)
        {
            H5ReadWriteInternal(buffer, (ptr) => { H5D.write(datasetId, typeId, H5S.ALL, H5S.ALL, H5P.DEFAULT, ptr); });
        }


        /// <summary>
        /// Call H5D.write using given datasetId and typeId. It's easier to use the existing overloads. Make sure the type is correct or you won't be able to read it back.
        /// </summary>
        /// <typeparam name="T">Value type</typeparam>
        /// <param name="datasetId">Dataset Id</param>
        /// <param name="typeId">Type Id</param>
        /// <param name="buffer">Buffer to write. CANNOT BE NULL.</param>
        private void H5DWriteInternal<T>(long datasetId, long typeId, T[,,] buffer)
        {
            H5ReadWriteInternal(buffer, (ptr) => { H5D.write(datasetId, typeId, H5S.ALL, H5S.ALL, H5P.DEFAULT, ptr); });
        }

        private void H5DWriteInternal<T>(H5DatasetID dataset, T[] buffer)
        {
            H5DWriteInternal(dataset.DatasetId, dataset.DataType.TypeId, buffer);
        }

        private void H5DWriteInternal<T>(H5DatasetID dataset, T[,] buffer)
        {
            H5DWriteInternal(dataset.DatasetId, dataset.DataType.TypeId, buffer);
        }

        private void H5DWriteInternal<T>(H5DatasetID dataset, T[,,] buffer)
        {
            H5DWriteInternal(dataset.DatasetId, dataset.DataType.TypeId, buffer);
        }


        /// <summary>
        /// Call H5D.write using given datasetId and typeId. It's easier to use the existing overloads. Make sure the type is correct or you won't be able to read it back.
        /// </summary>
        /// <typeparam name="T">Value type</typeparam>
        /// <param name="datasetId">Dataset Id</param>
        /// <param name="typeId">Type Id</param>
        /// <param name="buffer">Buffer to write. CANNOT BE NULL.</param>
        private void H5DWriteInternal<T>(long datasetId, long typeId, long spaceId, long hyperslabSpaceId, T[] buffer)
        {
            // The hyperslab is passed as the file space and the dataset space as the memory space.
            H5ReadWriteInternal(buffer, (ptr) => { H5D.write(datasetId, typeId, hyperslabSpaceId, spaceId, H5P.DEFAULT, ptr); });
        }


        /// <summary>
        /// Call H5D.write using given datasetId and typeId. It's easier to use the existing overloads. Make sure the type is correct or you won't be able to read it back.
        /// </summary>
        /// <typeparam name="T">Value type</typeparam>
        /// <param name="datasetId">Dataset Id</param>
        /// <param name="typeId">Type Id</param>
        /// <param name="buffer">Buffer to write. CANNOT BE NULL.</param>
        private void H5DWriteInternal<T>(long datasetId, long typeId, long spaceId, long hyperslabSpaceId, T[,] buffer)
        {
            H5ReadWriteInternal(buffer, (ptr) => { H5D.write(datasetId, typeId, hyperslabSpaceId, spaceId, H5P.DEFAULT, ptr); });
        }


        /// <summary>
        /// Call H5D.write using given datasetId and typeId. It's easier to use the existing overloads. Make sure the type is correct or you won't be able to read it back.
        /// </summary>
        /// <typeparam name="T">Value type</typeparam>
        /// <param name="datasetId">Dataset Id</param>
        /// <param name="typeId">Type Id</param>
        /// <param name="buffer">Buffer to write. CANNOT BE NULL.</param>
        private void H5DWriteInternal<T>(long datasetId, long typeId, long spaceId, long hyperslabSpaceId, T[,,] buffer)
        {
            H5ReadWriteInternal(buffer, (ptr) => { H5D.write(datasetId, typeId, hyperslabSpaceId, spaceId, H5P.DEFAULT, ptr); });
        }

        private void H5DWriteInternal<T>(H5DatasetID dataset, long hyperslabSpaceId, T[] buffer)
        {
            H5DWriteInternal(dataset.DatasetId, dataset.DataType.TypeId, dataset.SpaceId, hyperslabSpaceId, buffer);
        }

        private void H5DWriteInternal<T>(H5DatasetID dataset, long hyperslabSpaceId, T[,] buffer)
        {
            H5DWriteInternal(dataset.DatasetId, dataset.DataType.TypeId, dataset.SpaceId, hyperslabSpaceId, buffer);
        }

        private void H5DWriteInternal<T>(H5DatasetID dataset, long hyperslabSpaceId, T[,,] buffer)
        {
            H5DWriteInternal(dataset.DatasetId, dataset.DataType.TypeId, dataset.SpaceId, hyperslabSpaceId, buffer);
        }

        #endregion
        #endregion

        #region General utilities
        /// <summary>
        /// Optimal chunking is only used for the classes that don't allow you to set the chunk size - all others must have their own strategy for chunking
        /// Mainly for SingleWrite - which is intended to only write normally, and does not allow you to configure the chunk size.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="values"></param>
        /// <returns></returns>
        private ulong[] OptimalChunking<T>(T[] values)
        {
            int bytesPerValue = 0;
            if (typeof(T) == typeof(string))
                bytesPerValue = 16;
            else
                bytesPerValue = Marshal.SizeOf(typeof(T));
            return OptimalChunking(values.GetLength(0), bytesPerValue);
        }

        private ulong[] OptimalChunking<T>(T[,] values)
        {
            int bytesPerValue = 0;
            if (typeof(T) == typeof(string))
                bytesPerValue = 16;
            else
                bytesPerValue = Marshal.SizeOf(typeof(T));
            return OptimalChunking(values.GetLength(0), values.GetLength(1), bytesPerValue);
        }

        private ulong[] OptimalChunking<T>(T[,,] values)
        {
            int bytesPerValue = 0;
            if (typeof(T) == typeof(string))
                bytesPerValue = 16;
            else
                bytesPerValue = Marshal.SizeOf(typeof(T));
            return OptimalChunking(values.GetLength(0), values.GetLength(1), values.GetLength(2), bytesPerValue);
        }

        private ulong[] OptimalChunking(int datasetLength, int bytesPerVal)
        {
            ulong[] retVal = new ulong[1];
            retVal[0] = (ulong)datasetLength;
            // Halves the chunk length until it fits MaxChunkSizeBytes, rounding odd lengths up
            // first so no element is lost. Example: 1,000,000 doubles at 8 bytes is 8,000,000
            // bytes; the loop gives 500000, 250000, then 125000 (1,000,000 bytes), which fits the
            // default 1048576 limit.
            while ((ulong)((long)retVal[0] * bytesPerVal) > (ulong)MaxChunkSizeBytes)
            {
                if (retVal[0] % 2 == 1)
                    retVal[0]++; // make even
                retVal[0] = retVal[0] / 2;
            }
            // A dataset of length zero would give a zero chunk length, and HDF5 rejects zero chunk
            // dimensions, so at least one element per chunk is kept.
            if (retVal[0] == 0) // 0 not allowed (when datasetLength is 0!)
                retVal[0] = 1;
            return retVal;
        }

        private ulong[] OptimalChunking(int datasetHeight, int datasetWidth, int bytesPerVal)
        {
            ulong[] retVal = new ulong[2];
            retVal[0] = (ulong)datasetHeight;
            retVal[1] = (ulong)datasetWidth;
            int bytesPerWidth = datasetWidth * bytesPerVal;
            // The heights clearly differ with each f value we pass in - always start at full height, and then decide that.
            retVal[0] = Convert.ToUInt64(Math.Floor(((double)MaxChunkSizeBytes) / ((double)bytesPerWidth)));
            // Clamped to the real height so a small dataset gets one chunk covering all of it, and
            // to at least one row so an over-wide row still gets a legal chunk. A zero width makes
            // bytesPerWidth zero and the division infinite; Convert.ToUInt64 then throws.
            retVal[0] = Math.Min(retVal[0], (ulong)datasetHeight);
            retVal[0] = Math.Max(retVal[0], 1); // at least one row.
            return retVal;
        }
        private ulong[] OptimalChunking(int datasetDepth, int datasetHeight, int datasetWidth, int bytesPerVal)
        {
            ulong[] retVal = new ulong[3];
            retVal[0] = (ulong)datasetDepth;
            retVal[1] = (ulong)datasetHeight;
            retVal[2] = (ulong)datasetWidth;
            int bytesPerWidth = datasetWidth * bytesPerVal;
            int bytesPerHeight = bytesPerWidth * datasetHeight;
            // When one whole depth page fits the limit, whole pages are grouped; otherwise depth
            // is fixed at one and the rows of a single page are trimmed. Example: 100 x 100 floats
            // is 40,000 bytes per page, so 1048576 / 40000 gives 26 pages per chunk.
            if (bytesPerHeight < MaxChunkSizeBytes)
            {
                // The depths clearly differ with each f value we pass in - always start at full height, and then decide that.
                retVal[0] = Convert.ToUInt64(Math.Floor(((double)MaxChunkSizeBytes) / ((double)bytesPerHeight)));
                retVal[0] = Math.Min(retVal[0], (ulong)datasetDepth);
                retVal[0] = Math.Max(retVal[0], 1); // at least one page.
            }
            else
            {
                // if it's going to be split, we need to know how much to hold
                // height is to be 1
                retVal[0] = 1;
                // Width is never split here, so a single row wider than MaxChunkSizeBytes still
                // yields a chunk larger than the limit.
                retVal[1] = Convert.ToUInt64(Math.Floor(((double)MaxChunkSizeBytes) / ((double)bytesPerWidth)));
                retVal[1] = Math.Min(retVal[1], (ulong)datasetHeight);
                retVal[1] = Math.Max(retVal[1], 1); // at least one page.
            }
            return retVal;
        }



        #region String sizing methods
        private int GetMaxStringSize(string[] values)
        {
            // Starts at one so an array of empty strings still gets a non-zero fixed string size,
            // which HDF5 requires. A null element throws here.
            int maxStringSizeInBytes = 1;
            for (int i = 0; i < values.GetLength(0); i++)
            {
                // Length counts UTF-16 characters; since the bytes are written as ASCII this
                // equals the byte count, with non-ASCII characters becoming '?'.
                if (values[i].Length > maxStringSizeInBytes)
                    maxStringSizeInBytes = values[i].Length;
            }
            return maxStringSizeInBytes;
        }
        private int GetMaxStringSize(string[,] values)
        {
            int maxStringSizeInBytes = 1;
            for (int i = 0; i < values.GetLength(0); i++)
            {
                for (int j = 0; j < values.GetLength(1); j++)
                {
                    if (values[i, j].Length > maxStringSizeInBytes)
                        maxStringSizeInBytes = values[i, j].Length;
                }
            }
            return maxStringSizeInBytes;
        }
        private int GetMaxStringSize(string[,,] values)
        {
            int maxStringSizeInBytes = 1;
            for (int i = 0; i < values.GetLength(0); i++)
            {
                for (int j = 0; j < values.GetLength(1); j++)
                {
                    for (int k = 0; k < values.GetLength(2); k++)
                    {
                        if (values[i, j, k].Length > maxStringSizeInBytes)
                            maxStringSizeInBytes = values[i, j, k].Length;
                    }
                }
            }
            return maxStringSizeInBytes;
        }
        private byte[] GetBytes(string[] values, int setSize)
        {
            ASCIIEncoding ascii = new ASCIIEncoding();
            byte[] bytes = new byte[values.Length * setSize];
            for (int i = 0; i < values.Length; i++)
            {
                byte[] bytea;
                // Each string gets a slot of exactly setSize bytes; longer strings are cut,
                // shorter ones are left zero padded by the fresh array. Example: setSize 4 and
                // "abcdef" is stored as "abcd".
                if (values[i].Length > setSize)
                    bytea = ascii.GetBytes(values[i].Substring(0, setSize));
                else
                    bytea = ascii.GetBytes(values[i]);
                bytea.CopyTo(bytes, i * setSize);
            }
            return bytes;
        }

        private byte[,] GetBytes(string[,] values, int setSize)
        {
            ASCIIEncoding ascii = new ASCIIEncoding();
            // Each row is laid out as columns * setSize bytes so the 2-D byte array matches the
            // fixed-length string dataset in memory.
            byte[,] bytes = new byte[values.GetLength(0), values.GetLength(1) * setSize];
            for (int i = 0; i < values.GetLength(0); i++)
            {
                for (int j = 0; j < values.GetLength(1); j++)
                {
                    // Like the 1-D overload, strings longer than setSize are cut to setSize bytes.
                    byte[] row = ascii.GetBytes(values[i, j]);
                    int k;
                    for (k = 0; k <= row.GetLength(0) - 1 && k < setSize; k++)
                        bytes[i, j * setSize + k] = row[k];
                    // Zero padding is written explicitly; a new array is already zeroed, so this
                    // only matters if the buffer were reused.
                    for (int l = k; l < setSize; l++)
                        bytes[i, j * setSize + l] = 0;
                }
            }
            return bytes;
        }

        /// <summary>
        /// Row (i, j) is laid out as depth * setSize bytes, as the 3-D reader expects.
        /// </summary>
        private byte[,,] GetBytes(string[,,] values, int setSize)
        {
            ASCIIEncoding ascii = new ASCIIEncoding();
            byte[,,] bytes = new byte[values.GetLength(0), values.GetLength(1), values.GetLength(2) * setSize];
            for (int i = 0; i < values.GetLength(0); i++)
                for (int j = 0; j < values.GetLength(1); j++)
                    for (int k = 0; k < values.GetLength(2); k++)
                    {
                        byte[] str = ascii.GetBytes(values[i, j, k]);
                        for (int l = 0; l < str.Length && l < setSize; l++)
                            bytes[i, j, k * setSize + l] = str[l];
                    }
            return bytes;
        }
        #endregion

        private void ThrowIfNull<T>(T arr, string name1) where T : class 
        {
            if (arr == null)
                throw new ArgumentNullException("Cannot write null value to " + name1);
        }


        private void ThrowIfNull<T>(T arr, string name1, string name2) where T : class
        {
            if (arr == null)
                throw new ArgumentNullException("Array", "Cannot write null value to " + name1 + ": " + name2);
        }

        private string GetOneLevelUp(string setOrGroupName)
        {
            string retVal = "";
            string[] pieces = setOrGroupName.Split('/');
            StripEmpty(ref pieces);
            // Every piece but the last forms the parent path. Example: "/a/b/c" gives "/a/b/", and
            // a top-level name gives "/".
            for (int i = 0; i < pieces.Length - 1; i++)
                retVal = retVal + "/" + pieces[i];
            retVal = retVal + "/";
            return retVal;
        }
        #endregion
    }

}
