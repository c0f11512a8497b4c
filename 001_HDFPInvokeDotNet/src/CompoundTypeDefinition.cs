/*
 * Describes a compound record layout as an ordered list of fields, each with a type, name, byte
 * size and byte offset. Fields added through the Add methods are packed back to back, each
 * starting where the last one ends, so no padding is inserted and SumSize equals the record width
 * only for such packed layouts.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;

namespace HDFPInvokeDotNet
{
    public class CompoundTypeDefinition
    {
        public List<CompoundFieldDefinition> Fields;

        public CompoundTypeDefinition()
        {
            Fields = new List<CompoundFieldDefinition>();
        }

        public int SumSize()
        {
            return Fields.Sum(f => f.Size);
        }

        public void SortFields()
        {
            Fields = Fields.OrderBy(f => f.Offset).ToList();
        }

        /// <summary>
        /// Returns the index of the first field with that exact name, or -1 when none matches.
        /// </summary>
        public int ColumnIndex(string fieldName)
        {
            for (int i = 0; i < Fields.Count; i++)
            {
                if (Fields[i].Name == fieldName)
                {
                    return i;
                }
            }
            return -1;
        }
        
        public void AddField<T>(string name) where T: struct
        {
            if (typeof(T) == typeof(bool))
            {
                AddBooleanField(name);
            }
            else if (typeof(T) == typeof(string))
            {
                throw new Exception("Use AddStringField instead");
            }
            else
            {
                // Marshal.SizeOf gives the unmanaged size, for example 4 for int and 8 for double.
                AddFieldInternal(typeof(T), name, Marshal.SizeOf<T>());
            }
        }

        public void AddField(CompoundFieldDefinition cfd)
        {
            AddFieldInternal(cfd.Type, cfd.Name, cfd.Size);
        }

        private void AddBooleanField(string name)
        {
            // Booleans are stored as one byte, whereas Marshal.SizeOf<bool> would report 4.
            AddFieldInternal(typeof(bool), name, 1);
        }

        public void AddStringField(string name, int maxStrLen)
        {
            // A width of zero or less becomes 1 byte.
            AddFieldInternal(typeof(string), name, Math.Max(1, maxStrLen));
        }

        private void AddFieldInternal(Type t, string name, int size)
        {
            int offset = 0;
            var prev = Fields.LastOrDefault();
            if (prev != null)
            {
                // Example: after int "a" at offset 0 with size 4, adding double "b" gives it
                // offset 4, for a record of 12 bytes.
                offset = prev.Offset + prev.Size;
            }
            Fields.Add(new CompoundFieldDefinition(t, name, size, offset));
        }


    }

}
