/*
 * Opens an HDF5 object by path under the given file handle, keeps its name, and closes the object
 * on Dispose.
 */
using HDF.PInvoke;
using System;

namespace HDFPInvokeDotNet
{
    class H5ObjectID : IDisposable
    {
        public long ObjectId;

        public string ObjectName;

        public H5ObjectID(long FileId, string objectName)
        {

            ObjectName = objectName;
            ObjectId = H5O.open(FileId, objectName, H5P.DEFAULT);
        }

        public void Dispose()
        {
            H5O.close(ObjectId);
        }
    }
}
