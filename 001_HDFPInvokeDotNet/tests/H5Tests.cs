/*
 * xUnit tests that write small HDF5 files with H5Writer, reopen them with H5Reader and compare
 * what comes back: listings, whole and partial reads, attributes, extendible datasets, compound
 * records, copies, and the errors for missing objects, wrong types and out-of-range selections.
 * Each test gets its own temp folder, made in the constructor and deleted with its files in
 * Dispose. The Write helper disposes the writer before returning, so every later reader opens a
 * closed file. One test builds a padded compound dataset directly through the C calls, and the
 * last one checks that no handle is left open by truncating the file through the C library.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using HDF.PInvoke;
using HDFPInvokeDotNet;
using Xunit;

namespace HDFPInvokeDotNet.Tests
{
    /// <summary>H5Reader and H5Writer at work, then the rules and error paths they rest on.</summary>
    public class H5Tests : IDisposable
    {
        /// <summary>
        /// xUnit makes a new instance for every test, so the GUID gives each test a separate folder
        /// and tests cannot see each other's files.
        /// </summary>
        readonly string _dir = Path.Combine(Path.GetTempPath(), "h5tests-" + Guid.NewGuid().ToString("N"));

        public H5Tests() { Directory.CreateDirectory(_dir); }
        public void Dispose() { Directory.Delete(_dir, true); }

        string F(string name) { return Path.Combine(_dir, name + ".h5"); }

        /// <summary>
        /// Runs the action on a writer for F(name) and disposes it before returning the path; name
        /// defaults to "f", so tests that need two files pass distinct names.
        /// </summary>
        string Write(Action<H5Writer> write, string name = "f")
        {
            using (var w = new H5Writer(F(name))) write(w);
            return F(name);
        }

        /// <summary>
        /// Each cell holds row * 10 + column, e.g. Grid(3, 2) is {{0,1},{10,11},{20,21}}, so
        /// expected results of row and column reads show at a glance which cells were picked.
        /// </summary>
        static int[,] Grid(int rows, int cols)
        {
            var g = new int[rows, cols];
            for (int i = 0; i < rows; i++) for (int j = 0; j < cols; j++) g[i, j] = i * 10 + j;
            return g;
        }

        [Fact]
        public void OpensValidatesAndCloses()
        {
            var f = Write(w => w.CreateGroup("/g"));
            File.WriteAllText(F("bad"), "not an HDF5 file");
            // IsValid is expected to answer false rather than throw both for a text file and for a
            // path that does not exist.
            Assert.True(H5Reader.IsValid(f));
            Assert.False(H5Reader.IsValid(F("bad")));
            Assert.False(H5Reader.IsValid(F("missing")));
            // 4 << 20 is 4194304; the value given to the constructor must come back unchanged from
            // GetCacheSize.
            using (var r = new H5Reader(f, 4 << 20)) Assert.Equal(4 << 20, r.GetCacheSize());
        }

        [Fact]
        public void ListsAndTestsExistence()
        {
            var f = Write(w =>
            {
                // Creating "/a/b" also makes the missing parent /a, which is why /a is listed at
                // the root below.
                w.CreateGroup("/a/b");
                w.CreateGroup("/c");
                w.WriteArray("/a/d", new[] { 1, 2 });
                w.WriteAttribute("/a", "at", 5);
            });
            using (var r = new H5Reader(f))
            {
                // Group listings hold only direct child groups: /a/d is a dataset and /a/b is a
                // grandchild, so neither appears here.
                Assert.Equal(new[] { "a", "c" }, r.GetGroupNames("/"));
                Assert.Equal(new[] { "b" }, r.GetGroupNames("/a"));
                Assert.Equal(new[] { "d" }, r.GetDatasetNames("/a"));
                Assert.Empty(r.GetDatasetNames("/"));
                Assert.True(r.ExistsAsGroup("/a/b"));
                Assert.False(r.ExistsAsGroup("/a/d"));
                Assert.True(r.ExistsAsDataset("/a/d"));
                Assert.False(r.ExistsAsDataset("/a/b"));
                // A path whose parent does not exist gives false instead of an error; the same
                // holds for the attribute check on /x below.
                Assert.False(r.ExistsAsDataset("/x/y"));
                Assert.True(r.ExistsAsAttribute("/a", "at"));
                Assert.False(r.ExistsAsAttribute("/a", "no"));
                Assert.False(r.ExistsAsAttribute("/x", "at"));
            }
        }

        [Fact]
        public void DescribesDatasets()
        {
            var f = Write(w =>
            {
                w.WriteArray("/m", new double[3, 4]);
                w.WriteArray("/s", new[] { "x" });
                // A fresh extendible dataset has zero extent in both dimensions, but its chunk
                // shape is the 5 x 2 given here, as the asserts on /e show.
                w.Create2dExtendibleDataset<int>("/e", 5, 2);
            });
            using (var r = new H5Reader(f))
            {
                Assert.Equal(2, r.GetDatasetNDims("/m"));
                Assert.Equal(new long[] { 3, 4 }, r.GetDatasetDimensions("/m"));
                Assert.Equal(typeof(double), r.GetDatasetType("/m"));
                Assert.Equal(typeof(string), r.GetDatasetType("/s"));
                Assert.Equal(typeof(int), r.GetDatasetType("/e"));
                Assert.Equal(new long[] { 0, 0 }, r.GetDatasetDimensions("/e"));
                Assert.Equal(new long[] { 5, 2 }, r.GetChunkSize("/e"));
            }
        }

        [Fact]
        public void ReadsAttributes()
        {
            // Shape 2 x 1 x 2, so the attribute test also covers a rank-3 attribute with a middle
            // dimension of length 1.
            var cube = new float[,,] { { { 1, 2 } }, { { 3, 4 } } };
            var f = Write(w =>
            {
                w.CreateGroup("/g");
                w.WriteAttribute("/g", "i", 7);
                w.WriteAttribute("/g", "s", "hello");
                w.WriteAttribute("/g", "d", new[] { 1.5, 2.5 });
                w.WriteAttribute("/g", "ss", new[] { "a", "bcd" });
                w.WriteAttribute("/g", "m", new[,] { { 1, 2 }, { 3, 4 } });
                w.WriteAttribute("/g", "c", cube);
                // A short on the root checks that ReadAllAttributes keeps the stored width and
                // returns a boxed short, not an int.
                w.WriteAttribute("/", "h", (short)-7);
            });
            using (var r = new H5Reader(f))
            {
                int i = 0; string s = null; double[] d = null; string[] ss = null; int[,] m = null; float[,,] c = null;
                r.ReadAttributeScalar("/g", "i", ref i);
                r.ReadAttributeScalar("/g", "s", ref s);
                r.ReadAttribute("/g", "d", ref d);
                r.ReadAttribute("/g", "ss", ref ss);
                r.ReadAttribute("/g", "m", ref m);
                r.ReadAttribute("/g", "c", ref c);
                Assert.Equal(7, i);
                Assert.Equal("hello", s);
                Assert.Equal(new[] { 1.5, 2.5 }, d);
                Assert.Equal(new[] { "a", "bcd" }, ss);
                Assert.Equal(new[,] { { 1, 2 }, { 3, 4 } }, m);
                Assert.Equal(cube, c);

                // The Try variants return false when the attribute is absent instead of throwing,
                // and the ref argument is only compared after a true result.
                Assert.True(r.TryReadAttribute("/g", "d", ref d));
                Assert.False(r.TryReadAttributeScalar("/g", "none", ref i));
                Assert.False(r.TryReadAttribute("/g", "none", ref m));
                // For a missing attribute the single-precision helper gives NaN rather than false
                // or an exception.
                Assert.True(float.IsNaN(r.TryReadSingleAttributeScalar("/g", "none")));
                Assert.Equal("hello", r.TryReadStringAttributeScalar("/g", "s"));
                // Attribute "i" exists but holds an int, so the string helper falls back to the
                // supplied default instead of converting the number.
                Assert.Equal("dflt", r.TryReadStringAttributeScalar("/g", "i", "dflt"));

                var all = r.ReadAllAttributes("/g");
                // The order of the returned dictionary is not relied on, hence the sort; each
                // value is boxed with its own array rank, e.g. "m" comes back as int[,].
                Assert.Equal(new[] { "c", "d", "i", "m", "s", "ss" }, all.Keys.OrderBy(k => k));
                Assert.Equal(7, all["i"]);
                Assert.Equal(d, all["d"]);
                Assert.Equal(m, all["m"]);
                Assert.Equal(cube, all["c"]);
                Assert.Equal((short)-7, r.ReadAllAttributes("/")["h"]);

                Assert.Equal(new[] { "c", "d", "i", "m", "s", "ss" }, r.GetAttributeNames("/g").OrderBy(n => n));
                Assert.Equal(typeof(int), r.GetAttributeType("/g", "i"));
                // The reported type carries the rank: a scalar gives int, a 2-D attribute gives
                // int[,].
                Assert.Equal(typeof(int[,]), r.GetAttributeType("/g", "m"));
                Assert.Equal(typeof(string), r.GetAttributeNamesAndTypes("/g").Single(t => t.Item1 == "s").Item2);
                Assert.Equal(3, r.GetAttributeNDims("/g", "c"));
                Assert.Equal(6, r.GetNumAttributes("/g"));
            }
        }

        [Fact]
        public void ReadsWholeDatasets()
        {
            var cube = new long[2, 2, 3];
            // For shape 2 x 2 x 3, i / 6 picks the first index, i / 3 % 2 the second and i % 3 the
            // third, so each cell equals its row-major position, e.g. i = 10 goes to [1,1,1].
            for (int i = 0; i < cube.Length; i++) cube[i / 6, i / 3 % 2, i % 3] = i;
            // The empty string checks that zero-length entries survive in a rank-3 string dataset.
            var strCube = new[, ,] { { { "x", "yy" } }, { { "zzz", "" } } };
            var f = Write(w =>
            {
                w.WriteArray("/v", new[] { 1.0f, 2, 3 });
                w.WriteArray("/m", Grid(3, 2));
                w.WriteArray("/c", cube);
                w.WriteArray("/s", new[] { "ab", "cde" });
                w.WriteArray("/s2", new[,] { { "a", "bb" }, { "ccc", "" } });
                w.WriteArray("/s3", strCube);
            });
            using (var r = new H5Reader(f))
            {
                float[] v = null; int[,] m = null; long[,,] c = null; string[] s = null; string[,] s2 = null; string[,,] s3 = null;
                r.ReadDataset("/v", ref v);
                r.ReadDataset("/m", ref m);
                r.ReadDataset("/c", ref c);
                r.ReadDataset("/s", ref s);
                r.ReadDataset("/s2", ref s2);
                r.ReadDataset("/s3", ref s3);
                Assert.Equal(new[] { 1.0f, 2, 3 }, v);
                Assert.Equal(Grid(3, 2), m);
                Assert.Equal(cube, c);
                Assert.Equal(new[] { "ab", "cde" }, s);
                Assert.Equal(new[,] { { "a", "bb" }, { "ccc", "" } }, s2);
                Assert.Equal(strCube, s3);
            }
        }

        [Fact]
        public void ReadsParts()
        {
            var f = Write(w =>
            {
                w.WriteArray("/m", Grid(5, 3));
                w.WriteArray("/e", Enumerable.Range(0, 10).ToArray());
                w.WriteArray("/s", new[] { "a", "bb", "ccc" });
                w.WriteArray("/s2", new[,] { { "a", "b" }, { "c", "d" } });
                w.WriteArray("/info", new[,] { { 0, 2 }, { 4, 3 } });
            });
            using (var r = new H5Reader(f))
            {
                int[,] m = null; int[] e = null; string[] s = null; string[,] s2 = null;
                // Rows from index 1, two of them: {10,11,12} and {20,21,22}.
                r.ReadRows("/m", 1, 2, ref m);
                Assert.Equal(new[,] { { 10, 11, 12 }, { 20, 21, 22 } }, m);
                r.ReadRows("/m", 4, ref m);
                Assert.Equal(new[,] { { 40, 41, 42 } }, m);
                // With one array the values are row indices, so rows 0 and 3 are returned in that
                // order.
                r.ReadRows("/m", new[] { 0, 3 }, ref m);
                Assert.Equal(new[,] { { 0, 1, 2 }, { 30, 31, 32 } }, m);
                // Parallel arrays of starts and counts: start 0 count 1 gives row 0, start 3 count
                // 2 gives rows 3 and 4, three rows in all.
                r.ReadRows("/m", new[] { 0, 3 }, new[] { 1, 2 }, ref m);
                Assert.Equal(new[,] { { 0, 1, 2 }, { 30, 31, 32 }, { 40, 41, 42 } }, m);
                r.ReadRow("/m", 2, ref e);
                Assert.Equal(new[] { 20, 21, 22 }, e);
                // Start column 1 and count 2, taken from every one of the five rows.
                r.ReadColumns("/m", 1, 2, ref m);
                Assert.Equal(new[,] { { 1, 2 }, { 11, 12 }, { 21, 22 }, { 31, 32 }, { 41, 42 } }, m);
                r.ReadColumns("/m", new List<int> { 0, 2 }, ref m);
                Assert.Equal(new[,] { { 0, 2 }, { 10, 12 }, { 20, 22 }, { 30, 32 }, { 40, 42 } }, m);
                r.ReadElements("/e", 3, 4, ref e);
                Assert.Equal(new[] { 3, 4, 5, 6 }, e);
                // Starts {1, 7} with counts {2, 3} give elements 1, 2 and then 7, 8, 9,
                // concatenated into one array.
                r.MultiReadElements("/e", new[] { 1, 7 }, new[] { 2, 3 }, ref e);
                Assert.Equal(new[] { 1, 2, 7, 8, 9 }, e);
                // Row 1 of /info is {4, 3}, and the expected result is elements 4 to 6 of /e, so
                // each /info row is used as a start and a count.
                r.ReadJaggedLine("/info", "/e", 1, ref e);
                Assert.Equal(new[] { 4, 5, 6 }, e);
                r.ReadStringElements("/s", 1, 2, ref s);
                Assert.Equal(new[] { "bb", "ccc" }, s);
                // The generic element read also accepts a string dataset, giving the same result
                // as ReadStringElements.
                r.ReadElements("/s", 0, 1, ref s);
                Assert.Equal(new[] { "a" }, s);
                r.ReadStringRows("/s2", 1, 1, ref s2);
                Assert.Equal(new[,] { { "c", "d" } }, s2);
                r.ReadRow("/s2", 0, ref s);
                Assert.Equal(new[] { "a", "b" }, s);
            }
        }

        [Fact]
        public void CreatesOpensRenamesAndDeletes()
        {
            var f = F("w");
            using (var w = new H5Writer(f))
            {
                w.CreateGroup("/a/b");
                w.RenameGroup("/a/b", "/a/c");
                // No leading slash; the later Delete("/x") and the root listing of only a and y
                // show the name resolves from the root.
                w.CreateGroup("x");
                w.Delete("/x");
                // Deleting a path that does not exist is expected to pass silently, since no
                // exception is caught here.
                w.Delete("/nothing");
                w.Flush();
            }
            // DeleteExistingFile: false keeps /a/c and adds /y alongside it.
            using (var w = new H5Writer(f, DeleteExistingFile: false)) w.CreateGroup("/y");
            using (var w = H5Writer.OpenWithPermissions(f, false))
            {
                Assert.Equal(new[] { "a", "y" }, w.GetGroupNames("/"));
                Assert.Equal(new[] { "c" }, w.GetGroupNames("/a"));
            }
            // Passing true gives an empty root, so that flag discards the existing contents, while
            // false kept them.
            using (var w = H5Writer.OpenWithPermissions(f, true)) Assert.Empty(w.GetGroupNames("/"));
            Assert.ThrowsAny<Exception>(() => H5Writer.OpenWithPermissions(F("none"), false));
        }

        [Fact]
        public void WritesReplacesAndDeletesAttributes()
        {
            var f = Write(w =>
            {
                w.WriteArray("/d", new[] { 1 });
                w.WriteAttribute("/d", "a", 1);
                // Writing the same attribute name again with another type replaces it: only one
                // "a" remains and it reads back as text.
                w.WriteAttribute("/d", "a", "now text");
                w.WriteAttribute("/d", "gone", 3.0);
                w.DeleteAttribute("/d", "gone");
                w.WriteAttribute("/", "v", new long[] { 1, 2 });
                w.WriteAttribute("/", "m", new double[,] { { 1 }, { 2 } });
                // An empty string attribute must read back as "" rather than trigger the default
                // "x" below.
                w.WriteAttribute("/", "e", "");
            });
            using (var r = new H5Reader(f))
            {
                Assert.Equal(new[] { "a" }, r.GetAttributeNames("/d"));
                Assert.Equal("now text", r.TryReadStringAttributeScalar("/d", "a"));
                Assert.Equal("", r.TryReadStringAttributeScalar("/", "e", "x"));
                long[] v = null; double[,] m = null;
                r.ReadAttribute("/", "v", ref v);
                r.ReadAttribute("/", "m", ref m);
                Assert.Equal(new long[] { 1, 2 }, v);
                Assert.Equal(new double[,] { { 1 }, { 2 } }, m);
            }
        }

        [Fact]
        public void WritesFixedSizeDatasets()
        {
            var big = Enumerable.Range(0, 1000).Select(i => (double)i).ToArray();
            var f = Write(w =>
            {
                // 2000 bytes per chunk limits the 1000 doubles of /big (8000 bytes) to chunks of
                // 2000 / 8 = 250 elements, as asserted below.
                w.MaxChunkSizeBytes = 2000;
                w.WriteArray("/p/q/r", new[] { 1, 2, 3 });
                // Writing an existing path with another type and rank replaces the dataset, so
                // /p/q/r reads back as the 1 x 1 double array.
                w.WriteArray("/p/q/r", new[,] { { 1.5 } });
                w.WriteArray("/big", big);
                w.WriteArray("/t", new[,] { { "a", "bcd" } });
            });
            using (var r = new H5Reader(f))
            {
                Assert.True(r.ExistsAsGroup("/p/q"));
                double[,] m = null; double[] b = null; string[,] t = null;
                r.ReadDataset("/p/q/r", ref m);
                r.ReadDataset("/big", ref b);
                r.ReadDataset("/t", ref t);
                Assert.Equal(new[,] { { 1.5 } }, m);
                Assert.Equal(big, b);
                Assert.Equal(new long[] { 250 }, r.GetChunkSize("/big"));
                Assert.Equal(new[,] { { "a", "bcd" } }, t);
            }
        }

        [Fact]
        public void ExtendsAndInserts()
        {
            var f = Write(w =>
            {
                w.Create1dExtendibleDataset<double>("/e1", 4);
                w.AddElements("/e1", new[] { 1.0, 2, 3 });
                w.AddElements("/e1", new[] { 4.0, 5, 6 }, 2);
                // Chunks hold 4 elements; InsertChunk at index 1 lands on element 4 (1 * 4), and
                // InsertValues at 7 extends to 8 elements, leaving elements 5 and 6 unwritten,
                // which read back as NaN.
                w.InsertValues("/e1", new[] { 9.0 }, 7);
                w.InsertChunk("/e1", new[] { 0.5 }, 1);
                w.Create2dExtendibleDataset<int>("/e2", 2, 2);
                w.AddRows("/e2", new[,] { { 1, 2 }, { 3, 4 } });
                w.AddColumns("/e2", new[,] { { 5 }, { 6 } });
                w.InsertChunk("/e2", new[,] { { 7, 8 }, { 9, 10 } }, 1, 1);
                w.InsertValues("/e2", new[,] { { -1 } }, 0, 0);
                // e2 is 4 x 4 after the chunk at (1,1) filled rows 2-3, columns 2-3; the trailing
                // 1 appends only the first row, so 11 lands and 99 does not. Unwritten int cells
                // read back as 0.
                w.AddRows("/e2", new[,] { { 0, 0, 0, 11 }, { 0, 0, 0, 99 } }, 1);
                w.Create1dExtendibleStringDataset("/s1", 2, 5);
                // The string length given at creation is 5, so "toolong" is cut to "toolo"; the
                // later trailing 1 appends only "d".
                w.AddStringElements("/s1", new[] { "abc", "toolong" });
                w.AddStringElements("/s1", new[] { "d", "e" }, 1);
                // The last argument 3 limits the strings of /s2, so "toolong" is stored as "too".
                w.Create2dExtendibleStringDataset("/s2", 1, 2, 3);
                w.AddStringRows("/s2", new[,] { { "a", "bcd" } });
                w.AddStringRows("/s2", new[,] { { "e", "toolong" } });
            });
            using (var r = new H5Reader(f))
            {
                double[] e1 = null; int[,] e2 = null; string[] s1 = null; string[,] s2 = null;
                r.ReadDataset("/e1", ref e1);
                r.ReadDataset("/e2", ref e2);
                r.ReadDataset("/s1", ref s1);
                r.ReadDataset("/s2", ref s2);
                Assert.Equal(new[] { 1.0, 2, 3, 4, 0.5, double.NaN, double.NaN, 9 }, e1);
                Assert.Equal(new[,] { { -1, 2, 5, 0 }, { 3, 4, 6, 0 }, { 0, 0, 7, 8 }, { 0, 0, 9, 10 }, { 0, 0, 0, 11 } }, e2);
                Assert.Equal(new[] { "abc", "toolo", "d" }, s1);
                Assert.Equal(new[,] { { "a", "bcd" }, { "e", "too" } }, s2);
            }
        }

        [Fact]
        public void WritesAndReadsCompoundRecords()
        {
            var def = new CompoundTypeDefinition();
            def.AddField<int>("id");
            def.AddField<byte>("flag");
            def.AddField<double>("v");
            def.AddStringField("name", 4);
            def.AddField<bool>("ok");
            // Fields are packed with no padding: 4 (int) + 1 (byte) + 8 (double) + 4 (string) + 1
            // (bool) = 18 bytes.
            Assert.Equal(18, def.SumSize());
            var f = Write(w =>
            {
                w.Create1DCompoundDataset("/c", 10, def);
                // "abcdef" is longer than the 4-byte name field and reads back as "abcd".
                w.AddCompoundElement("/c", new object[] { 1, (byte)2, 3.5, "abcdef", true });
                using (var cw = new CompoundWriter(w, "/c", 2))
                {
                    cw.WriteColumn(0, new[] { 7, 8 });
                    // Typed as Array rather than byte[], so this call goes through a non-generic
                    // overload instead of the typed-array one.
                    cw.WriteColumn(1, (Array)new byte[] { 4, 5 });
                    cw.WriteColumn(2, new[] { 0.5, 1.5 });
                    cw.WriteColumn(3, new[] { "x", "yz" });
                    cw.WriteColumn(4, new[] { false, true });
                }
            });
            using (var r = new H5Reader(f))
            {
                // Keys are field definitions, so values are looked up by field name; each value is
                // that field's column across all records, the single element first and the two
                // CompoundWriter rows after it.
                var byName = r.ReadCompoundElements("/c").ToDictionary(kv => kv.Key.Name, kv => kv.Value);
                Assert.Equal(new[] { 1, 7, 8 }, byName["id"]);
                Assert.Equal(new byte[] { 2, 4, 5 }, byName["flag"]);
                Assert.Equal(new[] { 3.5, 0.5, 1.5 }, byName["v"]);
                Assert.Equal(new[] { "abcd", "x", "yz" }, byName["name"]);
                Assert.Equal(new[] { true, false, true }, byName["ok"]);
            }
        }

        [Fact]
        public void ContiguousCompoundWithPaddingWrittenByTheCLibraryReads()
        {
            // A 24-byte record with fields at 0, 8 and 16 leaves padding after the 4-byte int and
            // after the 6-byte string, so the reader has to follow the stored offsets rather than
            // packed sizes.
            long file = H5F.create(F("padded"), H5F.ACC_TRUNC), type = H5T.create(H5T.class_t.COMPOUND, (IntPtr)24), str = H5T.copy(H5T.C_S1);
            H5T.set_size(str, (IntPtr)6);
            H5T.insert(type, "id", (IntPtr)0, H5T.NATIVE_INT);
            H5T.insert(type, "v", (IntPtr)8, H5T.IEEE_F64LE);
            H5T.insert(type, "name", (IntPtr)16, str);
            long space = H5S.create_simple(1, new ulong[] { 3 }, null), dset = H5D.create(file, "/t", type, space);
            // Three records of 24 bytes each; record i holds id i + 1, value i + 1.5 and i + 1
            // copies of the letter 'a' + i.
            var bytes = new byte[72];
            for (int i = 0; i < 3; i++)
            {
                BitConverter.GetBytes(i + 1).CopyTo(bytes, 24 * i);
                BitConverter.GetBytes(i + 1.5).CopyTo(bytes, 24 * i + 8);
                System.Text.Encoding.ASCII.GetBytes(new string((char)('a' + i), i + 1)).CopyTo(bytes, 24 * i + 16);
            }
            // The buffer is pinned so the garbage collector cannot move it while the native write
            // reads from its address.
            var pin = System.Runtime.InteropServices.GCHandle.Alloc(bytes, System.Runtime.InteropServices.GCHandleType.Pinned);
            H5D.write(dset, type, H5S.ALL, H5S.ALL, H5P.DEFAULT, pin.AddrOfPinnedObject());
            pin.Free();
            // All five handles are closed so the reader below can open the file on its own.
            H5D.close(dset); H5S.close(space); H5T.close(str); H5T.close(type); H5F.close(file);
            using (var r = new H5Reader(F("padded")))
            {
                var byName = r.ReadCompoundElements("/t").ToDictionary(kv => kv.Key.Name, kv => kv.Value);
                Assert.Equal(new[] { 1, 2, 3 }, byName["id"]);
                Assert.Equal(new[] { 1.5, 2.5, 3.5 }, byName["v"]);
                Assert.Equal(new[] { "a", "bb", "ccc" }, byName["name"]);
                // The dataset was created without chunking properties, so its layout is contiguous
                // and the chunk size comes back empty.
                Assert.Empty(r.GetChunkSize("/t"));
            }
        }

        [Fact]
        public void CopiesSqueezesAndCompares()
        {
            var cube = new float[,,] { { { 1, 2 } } };
            var src = Write(w =>
            {
                // The NaN values check that the comparison treats NaN as equal to NaN; otherwise
                // the identical copy would count as different.
                w.WriteArray("/g/d", new[] { 1f, float.NaN });
                w.WriteAttribute("/g/d", "unit", "cfs");
                w.WriteArray("/r", new[,] { { 1.0, double.NaN } });
                w.WriteArray("/g/h/m", Grid(2, 2));
                w.WriteAttribute("/", "a", 5);
                w.WriteAttribute("/", "b", new[] { 1.0, 2.0 });
                w.WriteAttribute("/", "c", new[,] { { 1, 2 } });
                w.WriteAttribute("/", "cube", cube);
                w.WriteAttribute("/", "s", "txt");
            }, "src");
            H5Writer.Squeeze(src, F("dst"));
            // TestDifferences throws when the files differ and returns silently when they match,
            // as the later ThrowsAny asserts show.
            H5Reader.TestDifferences(src, F("dst"));
            using (var r = new H5Reader(F("dst")))
            {
                var all = r.ReadAllAttributes("/");
                Assert.Equal(5, all["a"]);
                Assert.Equal(new[] { 1.0, 2.0 }, all["b"]);
                Assert.Equal(new[,] { { 1, 2 } }, all["c"]);
                Assert.Equal(cube, all["cube"]);
                Assert.Equal("txt", all["s"]);
                // /g holds the dataset d and the group h, and only d is listed as a dataset.
                Assert.Equal(new[] { "d" }, r.GetDatasetNames("/g"));
            }
            Write(w =>
            {
                using (var r = new H5Reader(src)) r.CopyTo(w, "/g", "/g");
                // Overwriting /g/h/m with different values must make the comparison with src fail.
                w.WriteArray("/g/h/m", new[,] { { 0, 1 }, { 10, 12 } });
            }, "changed");
            Assert.ThrowsAny<Exception>(() => H5Reader.TestDifferences(src, F("changed")));
            Write(w =>
            {
                // CopyTo copies the /g tree only; CopyAttributesTo puts the attributes of /g/d
                // onto the group /t.
                using (var r = new H5Reader(src)) { r.CopyTo(w, "/g", "/g"); w.CreateGroup("/t"); r.CopyAttributesTo(w, "/g/d", "/t"); }
                w.WriteArray("/r", new[,] { { 2.0, double.NaN } });
            }, "rootChanged");
            using (var r = new H5Reader(F("rootChanged")))
            {
                Assert.Equal("cfs", r.ReadAllAttributes("/t")["unit"]);
                // The root attributes of src were not copied, because only /g was.
                Assert.Empty(r.ReadAllAttributes("/"));
            }
            // /r differs only in its first value (2.0 instead of 1.0), which is enough for the
            // comparison to throw.
            Assert.ThrowsAny<Exception>(() => H5Reader.TestDifferences(src, F("rootChanged")));
        }
        /// <summary>
        /// Returns the message of whatever exception the action throws, so tests can check its
        /// wording.
        /// </summary>
        static string Fails(Action action) { return Assert.ThrowsAny<Exception>(action).Message; }

        [Fact]
        public void MissingObjectsThrowOrGiveEmpty()
        {
            var f = Write(w => { w.WriteArray("/d", new[] { 1 }); w.WriteAttribute("/d", "a", 1); });
            // A writer opened without deleting the file also offers the reader's methods, which
            // are checked here.
            using (var w = new H5Writer(f, DeleteExistingFile: false))
            {
                int[] v = null; int i = 0;
                Assert.Contains("not found", Fails(() => w.ReadDataset("/none", ref v)));
                Assert.Contains("not found", Fails(() => w.ReadAttributeScalar("/d", "none", ref i)));
                Assert.Contains("not found", Fails(() => w.ReadAttributeScalar("/none", "a", ref i)));
                Assert.Contains("not found", Fails(() => w.GetGroupNames("/none")));
                Assert.Contains("not found", Fails(() => w.GetDatasetDimensions("/d/x")));
                Assert.Contains("not found", Fails(() => w.AddElements("/none", new[] { 1 })));
                Assert.Contains("not found", Fails(() => w.WriteAttribute("/none", "a", new[,] { { 1 } })));
                // Unlike the other lookups, reading all attributes of a missing object gives an
                // empty result instead of throwing.
                Assert.Empty(w.ReadAllAttributes("/none"));
            }
        }

        [Fact]
        public void TypeAndRankMismatchesThrow()
        {
            var def = new CompoundTypeDefinition();
            def.AddField<int>("id");
            var f = Write(w =>
            {
                w.WriteArray("/d", new[] { 1.0 });
                w.WriteAttribute("/", "a", 1);
                w.Create1DCompoundDataset("/c", 2, def);
                // The field is int, so a long value is refused even though it would fit, and a
                // second value is refused because the record has one field.
                Assert.Throws<ArgumentException>(() => w.AddCompoundElement("/c", new object[] { 1L }));
                Assert.Throws<ArgumentException>(() => w.AddCompoundElement("/c", new object[] { 1, 2 }));
                // Six bytes are not a whole number of 4-byte records, so the buffer is refused.
                Assert.Throws<ArgumentException>(() => w.AddBuffer1D("/c", new byte[6]));
                using (var cw = new CompoundWriter(w, "/c", 1))
                {
                    Assert.Throws<ArgumentException>(() => cw.WriteColumn(0, new[] { 1.0 }));
                    // The writer was opened for one row, so a two-value column is refused as well
                    // as a double column for an int field.
                    Assert.Throws<ArgumentException>(() => cw.WriteColumn(0, new[] { 1, 2 }));
                }
            });
            using (var r = new H5Reader(f))
            {
                int[] i = null; double[,] d2 = null; string[] s = null; double[] d = null; double a = 0; int[,,] a3 = null;
                Assert.Contains("Incorrect Type", Fails(() => r.ReadDataset("/d", ref i)));
                Assert.Contains("Incorrect Type", Fails(() => r.ReadDataset("/d", ref s)));
                // The dataset is 1-D; asking for a 2-D array fails on rank, not type.
                Assert.Contains("Incorrect Dimensions", Fails(() => r.ReadDataset("/d", ref d2)));
                Assert.Contains("Incorrect Type", Fails(() => r.ReadAttributeScalar("/", "a", ref a)));
                // A scalar attribute cannot be read into a 1-D or a 3-D array.
                Assert.Contains("Incorrect Dimensions", Fails(() => r.ReadAttribute("/", "a", ref d)));
                Assert.Contains("Incorrect Dimensions", Fails(() => r.ReadAttribute("/", "a", ref a3)));
            }
        }

        [Fact]
        public void SelectionsOutsideTheExtentAreRefused()
        {
            var f = Write(w =>
            {
                w.WriteArray("/m", Grid(3, 2));
                w.WriteArray("/e", new[] { 1, 2, 3 });
                // Appending to a dataset written with WriteArray leaves it at its first three
                // values and throws nothing, as the read below shows.
                w.AddElements("/e", new[] { 4 });
            });
            using (var r = new H5Reader(f))
            {
                int[,] m = null; int[] e = null;
                r.ReadDataset("/e", ref e);
                Assert.Equal(new[] { 1, 2, 3 }, e);
                // Grid(3, 2) has rows 0 to 2 and columns 0 to 1: start 2 with count 2 reaches row
                // 3, and the cases below break the extent, a negative start or a zero count in the
                // same way.
                Assert.Throws<ArgumentException>(() => r.ReadRows("/m", 2, 2, ref m));
                Assert.Throws<ArgumentException>(() => r.ReadRows("/m", -1, 1, ref m));
                Assert.Throws<ArgumentException>(() => r.ReadRows("/m", 0, 0, ref m));
                Assert.Throws<ArgumentException>(() => r.ReadRow("/m", 3, ref e));
                Assert.Throws<ArgumentException>(() => r.ReadColumns("/m", 1, 2, ref m));
                // Start 2 with count 2 reaches row 3; in the next case the starts and counts
                // arrays have different lengths.
                Assert.Throws<ArgumentException>(() => r.ReadRows("/m", new[] { 0, 2 }, new[] { 1, 2 }, ref m));
                Assert.Throws<ArgumentException>(() => r.ReadRows("/m", new[] { 0 }, new[] { 1, 2 }, ref m));
                Assert.Throws<ArgumentException>(() => r.ReadElements("/e", 3, 1, ref e));
                // /e has 3 elements, so start 2 with count 2 reaches element 3.
                Assert.Throws<ArgumentException>(() => r.MultiReadElements("/e", new[] { 0, 2 }, new[] { 1, 2 }, ref e));
            }
        }

        [Fact]
        public void OpenHandlesAppendInsertAndReadRows()
        {
            var f = Write(w =>
            {
                w.Create2dExtendibleDataset<float>("/x", 2, 2);
                // The handle is opened once and reused by each AddRows call; 1 << 20 is 1048576.
                using (var h = w.PrepareOpenDatasetForWriting("/x", 1 << 20))
                {
                    w.AddRows(h, new float[,] { { 1, 2 } });
                    // The trailing 1 appends only the first row {3, 4}; in the next call 3 is the
                    // row index written, which leaves row 2 unwritten.
                    w.AddRows(h, new float[,] { { 3, 4 }, { 5, 6 } }, 1);
                    w.AddRows(h, new float[,] { { 7, 8 } }, 1, 3);
                }
            });
            using (var r = new H5Reader(f))
            using (var h = r.PrepareOpenDatasetForReading("/x", 1 << 20))
            {
                float[,] v = null;
                r.ReadRows(h, 1, 3, ref v);
                // Row 2 was never written, so it reads back as NaN in both columns.
                Assert.Equal(new[,] { { 3, 4 }, { float.NaN, float.NaN }, { 7, 8 } }, v);
                // The dataset has rows 0 to 3, so start 3 with count 2 reaches row 4.
                Assert.Throws<ArgumentException>(() => r.ReadRows(h, 3, 2, ref v));
            }
        }

        [Fact]
        public void ReaderOverloadsCloseWhatTheyCreate()
        {
            var def = new CompoundTypeDefinition();
            def.AddField<int>("id");
            var f = Write(w =>
            {
                // Nothing here disposes anything after these calls, so the truncation at the end
                // succeeds only if these creators and the reader close every handle they open.
                H5DatasetID.CreateExtendible(w, "/e", typeof(int), new ulong[] { 2 });
                H5DatasetID.CreateCompound(w, "/c", def, new ulong[] { 2 });
            });
            using (var r = new H5Reader(f)) Assert.Equal(new[] { "c", "e" }, r.GetDatasetNames("/"));
            // The C library refuses to truncate a file that an open handle still keeps open.
            long again = H5F.create(f, H5F.ACC_TRUNC);
            // The C library returns a negative id when creation fails.
            Assert.True(again >= 0);
            H5F.close(again);
        }
    }
}
