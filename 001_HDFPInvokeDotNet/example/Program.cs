/*
 * Round-trips one HDF5 file: H5Writer builds a group, a 3 x 2 float dataset and a string attribute
 * on that dataset, then H5Reader lists the contents and prints the values back. The writer's using
 * block ends before the reader opens the same path, so the file has been closed by the writer
 * before it is read.
 */
using System;
using System.IO;
using HDFPInvokeDotNet;

namespace HDFPInvokeDotNet.Example
{
    /// <summary>
    /// Writes a small HDF5 file (a group, a 2-D dataset and an attribute) and reads it back.
    /// </summary>
    static class Program
    {
        static void Main(string[] args)
        {
            // The first command-line argument, if given, names the output file; otherwise
            // example.h5 in the system temp folder is used.
            string file = args.Length > 0 ? args[0] : Path.Combine(Path.GetTempPath(), "example.h5");

            using (var writer = new H5Writer(file))
            {
                writer.CreateGroup("/Results");
                writer.WriteArray("/Results/Flow", new float[,] { { 10.5f, 1.0f }, { 20.25f, 2.0f }, { 15.0f, 3.0f } });
                writer.WriteAttribute("/Results/Flow", "Units", "cfs");
            }

            using (var reader = new H5Reader(file))
            {
                Console.WriteLine("File: " + file);
                Console.WriteLine("Groups: " + string.Join(", ", reader.GetGroupNames("/")));
                Console.WriteLine("Datasets in /Results: " + string.Join(", ", reader.GetDatasetNames("/Results")));
                float[,] flow = null;
                // flow starts as null and GetLength is called on it afterwards, so ReadDataset is
                // relied on to assign a freshly sized array through the ref parameter; units below
                // is filled the same way.
                reader.ReadDataset("/Results/Flow", ref flow);
                string units = null;
                reader.ReadAttributeScalar("/Results/Flow", "Units", ref units);
                Console.WriteLine("/Results/Flow (" + flow.GetLength(0) + " x " + flow.GetLength(1) + ", " + units + "):");
                for (int i = 0; i < flow.GetLength(0); i++)
                    Console.WriteLine("  " + flow[i, 0] + "  " + flow[i, 1]);
            }
        }
    }
}
