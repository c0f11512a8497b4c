/*
 * Fills one byte buffer for an existing compound dataset one column at a time and hands it to the
 * writer when disposed. The constructor opens the dataset only to read its compound layout, then
 * sizes the buffer as record size times element count. Each WriteColumn call copies one field's
 * values into every record, starting at the field's offset and stepping by the record size.
 * Nothing reaches the file until Dispose calls AddBuffer1D, so all columns should be written
 * first; bytes of columns never written stay zero.
 */
using System;
using System.Collections.Generic;
using System.Text;

namespace HDFPInvokeDotNet
{
    public class CompoundWriter : IDisposable
    {
        private H5Writer _h5w;
        private string _dataset;
        private int _numElements;
        public readonly CompoundTypeDefinition DataType;
        /// <summary>
        /// Holds _numElements records of SumSize bytes each; record i starts at byte i * SumSize.
        /// </summary>
        byte[] _buffer;

        public CompoundWriter(H5Writer h5w, string dataset, int numElements)
        {
            _h5w = h5w;
            _dataset = dataset;
            _numElements = numElements;
            // Only the type is requested, and the handle is closed at once because only the field
            // layout is needed.
            using(var did = H5DatasetID.Open(h5w.H5FileID,dataset,true,false))
            {
                DataType = did.DataType.GetCompoundDataType();
            }
            // Example: fields int (4) and double (8) give 12 bytes per record, so 100 elements
            // need 1200 bytes.
            _buffer = new byte[DataType.SumSize() * numElements];
        }

        public void WriteColumn(int idx, Array col)
        {
            // Every column must have exactly the element count given to the constructor.
            if (col == null || col.Length != _numElements)
            {
                throw new ArgumentException("col");
            }
            // idx is a position in the field list read from the file, which is sorted by offset.
            var f = DataType.Fields[idx];
            int tot = DataType.SumSize();
            Type t1 = f.Type;
            // The runtime element type must equal the field's type exactly, so an int[] passed for
            // a long field is rejected.
            Type t2 = col.GetType().GetElementType();
            if (t1!=t2)
            {
                throw new ArgumentException("Type doesn't match in compound dataset.");
            }
            if (t1 == typeof(string))
            {
                // Strings go to the string[] overload, which writes fixed-width text.
                WriteColumn(idx, col as string[]);
                return;
            }
            byte[] temp = null;
            int off = f.Offset;
            if (t1 == typeof(byte))
            {
                var col1 = col as byte[];
                for (int i = 0; i < col.Length; i++)
                {
                    temp = new byte[] { col1[i] };
                    Buffer.BlockCopy(temp, 0, _buffer, off,temp.Length);
                    // Stepping by the record size moves to the same field in the next record; a
                    // field at offset 4 in 12-byte records is written at 4, 16, 28 and so on.
                    off += tot;
                }
                return;
            }
            if (t1 == typeof(bool))
            {
                var col1 = col as bool[];
                for (int i = 0; i < col.Length; i++)
                {
                    // BitConverter.GetBytes(bool) returns one byte, which fits the 1-byte boolean
                    // field.
                    temp = BitConverter.GetBytes(col1[i]);
                    Buffer.BlockCopy(temp, 0, _buffer, off, temp.Length);
                    off += tot;
                }
                return;
            }
            if (t1 == typeof(Int16))
            {
                var col1 = col as short[];
                for (int i = 0; i < col.Length; i++)
                {
                    // BitConverter uses the machine's byte order for all numeric types.
                    temp = BitConverter.GetBytes(col1[i]);
                    Buffer.BlockCopy(temp, 0, _buffer, off, temp.Length);
                    off += tot;
                }
                return;
            }
            if (t1 == typeof(Int32))
            {
                var col1 = col as int[];
                for (int i = 0; i < col.Length; i++)
                {
                    temp = BitConverter.GetBytes(col1[i]);
                    Buffer.BlockCopy(temp, 0, _buffer, off, temp.Length);
                    off += tot;
                }
                return;
            }
            if (t1 == typeof(Int64))
            {
                var col1 = col as long[];
                for (int i = 0; i < col.Length; i++)
                {
                    temp = BitConverter.GetBytes(col1[i]);
                    Buffer.BlockCopy(temp, 0, _buffer, off, temp.Length);
                    off += tot;
                }
                return;
            }
            if (t1 == typeof(float))
            {
                var col1 = col as float[];
                for (int i = 0; i < col.Length; i++)
                {
                    temp = BitConverter.GetBytes(col1[i]);
                    Buffer.BlockCopy(temp, 0, _buffer, off, temp.Length);
                    off += tot;
                }
                return;

            }
            if (t1 == typeof(double))
            {
                var col1 = col as double[];
                for (int i = 0; i < col.Length; i++)
                {
                    temp = BitConverter.GetBytes(col1[i]);
                    Buffer.BlockCopy(temp, 0, _buffer, off, temp.Length);
                    off += tot;
                }
                return;
            }
            // Any element type not handled above throws NotImplementedException.
            throw new NotImplementedException();
        }

