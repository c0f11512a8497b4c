/*
 * Builds HDF5 dataspace selections for reading or writing parts of a dataset. Each factory creates
 * a memory dataspace shaped like the block being moved, kept in SpaceId and Dimensions, and
 * selects the matching region on a file dataspace. The CreateComplex methods join several row,
 * column or element ranges into one selection. The Append and Insert methods first compute a new
 * extent and offset with the helper functions; CreateHyperslab then grows the dataset, replaces
 * the dataset's dataspace handle and selects the target region. Disposing the result closes only
 * the memory dataspace.
 */
using HDF.PInvoke;
using System;
using System.Collections.Generic;
using static HDF.PInvoke.H5S;

namespace HDFPInvokeDotNet
{
    class H5HyperslabID : IDisposable
    {
        /// <summary>
        /// Handle of the memory dataspace created by a factory method; Dispose closes it.
        /// </summary>
        public long SpaceId;

        /// <summary>
        /// Extent of the memory dataspace; Open and CreateHyperslab store the caller's array itself
        /// rather than a copy.
        /// </summary>
        public ulong[] Dimensions;

        /// <summary>
        /// SET replaces any earlier selection on spaceId with one block of hyperslabDims starting
        /// at offset; offset and hyperslabDims need the same length as spaceId's rank.
        /// </summary>
        public static H5HyperslabID Open(long spaceId, ulong[] hyperslabDims, ulong[] offset)
        {
            H5HyperslabID hyperslabId = new H5HyperslabID();

            /*
             * Open hyperslab and select dimensions
             */
            hyperslabId.Dimensions = hyperslabDims;
            hyperslabId.SpaceId = H5S.create_simple(hyperslabDims.Length, hyperslabDims, null);

            /*
             * Select hyperslab of which to read data
             */
            H5S.select_hyperslab(spaceId, H5S.seloper_t.SET,
                offset, null, hyperslabDims, null);

            return hyperslabId;
        }


        /// <summary>
        /// Entries of startRows and numRows are paired by index, and each pair selects a full-width
        /// band. Example: starts {0,10}, counts {2,3}, size {100,4} selects rows 0-1 and 10-12
        /// across all 4 columns, and the memory space is 5x4.
        /// </summary>
        public static H5HyperslabID CreateComplexRows(IList<int> startRows, IList<int> numRows, ulong[] size, long spaceId)
        {
            int ndims = 2;
            ulong[] dims_out = new ulong[ndims];
            ulong[] offset = new ulong[ndims];
            ulong[] count = new ulong[ndims];

            ulong size1 = size[1];

            dims_out[1] = size1;

            for (int i = 0; i < startRows.Count; i++)
            {
                int strt = startRows[i];
                int blck = numRows[i];
                // The memory row count is the sum of the band heights, because the band rows are
                // packed together in memory.
                dims_out[0] += (ulong)blck;
                
                /*
                 * Define the memory dataspace.
                 */
                offset[0] = (ulong)strt;
                offset[1] = 0;
                count[0] = (ulong)blck;
                count[1] = size1;

                /*
                 * Select hyperslab in the file.
                 */
                H5S.seloper_t seloperT = i == 0 ? H5S.seloper_t.SET : H5S.seloper_t.OR;
                H5S.select_hyperslab(spaceId,
                    seloperT, offset, null, count, null);

            }

            // The memory space is created after the loop because its row count is only known once
            // every band has been added.
            long spaceIdSlab = H5S.create_simple(ndims, dims_out, null);

            H5HyperslabID hyperslabId = new H5HyperslabID();
            hyperslabId.Dimensions = dims_out;
            hyperslabId.SpaceId = spaceIdSlab;

            return hyperslabId;
        }

