/*
 * Wraps an HDF5 group handle opened or created by path, and lists the names of its members of one
 * object type. GetLinkNames walks the links in name order, checks each target's object type, and
 * reads matching names into a reused buffer that grows when a name does not fit. Dispose closes
 * the group handle.
 */
using System;
using System.Collections.Generic;
using System.Text;
using HDF.PInvoke;



namespace HDFPInvokeDotNet
{
    internal class H5GroupID : IDisposable
    {
        public long GroupId;
        public string GroupName;

        public static H5GroupID Open(long FileId, string groupName)
        {
            return new H5GroupID() { GroupName = groupName, GroupId = H5G.open(FileId, groupName, H5P.DEFAULT) };
        }

        public static H5GroupID Create(long FileId, string groupName)
        {
            return new H5GroupID() { GroupName = groupName, GroupId = H5G.create(FileId, groupName, H5P.DEFAULT, H5P.DEFAULT, H5P.DEFAULT) };
        }

        public List<string> GetLinkNames(H5O.type_t linkType)
        {
            H5G.info_t info = new H5G.info_t();
            ASCIIEncoding enc = new System.Text.ASCIIEncoding();
            List<string> result = new List<string>();

            H5G.get_info(GroupId, ref info);
            // Conversion throws OverflowException if the count exceeds int.MaxValue.
            int nlinks = Convert.ToInt32(info.nlinks);

            // Allocate a basic buffer.
            byte[] buffer = new byte[20];      // Will grow if necessary.

            for (ulong n = 0; n < (ulong)nlinks; ++n)
            {
                H5O.info_t oinfo = new H5O.info_t();
                // Looks up the object that the n-th link points to, so its type can be compared.
                H5O.get_info_by_idx(GroupId, H5Reader.CURRENT_LOCATION_B,
                                              H5.index_t.NAME, H5.iter_order_t.NATIVE, n, ref oinfo);

                if (oinfo.type == linkType)
                {
                    int nameSize = (int)H5L.get_name_by_idx(GroupId, H5Reader.CURRENT_LOCATION_B,
                                                          H5.index_t.NAME, H5.iter_order_t.NATIVE, n, buffer, (IntPtr)buffer.Length);
                    // The returned length excludes the terminator, hence the extra byte; a
                    // 25-character name needs 26 bytes, more than 20, so the buffer grows and the
                    // name is read again.
                    nameSize++;
                    if (nameSize > buffer.Length)
                    {
                        buffer = new byte[nameSize];
                        H5L.get_name_by_idx(GroupId, H5Reader.CURRENT_LOCATION_B,
                                                          H5.index_t.NAME, H5.iter_order_t.NATIVE, n, buffer, (IntPtr)buffer.Length);
                    }
                    // Only nameSize bytes are decoded, so leftovers of longer earlier names are
                    // ignored, and the trailing null is trimmed.
                    result.Add(enc.GetString(buffer, 0, nameSize).Trim(Convert.ToChar(0)));
                }

            }

            return result;
        }


        public void Dispose()
        {
            H5G.close(GroupId);
        }

    
    }
}