    /// <summary>
    /// Same stepping and type rules as the Array overload, but typed at compile time; strings
    /// cannot reach it because T must be a struct.
    /// </summary>
    public void WriteColumn<T>(int idx, T[] col) where T: struct
        {
            if (col == null || col.Length!=_numElements)
            {
                throw new ArgumentException("col");
            }
            var f = DataType.Fields[idx];
            int tot = DataType.SumSize();
            var t = f.Type;
            if (t != typeof(T))
            {
                throw new ArgumentException("Type doesn't match in compound dataset.");
            }
            byte[] temp = null;
            int off = f.Offset;
            if (t == typeof(byte))
            {
                var col1 = col as byte[];
                for (int i = 0; i < col.Length; i++)
                {
                    temp = new byte[] { col1[i] };
                    Buffer.BlockCopy(temp, 0, _buffer, off, temp.Length);
                    off += tot;
                }
                return;
            }
            if (t == typeof(bool))
            {
                var col1 = col as bool[];
                for (int i = 0; i < col.Length; i++)
                {
                    temp = BitConverter.GetBytes(col1[i]);
                    Buffer.BlockCopy(temp, 0, _buffer, off, temp.Length);
                    off += tot;
                }
                return;
            }
            if (t == typeof(Int16))
            {
                var col1 = col as short[];
                for (int i = 0; i < col.Length; i++)
                {
                    temp = BitConverter.GetBytes(col1[i]);
                    Buffer.BlockCopy(temp, 0, _buffer, off, temp.Length);
                    off += tot;
                }
                return;
            }
            if (t == typeof(Int32))
            {
                var col1 = col as int[];
                for (int i = 0; i < col.Length; i++)
                {
                    temp = BitConverter.GetBytes(col1[i]);
                    Buffer.BlockCopy(temp, 0, _buffer, off, temp.Length);
                    off += tot;
                }
                return;
            }
            if (t == typeof(Int64))
            {
                var col1 = col as long[];
                for (int i = 0; i < col.Length; i++)
                {
                    temp = BitConverter.GetBytes(col1[i]);
                    Buffer.BlockCopy(temp, 0, _buffer, off, temp.Length);
                    off += tot;
                }
                return;
            }
            if (t == typeof(float))
            {
                var col1 = col as float[];
                for (int i = 0; i < col.Length; i++)
                {
                    temp = BitConverter.GetBytes(col1[i]);
                    Buffer.BlockCopy(temp, 0, _buffer, off, temp.Length);
                    off += tot;
                }
                return;

            }
            if (t == typeof(double))
            {
                var col1 = col as double[];
                for (int i = 0; i < col.Length; i++)
                {
                    temp = BitConverter.GetBytes(col1[i]);
                    Buffer.BlockCopy(temp, 0, _buffer, off, temp.Length);
                    off += tot;
                }
                return;
            }
            throw new NotImplementedException();
        }

        public void WriteColumn(int idx, string[] col)
        {
            if (col == null || col.Length != _numElements)
            {
                throw new ArgumentException("col");
            }
            var f = DataType.Fields[idx];
            int tot = DataType.SumSize();
            var t = f.Type;
            if (t != typeof(string))
            {
                throw new ArgumentException("Type doesn't match in compound dataset.");
            }
            // ASCII encoding turns each character outside ASCII into '?'.
            System.Text.ASCIIEncoding enc = new System.Text.ASCIIEncoding();
            byte[] temp = null;
            int off = f.Offset;
            int strsiz = f.Size;
            for (int i = 0; i < col.Length; i++)
            {
                string str = col[i];
                // A null entry leaves that record's bytes as they were, zero unless written
                // before.
                if (str != null)
                {
                    // The scratch array is the field width and starts zeroed, so shorter strings
                    // are padded with zero bytes and a string exactly as long as the field has no
                    // terminator.
                    temp = new byte[strsiz];
                    if (str.Length > strsiz)
                    {
                        // Longer strings are cut to the field width; with width 8, "abcdefghij" is
                        // stored as "abcdefgh".
                        enc.GetBytes(str.Substring(0, strsiz)).CopyTo(temp, 0);
                    }
                    else
                    {
                        enc.GetBytes(str).CopyTo(temp, 0);
                    }
                    Buffer.BlockCopy(temp, 0, _buffer, off, temp.Length);
                }
                // The offset advances for every entry, including nulls, so records stay aligned.
                off += tot;
            }
        }

            public void Dispose()
            {
                // This is the only place data reaches the file: the whole buffer is passed to
                // AddBuffer1D under the dataset name.
                _h5w.AddBuffer1D(_dataset, _buffer);
            }
    }
}