        /// <summary>
        /// Mirrors CreateComplexRows with full-height column bands; size[0] gives the row count.
        /// Example: starts {1,6}, counts {2,1}, size {8,10} gives an 8x3 memory space.
        /// </summary>
        public static H5HyperslabID CreateComplexColumns(
            IList<int> startColumns, IList<int> numColumns, ulong[] size, long spaceId)
        {
            int ndims = 2;
            ulong[] dims_out = new ulong[ndims];
            ulong[] offset = new ulong[ndims];
            ulong[] count = new ulong[ndims];

            ulong size0 = size[0];
            dims_out[0] = size0;

            for (int i = 0; i < startColumns.Count; i++)
            {
                int strt = startColumns[i];
                int blck = numColumns[i];
                dims_out[1] += (ulong)blck;
                
                /*
                 * Define the memory dataspace.
                 */
                offset[0] = 0;
                offset[1] = (ulong)strt;
                count[0] = size0;
                count[1] = (ulong)blck;

                /*
                 * Select hyperslab in the file.
                 */
                H5S.seloper_t seloperT = i == 0 ? H5S.seloper_t.SET : H5S.seloper_t.OR;
                H5S.select_hyperslab(spaceId,
                    seloperT, offset, null, count, null);

            }

            long spaceIdSlab = H5S.create_simple(ndims, dims_out, null);

            H5HyperslabID hyperslabId = new H5HyperslabID();
            hyperslabId.Dimensions = dims_out;
            hyperslabId.SpaceId = spaceIdSlab;

            return hyperslabId;
        }

        /// <summary>
        /// One-dimensional form. Example: starts {5,20}, counts {3,2} selects elements 5-7 and
        /// 20-21 into a memory space of length 5.
        /// </summary>
        public static H5HyperslabID CreateComplexElements(
            IList<int> startElements, IList<int> numElements, ulong[] size, long spaceId)
        {
            int ndims = 1;
            ulong[] dims_out = new ulong[ndims];
            ulong[] offset = new ulong[ndims];
            ulong[] count = new ulong[ndims];

            for (int i = 0; i < startElements.Count; i++)
            {
                int strt = startElements[i];
                int blck = numElements[i];
                dims_out[0] += (ulong)blck;
                
                /*
                 * Define the memory dataspace.
                 */
                offset[0] = (ulong)strt;
                count[0] = (ulong)blck;

                /*
                 * Select hyperslab in the file.
                 */
                H5S.seloper_t seloperT = i == 0 ? H5S.seloper_t.SET : H5S.seloper_t.OR;
                H5S.select_hyperslab(spaceId,
                    seloperT, offset, null, count, null);

            }

            long spaceIdSlab = H5S.create_simple(ndims, dims_out, null);

            H5HyperslabID hyperslabId = new H5HyperslabID();
            hyperslabId.Dimensions = dims_out;
            hyperslabId.SpaceId = spaceIdSlab;

            return hyperslabId;

        }

        /// <summary>
        /// Example: a 10x4 dataset with a 3x4 block gives offset {10,0} and a new extent of {13,4}.
        /// </summary>
        public static H5HyperslabID AppendRows(H5DatasetID dataset,
            ulong[] hyperslabDims)
        {
            /*
             * Extend the size of the dataset based on the previous dimensions
             * and adding the size of the input hyperslab.
             */
            ulong[] prevDims = new ulong[hyperslabDims.Length];
            // prevDims takes its length from hyperslabDims, so the block's rank must equal the
            // dataset's rank.
            H5S.get_simple_extent_dims(dataset.SpaceId,
                prevDims, null);

            ulong[] newDims, offset;
            RowAppendDims(prevDims, hyperslabDims, out offset, out newDims);

            return CreateHyperslab(dataset, hyperslabDims,
                newDims, offset);
        }

        /// <summary>
        /// Example: a 10x4 dataset with a 10x2 block gives offset {0,4} and a new extent of {10,6}.
        /// </summary>
        public static H5HyperslabID AppendColumns(H5DatasetID dataset,
            ulong[] hyperslabDims)
        {
            /*
             * Extend the size of the dataset based on the previous dimensions
             * and adding the size of the input hyperslab.
             */
            ulong[] prevDims = new ulong[hyperslabDims.Length];
            H5S.get_simple_extent_dims(dataset.SpaceId,
                prevDims, null);

            ulong[] newDims, offset;
            ColAppendDims(prevDims, hyperslabDims, out offset, out newDims);

            return CreateHyperslab(dataset, hyperslabDims,
                newDims, offset);
        }

