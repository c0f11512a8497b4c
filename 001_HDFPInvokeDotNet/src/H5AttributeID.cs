/*
 * Wraps the native handles of one HDF5 attribute: the attribute itself, an optional datatype
 * wrapper and an optional dataspace. The Open overloads find an existing attribute by name, either
 * under a path relative to a file or directly on an open object, and fetch type and space only
 * when asked. Create and CreateScalar make a new attribute with a fresh type and a simple or
 * scalar space. Dispose closes whatever was obtained.
 */
using System;
using HDF.PInvoke;

namespace HDFPInvokeDotNet
{
    public class H5AttributeID : IDisposable
    {
        /// <summary>
        /// Marks a handle never obtained, so Dispose can skip closing it.
        /// </summary>
        private const long NULLID = long.MinValue;

        public long AttributeId = NULLID;
        public long SpaceId = NULLID;
        public H5DataTypeID DataType;
        public string ObjectName;
        public string AttributeName;


        public void GetNativeIDs(out long attrID, out long datatypeID, out long dataspaceID)
        {
            attrID = AttributeId;
            // DataType is null after Open with needType false, and this line then throws.
            datatypeID = DataType.TypeId;
            dataspaceID = SpaceId;
        }

        public static H5AttributeID Open(long fileId, string objectName, string attributeName, bool needType, bool needSpace)
        {
            H5AttributeID ai = new H5AttributeID();
            ai.ObjectName = objectName;
            ai.AttributeName = attributeName;
            // objectName is resolved relative to fileId.
            ai.AttributeId = H5A.open_by_name(fileId, objectName, attributeName, H5P.DEFAULT, H5P.DEFAULT);

            if (needType)
            {
                ai.DataType = H5DataTypeID.Open(ai);
            }
            
            if (needSpace)
            {
                ai.SpaceId = H5A.get_space(ai.AttributeId);
            }
            return ai;
        }

        public static H5AttributeID Open(long objectId, string attributeName, bool needType, bool needSpace)
        {
            H5AttributeID ai = new H5AttributeID();
            // No path is given here, so ObjectName is left empty.
            ai.ObjectName = "";
            ai.AttributeName = attributeName;
            ai.AttributeId = H5A.open_by_name(objectId, H5Reader.CURRENT_LOCATION, attributeName, H5P.DEFAULT, H5P.DEFAULT);

            if (needType)
            {
                ai.DataType = H5DataTypeID.Open(ai);
            }

            if (needSpace)
            {
                ai.SpaceId = H5A.get_space(ai.AttributeId);
            }
            return ai;

        }

        public static H5AttributeID Create(long objectId, string attributeName, Type type, ulong[] size, int setSize = 0)
        {
            H5AttributeID ai = new H5AttributeID();
            ai.ObjectName = "";
            ai.AttributeName = attributeName;
            // A nonzero setSize overrides the type's width, for example for fixed-length strings.
            ai.DataType = new H5DataTypeID(type, setSize);
            // The rank is size.Length, so {3} gives a one-dimensional space of 3 elements; a null
            // maximum fixes the size.
            ai.SpaceId = H5S.create_simple(size.Length, size, null);
            ai.AttributeId = H5A.create(objectId, attributeName, ai.DataType.TypeId, ai.SpaceId);
            return ai;
        }

        public static H5AttributeID CreateScalar(long objectId, string attributeName, Type type, int setSize = 0)
        {
            H5AttributeID ai = new H5AttributeID();
            ai.ObjectName = "";
            ai.AttributeName = attributeName;
            ai.DataType = new H5DataTypeID(type, setSize);
            ai.SpaceId = H5S.create(H5S.class_t.SCALAR);
            ai.AttributeId = H5A.create(objectId, attributeName, ai.DataType.TypeId, ai.SpaceId);
            return ai;
        }

        public void Dispose()
        {
            // The attribute handle is closed without a check, while the space is closed only if it
            // was obtained.
            H5A.close(AttributeId);

            DataType?.Dispose();


            if (SpaceId != NULLID)
            {
                H5S.close(SpaceId);
            }

        }
    }
}
