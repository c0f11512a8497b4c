using System;

namespace HDFPInvokeDotNet
{
    /// <summary>
    /// One field of a packed compound record: its .NET type, name, byte size and byte offset.
    /// </summary>
    public class CompoundFieldDefinition
    {
        public Type Type { get; }
        public string Name { get; }
        public int Size { get; }
        public int Offset { get; }

        public CompoundFieldDefinition(Type type, string name, int size, int offset)
        {
            Type = type;
            Name = name;
            Size = size;
            Offset = offset;
        }
    }
}