        /// <summary>
        /// Example: 7 existing elements with a 5-element block give offset 7 and a new extent of
        /// 12.
        /// </summary>
        public static H5HyperslabID AppendElements(H5DatasetID dataset,
            ulong[] hyperslabDims)
        {
            /*
             * Extend the size of the dataset based on the previous dimensions
             * and adding the size of the input hyperslab.
             */
            ulong[] prevDims = new ulong[hyperslabDims.Length];
            H5S.get_simple_extent_dims(dataset.SpaceId,
                prevDims, null);

            ulong[] newDims, offset;
            ElementAppendDims(prevDims, hyperslabDims, out offset, out newDims);

            return CreateHyperslab(dataset, hyperslabDims,
                newDims, offset);
        }

        /// <summary>
        /// Existing rows are not moved; the block is placed at dstInsertionRow, column 0. Example:
        /// with a 10x4 dataset, a 3x4 block at row 8 grows the extent to {11,4}, while the same
        /// block at row 2 keeps {10,4} and covers rows 2-4.
        /// </summary>
        public static H5HyperslabID InsertRows(H5DatasetID dataset,
            ulong[] hyperslabDims, int dstInsertionRow)
        {
            /*
             * Extend the size of the dataset based on the previous dimensions
             * and adding the size of the input hyperslab.
             */
            ulong[] prevDims = new ulong[hyperslabDims.Length];
            H5S.get_simple_extent_dims(dataset.SpaceId,
                prevDims, null);

            ulong[] newDims, offset;
            RowInsertDims(prevDims, hyperslabDims, (ulong)dstInsertionRow,
                out offset, out newDims);

            return CreateHyperslab(dataset, hyperslabDims,
                newDims, offset);
        }

        public static H5HyperslabID Insert1D
            (H5DatasetID dataset, ulong[] hyperslabDims, long startIdx)
        {
            // Rejects a null or non-1D size before any HDF5 call is made.
            if (hyperslabDims == null || hyperslabDims.Length != 1)
            {
                throw new ArgumentException("HyperslabDims need 1 value.");
            }

            /*
             * Get the simple extent dims of the source dataset.
             */
            ulong[] prevDims = new ulong[hyperslabDims.Length];
            H5S.get_simple_extent_dims(dataset.SpaceId,
                prevDims, null);

            ulong[] newDims, offset;
            InsertDims1D(prevDims, hyperslabDims, (ulong)startIdx,
                out offset, out newDims);

            return CreateHyperslab(dataset, hyperslabDims,
                newDims, offset);
        }

        /// <summary>
        /// Each axis grows only as far as the block reaches. Example: 10x4 with a 3x3 block at
        /// (9,2) gives {12,5}.
        /// </summary>
        public static H5HyperslabID Insert2D(H5DatasetID dataset,
            ulong[] hyperslabDims, int startRow, int startCol)
        {
            if (hyperslabDims == null || hyperslabDims.Length != 2)
            {
                throw new ArgumentException("HyperslabDims need 2 values.");
            }

            /*
             * Extend the size of the dataset based on the previous dimensions
             * and adding the size of the input hyperslab.
             */
            ulong[] prevDims = new ulong[hyperslabDims.Length];
            H5S.get_simple_extent_dims(dataset.SpaceId,
                prevDims, null);

            ulong[] newDims, offset;
            InsertDims2D(prevDims, hyperslabDims, (ulong)startRow, (ulong)startCol,
                out offset, out newDims);

            return CreateHyperslab(dataset, hyperslabDims,
                newDims, offset);
        }

        /// <summary>
        /// The order matters. The dataset is extended first, then its dataspace is reopened so that
        /// it reflects the new extent, and only then is the region selected. A selection made on
        /// the old handle could fall outside the pre-extension bounds.
        /// </summary>
        private static H5HyperslabID CreateHyperslab(
            H5DatasetID dataset,
            ulong[] hyperslabDims,
            ulong[] newSpaceDims,
            ulong[] insertionOffset)
        {
            H5HyperslabID hyperslabId = new H5HyperslabID();

            /*
             * Open hyperslab and select dimensions
             */
            hyperslabId.Dimensions = hyperslabDims;
            hyperslabId.SpaceId = H5S.create_simple(hyperslabDims.Length, hyperslabDims, null);

            /*
             * Extend the dataset.
             */
            H5D.set_extent(dataset.DatasetId, newSpaceDims);

            /*
             * Close and reopen the dataspace.
             */
            H5S.close(dataset.SpaceId);
            // The old handle is closed and the new one is written back into dataset, so any copy
            // of the previous SpaceId value now refers to a closed handle.
            long spaceId = H5D.get_space(dataset.DatasetId);
            dataset.SpaceId = spaceId;

            /*
             * Select the hyperslab.
             */
            H5S.select_hyperslab(spaceId, H5S.seloper_t.SET,
                insertionOffset, null, hyperslabDims, null);

            // The caller uses the returned memory space together with dataset.SpaceId, which holds
            // the selection.
            return hyperslabId;
        }

        #region helper functions

        /// <summary>
        /// The block starts at the old end, so existing elements stay in place.
        /// </summary>
        static void ElementAppendDims(ulong[] prevDims, ulong[] hyperslabDims,
            out ulong[] offset, out ulong[] newDims)
        {
            offset = new ulong[1];
            offset[0] = prevDims[0];

            newDims = new ulong[1];
            newDims[0] = prevDims[0] + hyperslabDims[0];
        }

        static void RowAppendDims(ulong[] prevDims, ulong[] hyperslabDims,
            out ulong[] offset, out ulong[] newDims)
        {
            offset = new ulong[2];
            offset[0] = prevDims[0];
            offset[1] = 0;

            newDims = new ulong[2];
            newDims[0] = prevDims[0] + hyperslabDims[0];
            // The new width is taken from the block rather than from the old extent, so the block
            // is expected to be as wide as the dataset.
            newDims[1] = hyperslabDims[1];
        }

        static void ColAppendDims(ulong[] prevDims, ulong[] hyperslabDims,
            out ulong[] offset, out ulong[] newDims)
        {
            offset = new ulong[2];
            offset[0] = 0;
            offset[1] = prevDims[1];

            newDims = new ulong[2];
            // The new height is taken from the block, so the block is expected to be as tall as
            // the dataset.
            newDims[0] = hyperslabDims[0];
            newDims[1] = prevDims[1] + hyperslabDims[1];
        }

        /// <summary>
        /// Places the block at startRow, column 0, through InsertDims2D.
        /// </summary>
        static void RowInsertDims(ulong[] prevDims, ulong[] hyperslabDims,
            ulong startRow, out ulong[] offset, out ulong[] newDims)
        {
            InsertDims2D(prevDims, hyperslabDims, startRow, 0, out offset, out newDims);
        }

        /// <summary>
        /// Places the block at row 0, column startCol, through InsertDims2D.
        /// </summary>
        static void ColInsertDims(ulong[] prevDims, ulong[] hyperslabDims,
            ulong startCol, out ulong[] offset, out ulong[] newDims)
        {
            InsertDims2D(prevDims, hyperslabDims, 0, startCol, out offset, out newDims);
        }

        private static void InsertDims1D(ulong[] prevDims, ulong[] hyperslabDims,
            ulong startIdx, out ulong[] offset, out ulong[] newDims)
        {
            offset = new ulong[1];
            offset[0] = startIdx;

            newDims = new ulong[1];
            // Max keeps the extent from shrinking when the block lies inside the existing data.
            // Example: prev 10, block 4 at 8 gives 12; block 2 at 3 keeps 10.
            newDims[0] = Math.Max(prevDims[0], offset[0] + hyperslabDims[0]);
        }

        static void InsertDims2D(ulong[] prevDims, ulong[] hyperslabDims,
            ulong startRow, ulong startCol,
            out ulong[] offset, out ulong[] newDims)
        {
            offset = new ulong[2];
            offset[0] = startRow;
            offset[1] = startCol;

            newDims = new ulong[2];
            // Each axis is taken separately, so a block can widen the dataset, lengthen it, or do
            // both.
            newDims[0] = Math.Max(prevDims[0], offset[0] + hyperslabDims[0]);
            newDims[1] = Math.Max(prevDims[1], offset[1] + hyperslabDims[1]);
        }

        #endregion


        /// <summary>
        /// Only the memory dataspace is closed; the file dataspace and its selection stay with the
        /// caller or with H5DatasetID.
        /// </summary>
        public void Dispose()
        {
            H5S.close(SpaceId);
        }
    }
}
