/*
 * Reads an HDF5 file, opened read-only through HDF.PInvoke, into managed values: attributes and
 * datasets of up to three dimensions, row, column and element slices via hyperslabs, and compound
 * records. Most read methods share one path: an optional pre-check driven by the static _log
 * flags, a wrapper id opened in a using block, a rank and type check against T, resizing of the
 * caller's ref array to the selected shape, then pinning that array for H5D.read or H5A.read.
 * Fixed-length strings go through byte buffers cut at the first zero byte. The constructor opens
 * FileId, Dispose closes it, and _log is shared by every instance.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Diagnostics;
using System.IO;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using HDF.PInvoke;

namespace HDFPInvokeDotNet
{
	public partial class H5Reader : IDisposable
	{
		/// <summary>
		/// "." names the object itself when an HDF5 call takes an already-open object id plus a
		/// relative name, as in H5A.exists_by_name and H5A.open_by_name here.
		/// </summary>
		internal static readonly string CURRENT_LOCATION = ".";
		/// <summary>
		/// Byte form of the same "." name, for the H5A.get_name_by_idx overload that takes the
		/// location name as a byte array.
		/// </summary>
		internal static readonly byte[] CURRENT_LOCATION_B = { (byte)'.' };

		/// <summary>
		/// A [Flags] enum, so both options can be on at once; the setters below combine bits with |
		/// and clear one with &amp; ~ without touching the other.
		/// </summary>
		[Flags]
		protected enum Log
		{
			None = 0,
			/// <summary>
			/// When set, the read methods call the attribute and dataset logging hooks before doing
			/// any work.
			/// </summary>
			RecordOperation = 1 << 0,
			/// <summary>
			/// When set, reads first confirm that the object exists and that row, column or element
			/// ranges lie inside the dataset's extent.
			/// </summary>
			SafetyChecks = 1 << 1
		}

		#region Class Constants/Private Fields
		/// <summary>
		/// The value is 10 × 1024 × 1024 bytes. It is a static, writable field shared by every
		/// instance.
		/// </summary>
		public static int CHUNK_CACHE_SIZE_BYTES = 10485760;
		/// <summary>
		/// Static, so the flags are process-wide: changing them through one reader changes the
		/// behaviour of every H5Reader. Only SafetyChecks is on at start, so existence and range
		/// checks run by default.
		/// </summary>
		protected static Log _log = Log.SafetyChecks;
		#endregion

		#region Accessors
		/// <summary>
		/// HDF ID representing file.
		/// </summary>
		public Int64 H5FileID { get { return FileId; } }

		/// <summary>
		/// Tracks the file name.
		/// </summary>
		public string Filename { get { return _filename; } }
		#endregion

		#region Serialized Fields
		/// <summary>
		/// HDF5 file identifier from H5F.open; IsValid treats a negative value as a file that
		/// failed to open. Every read method passes it as the location for paths.
		/// </summary>
		protected Int64 FileId;
		#endregion

		#region Non-Serialized Fields
		protected string _filename;
		#endregion

		/// <summary>
		/// Touches only the RecordOperation bit. Starting from SafetyChecks (2), SetLogging(true)
		/// gives 3 and SetLogging(false) gives 2 again.
		/// </summary>
		public static void SetLogging(bool log)
		{
			if (log)
			{
				_log = _log | Log.RecordOperation;
			}
			else
			{
				_log = _log & ~Log.RecordOperation;
			}
		}

		/// <summary>
		/// Turning this off skips the existence checks and the RowColArgCheck and ElementArgCheck
		/// range checks, so bad paths and ranges go straight to HDF5.
		/// </summary>
		public static void SetSafetyChecks(bool val)
		{
			if (val)
			{
				_log = _log | Log.SafetyChecks;
			}
			else
			{
				_log = _log & ~Log.SafetyChecks;
			}
		}

		#region Constructors/Destructor

		/// <summary>
		/// Child paths are built as parent + PathSeparator + name, so children of Root come out as
		/// "//name"; ObjectExists accepts this because it drops empty path tokens.
		/// </summary>
		public const string Root = "/";
		public const string PathSeparator = "/";

		/// <summary>
		/// Constructor.
		/// </summary>
		/// <param name="fileName">Path to file to open.</param>
		public H5Reader(string fileName)
			: this(fileName, 0)
		{
		}

		private SingleString _ss = new SingleString();

		/// <summary>
		/// Constructor used when a specific chunk cache size is desired.
		/// The HDF5 defaults are typically fine.
		/// </summary>
		/// <param name="fileName">Path to file to open.</param>
		/// <param name="cacheSizeBytes">Size of the cache to use, in bytes.</param>
		public H5Reader(string fileName, int cacheSizeBytes)
		{
			// The name is kept for the Filename property and is stored before the existence check.
			_filename = fileName;
			// Only the presence of the file is tested here. For a file that exists but cannot be
			// opened, the id H5F.open returns is stored as is.
			if (File.Exists(fileName))
			{
				// Zero or a negative size opens with the library's default access properties; the
				// one-argument constructor passes 0 to take this branch.
				if (cacheSizeBytes <= 0)
				{
					FileId = H5F.open(fileName, H5F.ACC_RDONLY);
				}
				else
				{
					// The access property list is needed only for the open call and is closed
					// straight after it, so no property-list id outlives the constructor.
					Int64 plist = GetPlistWithCacheSize(cacheSizeBytes);
					FileId = H5F.open(fileName, H5F.ACC_RDONLY, plist);
					H5P.close(plist);
				}
			}
			else
			{
				// A missing file ends construction with a plain Exception, which IsValid catches
				// and turns into false.
				throw new Exception("Operation failed, does " + fileName + " exist?");
			}
		}

		/// <summary>
		/// Leaves FileId at 0 and _filename null, so a derived class must set them before any read
		/// or Dispose.
		/// </summary>
		protected H5Reader()
		{
		}

		/// <summary>
		/// Creates a property list representing H5P_FILE_ACCESS with the cache
		/// size set to the given amount.
		/// </summary>
		/// <param name="cacheSizeBytes">Number of bytes to set cache to.</param>
		/// <returns></returns>
		protected Int64 GetPlistWithCacheSize(int cacheSizeBytes)
		{
			// The arguments to set_cache are 0 metadata-cache elements, 521 hash slots for the
			// raw-data chunk cache, cacheSizeBytes as its byte limit and .75 as the preemption
			// weight. The caller owns the returned list and must close it with H5P.close, as the
			// constructor does.
			Int64 plist = H5P.create(H5P.FILE_ACCESS);
			H5P.set_cache(plist, 0, (IntPtr)521, (IntPtr)cacheSizeBytes, .75);
			return plist;
		}

		~H5Reader()
		{
		}
		#endregion

		/// <summary>
		/// Closes only the file id. Ids opened by the read methods are released by their own using
		/// blocks, and an H5DatasetID returned by PrepareOpenDatasetForReading must be disposed by
		/// its caller.
		/// </summary>
		public void Dispose()
		{
			H5F.close(FileId);
		}

		[Conditional("DEBUG")]
		protected void LogOperation(string desc, [CallerMemberName]string function = "")
		{
		}

		#region H5 => H5 Object Try*() Methods

		/// <summary>
		/// Copies an object from this reader's file into the writer's file. An existing group or
		/// dataset at the destination path is deleted first, because H5O.copy needs the destination
		/// name to be free.
		/// </summary>
		public void CopyTo(H5Writer writer, string SourceObject, string destinationObject)
		{
			if (writer.ExistsAsGroup(destinationObject) || writer.ExistsAsDataset(destinationObject))
			{
				writer.Delete(destinationObject);
			}

			H5O.copy(FileId, SourceObject, writer.FileId, destinationObject);
		}

		/// <summary>
		/// Attributes whose type maps to null are skipped. Array types are split into rank and
		/// element type: double[,] gives nDims 2 and element double, and a scalar keeps nDims 0. An
		/// element type other than String, Int32, Int64, float or double throws
		/// NotSupportedException and ends the loop, so attributes handled before it are already
		/// written.
		/// </summary>
		public void CopyAttributesTo(H5Writer writer, string SourceObject, string DestinationObject)
		{
			var attrs = GetAttributeNamesAndTypes(SourceObject);
			foreach (var attr in attrs)
			{
				var attrName = attr.Item1;
				if (attr.Item2 == null)
				{
					continue;
				}

				Type type = attr.Item2;
				int nDims = 0;
				if(type.IsArray)
				{
					nDims = type.GetArrayRank();
					type = type.GetElementType();
				}

				if(type == typeof(String))
				{
					Transfer<String>(this, writer, SourceObject, DestinationObject, attrName, nDims);
				}
				else if(type == typeof(Int32))
				{
					Transfer<Int32>(this, writer, SourceObject, DestinationObject, attrName, nDims);
				}
				else if(type == typeof(Int64))
				{
					Transfer<Int64>(this, writer, SourceObject, DestinationObject, attrName, nDims);
				}
				else if(type == typeof(float))
				{
					Transfer<float>(this, writer, SourceObject, DestinationObject, attrName, nDims);
				}
				else if(type == typeof(double))
				{
					Transfer<double>(this, writer, SourceObject, DestinationObject, attrName, nDims);
				}
				else
				{
					throw new System.NotSupportedException();
				}
			}
		}

		/// <summary>
		/// Picks the read and write overloads by rank: 0 uses the scalar pair, 1 to 3 use the array
		/// pairs, and a higher rank throws. Each array branch starts from null and lets the read
		/// size the array to the attribute's extent.
		/// </summary>
		private static void Transfer<T>(H5Reader h5r, H5Writer h5w, string source, string destination, string name, int nDims)
		{
			if(nDims == 0)
			{
				T value = default(T);
				h5r.ReadAttributeScalar<T>(source, name, ref value);
				h5w.WriteAttribute<T>(destination, name, value);
			}
			else if(nDims == 1)
			{
				T[] values = null;
				h5r.ReadAttribute<T>(source, name, ref values);
				h5w.WriteAttribute<T>(destination, name, values);
			}
			else if(nDims == 2)
			{
				T[,] values = null;
				h5r.ReadAttribute<T>(source, name, ref values);
				h5w.WriteAttribute<T>(destination, name, values);
			}
			else if(nDims == 3)
			{
				T[,,] values = null;
				h5r.ReadAttribute<T>(source, name, ref values);
				h5w.WriteAttribute<T>(destination, name, values);
			}
			else
			{
				throw new NotSupportedException();
			}
		}

		#endregion

		#region File Checks

		/// <summary>
		/// Any exception while opening, such as a missing file, gives false; a file that opens
		/// counts as valid only when its id is not negative. The reader is disposed on both paths.
		/// </summary>
		public static bool IsValid(string filename)
		{
			try
			{
				using(H5Reader h5r = new H5Reader(filename))
					return h5r.FileId >= 0;
			}
			catch(Exception)
			{
				return false;
			}
		}

		#endregion

		#region Attribute "Get" Methods

		/// <summary>
		/// Reads attribute names by index in name order. get_name_by_idx returns the full name
		/// length without the terminator, so +1 gives the bytes needed. The buffer starts at 20
		/// bytes: a 25-character name returns 25, needs 26 &gt; 20, so the buffer is replaced by a
		/// 26-byte one and read again. The larger buffer is kept for later names, and zero bytes
		/// are trimmed from the decoded text.
		/// </summary>
		public List<string> GetAttributeNames(string objectName)
		{
			List<string> names = new List<string>();


			Int64 objectID = H5O.open(FileId, objectName);

			H5O.info_t info = new H5O.info_t();
			H5O.get_info(objectID, ref info);
			int numAttributes = (int)info.num_attrs;


			ASCIIEncoding aEncode = new ASCIIEncoding();

			byte[] attrName = new byte[20];

			for (int i = 0; i <= numAttributes - 1; i++)
			{
				int attrNameLength = (int)H5A.get_name_by_idx(objectID, CURRENT_LOCATION_B, H5.index_t.NAME, H5.iter_order_t.NATIVE, (ulong)i, attrName, (IntPtr)attrName.Length);
				attrNameLength = attrNameLength + 1;

				if (attrNameLength > attrName.Length)
				{
					attrName = new byte[attrNameLength];
					H5A.get_name_by_idx(objectID, CURRENT_LOCATION_B, H5.index_t.NAME, H5.iter_order_t.NATIVE, (ulong)i, attrName, (IntPtr)attrName.Length);
				}

				names.Add(aEncode.GetString(attrName, 0, attrNameLength).Trim('\0'));
			}

			H5O.close(objectID);

			return names;
		}

		/// <summary>
		/// The object is closed before the throw, so a missing attribute leaves no open object id.
		/// H5A.exists returns 0 for absent and a negative value on error, and both count as missing
		/// here.
		/// </summary>
		public Type GetAttributeType(string objectName, string attributeName)
		{
			Int64 objectID = H5O.open(FileId, objectName);

			if (H5A.exists(objectID, attributeName) <= 0)
			{
				H5O.close(objectID);
				throw new Exception("Attribute " + attributeName + " DNE.");
			}

			// Calls the static overload, which takes the already-open object id and the attribute
			// name.
			Type type = GetAttributeType(objectID, attributeName);

			H5O.close(objectID);

			return type;
		}

		/// <summary>
		/// Uses the same two-pass name read as GetAttributeNames and gets each type through the
		/// object id that is already open. The returned type carries the rank, for example double[]
		/// for a 1-D attribute, and callers check for a null type before using it.
		/// </summary>
		public List<Tuple<string, Type>> GetAttributeNamesAndTypes(string objectName)
		{
			List<Tuple<string, Type>> typedAttributes = new List<Tuple<string, Type>>();


			Int64 objectID = H5O.open(FileId, objectName);

			H5O.info_t info = new H5O.info_t();
			H5O.get_info(objectID, ref info);
			int numAttributes = (int)info.num_attrs;


			ASCIIEncoding aEncode = new ASCIIEncoding();

			byte[] attrName = new byte[20];

			for (int i = 0; i <= numAttributes - 1; i++)
			{
				int attrNameLength = (int)H5A.get_name_by_idx(objectID, CURRENT_LOCATION_B, H5.index_t.NAME, H5.iter_order_t.NATIVE, (UInt64)i, attrName, (IntPtr)attrName.Length);
				attrNameLength = attrNameLength + 1;

				if (attrNameLength > attrName.Length)
				{
					attrName = new byte[attrNameLength];
					H5A.get_name_by_idx(objectID, CURRENT_LOCATION_B, H5.index_t.NAME, H5.iter_order_t.NATIVE, (UInt64)i, attrName, (IntPtr)attrName.Length);
				}
				string name = aEncode.GetString(attrName, 0, attrNameLength).Trim('\0');
				Type type = GetAttributeType(objectID, name);

				typedAttributes.Add(new Tuple<string, Type>(name, type));
			}

			H5O.close(objectID);

			return typedAttributes;
		}

		/// <summary>
		/// Returns the rank of the attribute's dataspace, with 0 for a scalar. The attribute, its
		/// dataspace and the object are each closed before returning.
		/// </summary>
		public int GetAttributeNDims(string objectName, string AttributeName)
		{
			Int64 objectID = H5O.open(FileId, objectName);
			Int64 attID = H5A.open(objectID, AttributeName);
			Int64 spaceID = H5A.get_space(attID);
			int nDims = H5S.get_simple_extent_ndims(spaceID);

			H5A.close(attID);
			H5S.close(spaceID);
			H5O.close(objectID);

			return nDims;
		}

		/// <summary>
		/// The public form opens the object by path and closes it. The private overload below reads
		/// the count from an id that is already open.
		/// </summary>
		public int GetNumAttributes(string datasetOrGroupName)
		{
			Int64 objectID = H5O.open(FileId, datasetOrGroupName);
			int numAttributes = GetNumAttributes(objectID);
			H5O.close(objectID);
			return numAttributes;
		}

		private int GetNumAttributes(long objID)
		{
			H5O.info_t info = new H5O.info_t();
			H5O.get_info(objID, ref info);
			return (int)info.num_attrs;
		}
		#endregion

		#region Dataset "Get" Methods

		/// <summary>
		/// The number of whole columns that fit in maxBytesPerWrite, rounded up and then clamped to
		/// between 1 and dsetWidth. Height 1000 with 4-byte values gives 4000 bytes per column, so
		/// maxBytesPerWrite 10000 gives ceil(2.5) = 3 columns, or 2 if the dataset is only 2 wide.
		/// A zero height or value size makes the quotient infinite, and Convert.ToInt32 then throws
		/// OverflowException.
		/// </summary>
		public static int ColumnChunkSize(int dsetHeight, int dsetWidth, int maxBytesPerWrite, int bytesPerValue)
		{
			int bytesPerColumn = dsetHeight * bytesPerValue;
			int columnChunkSize = Convert.ToInt32(Math.Ceiling((double)maxBytesPerWrite / bytesPerColumn));
			return Math.Max(Math.Min(columnChunkSize, dsetWidth), 1);
		}

		/// <summary>
		/// Same calculation by rows: width 250 with 8-byte values gives 2000 bytes per row, so
		/// maxBytesPerWrite 10000 gives 5 rows, capped at dsetHeight and never below 1.
		/// </summary>
		public static int RowChunkSize(int dsetHeight, int dsetWidth, int maxBytesPerWrite, int bytesPerValue)
		{
			int bytesPerRow = dsetWidth * bytesPerValue;
			int rowChunkSize = Convert.ToInt32(Math.Ceiling((double)maxBytesPerWrite / bytesPerRow));
			return Math.Max(Math.Min(rowChunkSize, dsetHeight), 1);
		}

		/// <summary>
		/// With safety checks on, a path that is not a dataset throws before the open. The chunk
		/// extents are read from the dataset's creation property list by the private overload.
		/// </summary>
		public Int64[] GetChunkSize(String datasetName)
		{
			if ((_log & Log.SafetyChecks) > 0) { EnsureDatasetExists(datasetName); }

			using(H5DatasetID dsetID = H5DatasetID.Open(FileId, datasetName, false, true, true, 0))
			{
				return GetChunkSize(dsetID);
			}
		}

		private Int64[] GetChunkSize(H5DatasetID dataset)
		{
			Int64 spaceId = dataset.SpaceId;
			Int64 plistId = dataset.CreatePropertyListId;

			// The chunk array is sized to the dataset's rank, so get_chunk fills one extent per
			// dimension; a 2-D dataset chunked 64 by 16 yields [64, 16].
			int ndims = H5S.get_simple_extent_ndims(spaceId);
			UInt64[] chunk = new UInt64[ndims];
			// If the chunk query fails (a negative return, as for a contiguous dataset), the
			// caller gets an empty array.
			if (H5P.get_chunk(plistId, ndims, chunk) < 0)
			{
				chunk = new UInt64[0];
			}

			return UlongToLong(chunk);
		}

		/// <summary>
		/// Converts element by element so that the public methods return signed Int64 arrays
		/// instead of the UInt64 values HDF5 reports.
		/// </summary>
		private static Int64[] UlongToLong(UInt64[] arr)
		{
			Int64[] outArr = new Int64[arr.Length];
			for(int i = 0; i < arr.Length; i++)
			{
				outArr[i] = (Int64)arr[i];
			}
			return outArr;
		}

		/// <summary>
		/// Lists only the links in groupPath whose targets are groups; the filtering is done by
		/// GetLinkNames on the group wrapper.
		/// </summary>
		public List<string> GetGroupNames(string groupPath)
		{
			return GetLinkNames(groupPath, H5O.type_t.GROUP);
		}

		/// <summary>
		/// Same listing as GetGroupNames, filtered to datasets instead.
		/// </summary>
		public List<string> GetDatasetNames(string groupPath)
		{
			return GetLinkNames(groupPath, H5O.type_t.DATASET);
		}

		/// <summary>
		/// Root skips the existence check, and any other path must exist as a group when safety
		/// checks are on. The group wrapper is disposed before the names are returned.
		/// </summary>
		protected List<string> GetLinkNames(string groupPath, H5O.type_t linkType)
		{
			if ((_log & Log.SafetyChecks) > 0) { EnsureGroupExists(groupPath); }

			using(H5GroupID grp = H5GroupID.Open(FileId, groupPath))
			{
				return grp.GetLinkNames(linkType);
			}
		}

		/// <summary>
		/// The rank comes from the dataset's dataspace: 1 for a vector, 2 for a matrix.
		/// </summary>
		public int GetDatasetNDims(string datasetName)
		{
			if ((_log & Log.SafetyChecks) > 0) { EnsureDatasetExists(datasetName); }

			using(H5DatasetID dsetID = H5DatasetID.Open(FileId, datasetName, false, true, false, 0))
			{
				return H5S.get_simple_extent_ndims(dsetID.SpaceId);
			}
		}

		/// <summary>
		/// A 100×3 dataset yields [100, 3]; the extents come from GetDimensions and are converted
		/// to signed values.
		/// </summary>
		public Int64[] GetDatasetDimensions(string datasetName)
		{
			if ((_log & Log.SafetyChecks) > 0) { EnsureDatasetExists(datasetName); }

			using(H5DatasetID dsetID = H5DatasetID.Open(FileId, datasetName, false, true, false, 0))
			{
				return UlongToLong(GetDimensions(dsetID.SpaceId));
			}
		}

		/// <summary>
		/// Returns the managed type that TypeConvert maps the dataset's datatype to; CheckSubDsets
		/// compares this result with typeof(float), typeof(double) and typeof(int).
		/// </summary>
		public Type GetDatasetType(string datasetName)
		{
			if ((_log & Log.SafetyChecks) > 0) { EnsureDatasetExists(datasetName); }

			using(H5DatasetID dsetID = H5DatasetID.Open(FileId, datasetName, true, false, false, 0))
			{
				return H5DataTypeID.TypeConvert(dsetID, 0);
			}
		}

		#endregion

		#region "Exists" and "Ensure" Methods

		/// <summary>
		/// A missing path gives false instead of throwing, because ObjectOfTypeExists walks the
		/// path before asking for the object's type.
		/// </summary>
		public bool ExistsAsGroup(string absolutePath)
		{
			return ObjectOfTypeExists(absolutePath, H5O.type_t.GROUP);
		}

		public bool ExistsAsDataset(string absolutePath)
		{
			return ObjectOfTypeExists(absolutePath, H5O.type_t.DATASET);
		}

		/// <summary>
		/// The link walk runs first, so H5O.open is reached only for a path whose every link
		/// exists. The attribute is then looked up on the object itself through ".", and an error
		/// result, which is negative, counts as absent.
		/// </summary>
		public bool ExistsAsAttribute(string absolutePath, string attributeName)
		{
			if ((_log & Log.RecordOperation) > 0) { this.LogAttributeOperation<object>(absolutePath, attributeName); }

			if (!ObjectExists(absolutePath)) { return false; }

			Int64 objectID = H5O.open(FileId, absolutePath);
			int retVal = H5A.exists_by_name(objectID, CURRENT_LOCATION, attributeName);
			H5O.close(objectID);

			return retVal > 0;
		}


		/// <summary>
		/// Returns true only when the object at the path exists and its HDF5 type equals the
		/// requested one, so a dataset path asked for as a group gives false.
		/// </summary>
		private bool ObjectOfTypeExists(string absolutePath, H5O.type_t dsetOrGroup)
		{
			if (!ObjectExists(absolutePath)) { return false; }

			H5O.info_t info = new H5O.info_t();
			H5O.get_info_by_name(FileId, absolutePath, ref info);

			if (info.type == dsetOrGroup)
			{
				return true;
			}

			return false;
		}

		/// <summary>
		/// Checks the path one link at a time because H5L.exists on a nested name needs every
		/// intermediate link to exist. "/a/b/c" becomes the tokens a, b, c and checks "a", "a/b",
		/// then "a/b/c", relative to the file's root group. A null or empty path gives false, "/"
		/// leaves no tokens and gives true, and any exception counts as missing.
		/// </summary>
		protected bool ObjectExists(string path)
		{
			if (string.IsNullOrEmpty(path)) return false;

			var tokens = path.Split('/');
			StripEmpty(ref tokens);

			string currentPath = "";

			foreach (string fldr in tokens)
			{
				if (currentPath.Length > 0) currentPath = currentPath + "/";
				currentPath = currentPath + fldr;

				try
				{
					int existsRetVal = H5L.exists(FileId, currentPath);
					if (existsRetVal <= 0) { return false; } //Does not exist
				}
				catch
				{
					return false;
				}
			}

			return true;
		}
		#endregion


		#region Cache Methods

		/// <summary>
		/// Returns the number of bytes in the chunk cache.
		/// </summary>
		/// <returns></returns>
		public int GetCacheSize()
		{
			int mdcNumElements = 0;
			IntPtr numSlots = IntPtr.Zero;
			IntPtr bytesInCache = IntPtr.Zero;
			double preemptionPolicy = 0;
			// Gets the access property list the file was opened with, reads its cache settings,
			// and closes the list. Only the raw-data chunk cache's byte total is returned, cast to
			// int.
			Int64 fapl = H5F.get_access_plist(FileId);
			H5P.get_cache(fapl,
			              ref mdcNumElements,
								  ref numSlots,
								  ref bytesInCache,
								  ref preemptionPolicy);
			H5P.close(fapl);

			return (int)bytesInCache;
		}
		#endregion


		#region ReadAttribute Methods


		/// <summary>
		/// With SafetyChecks on, a missing object throws ObjectNotFoundException and a missing
		/// attribute throws AttributeNotFoundException. callerName is filled with the public
		/// method's name, such as ReadAttribute, and passed on so the message names that method and
		/// not this helper.
		/// </summary>
		private void AttributePreCheck<T>(string objectName, string attributeName, [CallerMemberName]string callerName = "")
		{
			if ((_log & Log.RecordOperation) > 0) { this.LogAttributeOperation<T>(objectName, attributeName, callerName); }
			if ((_log & Log.SafetyChecks) > 0) { EnsureAttributeExists(objectName, attributeName, callerName); }
		}

		/// <summary>
		/// The rank must match exactly: reading a scalar attribute through the 1-D overload throws
		/// IncorrectDimensionException. The element type is tested with TypeMatches&lt;T&gt; on the
		/// attribute's datatype wrapper.
		/// </summary>
		private void AttributeIntegrityCheck<T>(H5AttributeID attr, int nDims, [CallerMemberName]string callerName = "")
		{
			// Ensure same number of dimensions
			if (H5S.get_simple_extent_ndims(attr.SpaceId) != nDims)
			{
				throw new IncorrectDimensionException(attr.ObjectName + "." + attr.AttributeName, nDims, callerName);
			}
			// Ensure type T is the same as in attribute
			if (!attr.DataType.TypeMatches<T>())
			{
				throw new IncorrectTypeException(attr.ObjectName + "." + attr.AttributeName, typeof(T), callerName);
			}
		}


		protected void LogAttributeOperation<T>(string objectName, string attributeName, [CallerMemberName]string callerName = "")
		{
		}

		/// <summary>
		/// Each overload passes H5A.read to the pinning helper as a lambda that captures both ids
		/// and receives the pinned buffer address.
		/// </summary>
		private void H5AReadInternal<T>(Int64 attributeId, Int64 typeId, T[] buffer)
		{
			H5ReadWriteInternal(buffer, ptr => H5A.read(attributeId, typeId, ptr));
		}

		private void H5AReadInternal<T>(Int64 attributeId, Int64 typeId, T[,] buffer)
		{
			H5ReadWriteInternal(buffer, ptr => H5A.read(attributeId, typeId, ptr));
		}

		private void H5AReadInternal<T>(Int64 attributeId, Int64 typeId, T[,,] buffer)
		{
			H5ReadWriteInternal(buffer, ptr => H5A.read(attributeId, typeId, ptr));
		}


		/// <summary>
		/// Whatever value holds on entry is overwritten. For strings, the buffer size is the fixed
		/// byte size of the attribute's datatype; the bytes are decoded as ASCII and zero bytes are
		/// trimmed from both ends, so "abc" stored in 8 bytes yields "abc". Other types are read
		/// into a one-element array, because the pinning helper takes only arrays, and that element
		/// is copied out.
		/// </summary>
		public void ReadAttributeScalar<T>(string objectName, string attributeName, ref T value)
		{
			this.AttributePreCheck<T>(objectName, attributeName);

			using (H5AttributeID attr = H5AttributeID.Open(FileId, objectName, attributeName, true, true))
			{
				this.AttributeIntegrityCheck<T>(attr, 0);
				var attributeId = attr.AttributeId;
				var typeId = attr.DataType.TypeId;

				if (typeof(T) == typeof(string))
				{
					ASCIIEncoding enc = new ASCIIEncoding();
					var data = new byte[(int)H5T.get_size(typeId)];
					H5ReadWriteInternal(data, ptr => H5A.read(attributeId, typeId, ptr));
					value = (T)(object)enc.GetString(data).Trim('\0');
					return;
				}

				T[] values = new T[1];
				H5ReadWriteInternal(values, ptr => H5A.read(attributeId, typeId, ptr));
				value = values[0];
			}
		}

		/// <summary>
		/// EnsureFullSize reshapes values to the attribute's extent, so null may be passed and an
		/// array of the right length is reused. Strings are read into one byte buffer of size[0] ×
		/// strLength: three 8-byte strings need 24 bytes, which ParseString cuts into three slots
		/// of 8.
		/// </summary>
		public void ReadAttribute<T>(string objectName, string attributeName, ref T[] values)
		{
			this.AttributePreCheck<T>(objectName, attributeName);

			using (H5AttributeID attr = H5AttributeID.Open(FileId, objectName, attributeName, true, true))
			{
				this.AttributeIntegrityCheck<T>(attr, 1);
				long attributeId, typeId, spaceID;
				attr.GetNativeIDs(out attributeId, out typeId, out spaceID);

				var size = this.EnsureFullSize(spaceID, ref values);

				if (values.GetType() == typeof(string[]))
				{
					int strLength = (int)H5T.get_size(typeId);
					byte[] allValueBytes = new byte[Convert.ToInt32(size[0]) * strLength];
					H5ReadWriteInternal(allValueBytes, ptr => H5A.read(attributeId, typeId, ptr));

					this.ParseString<T>(size, allValueBytes, strLength, values);
					return;
				}
				H5ReadWriteInternal(values, ptr => H5A.read(attributeId, typeId, ptr));
			}
		}

		/// <summary>
		/// String attributes use a byte buffer with size[0] rows and size[1] × strLength columns,
		/// matching HDF5's row-major layout: a 2×3 attribute of 4-byte strings is read into
		/// byte[2,12].
		/// </summary>
		public void ReadAttribute<T>(string objectName, string attributeName, ref T[,] values)
		{
			this.AttributePreCheck<T>(objectName, attributeName);

			using (H5AttributeID attr = H5AttributeID.Open(FileId, objectName, attributeName, true, true))
			{
				this.AttributeIntegrityCheck<T>(attr, 2);
				long attributeId, typeId, spaceID;
				attr.GetNativeIDs(out attributeId, out typeId, out spaceID);

				var size = this.EnsureFullSize(spaceID, ref values);

				if (values.GetType() == typeof(string[,]))
				{
					int strLength = (int)H5T.get_size(typeId);
					byte[,] allValueBytes = new byte[Convert.ToInt32(size[0]), Convert.ToInt32(size[1]) * strLength];
					H5ReadWriteInternal(allValueBytes, ptr => H5A.read(attributeId, typeId, ptr));

					this.ParseString<T>(size, allValueBytes, strLength, values);
					return;
				}
				H5ReadWriteInternal(values, ptr => H5A.read(attributeId, typeId, ptr));
			}
		}

		/// <summary>
		/// A string element type is rejected at the start, before any HDF5 call or pre-check.
		/// </summary>
		public void ReadAttribute<T>(string objectName, string attributeName, ref T[,,] values)
		{
			if (typeof(string) == typeof(T))
				throw new NotSupportedException("3D string attributes are not supported.");

			this.AttributePreCheck<T>(objectName, attributeName);

			using (H5AttributeID attr = H5AttributeID.Open(FileId, objectName, attributeName, true, true))
			{
				this.AttributeIntegrityCheck<T>(attr, 3);
				long attributeId, typeId, spaceID;
				attr.GetNativeIDs(out attributeId, out typeId, out spaceID);

				var size = this.EnsureFullSize(spaceID, ref values);

				H5ReadWriteInternal(values, ptr => H5A.read(attributeId, typeId, ptr));
			}
		}

		/// <summary>
		/// ExistsAsAttribute runs first, so a missing attribute returns false even with safety
		/// checks off, and value is then left as passed in. Any exception from the read, such as a
		/// rank or type mismatch, also gives false.
		/// </summary>
		public bool TryReadAttributeScalar<T>(string objectName, string attributeName, ref T value)
		{
			try
			{
				if (!ExistsAsAttribute(objectName, attributeName)) { return false; }
				ReadAttributeScalar<T>(objectName, attributeName, ref value);
				return true;
			}
			catch
			{
				return false;
			}
		}
		/// <summary>
		/// Has no separate existence test: a missing attribute, a wrong rank or a wrong type all
		/// end in the catch and give false. values may already have been reallocated before such a
		/// failure.
		/// </summary>
		public bool TryReadAttribute<T>(string objectName, string attributeName, ref T[] values)
		{
			try
			{
				ReadAttribute<T>(objectName, attributeName, ref values);
				return true;
			}
			catch
			{
				return false;
			}
		}
		public bool TryReadAttribute<T>(string objectName, string attributeName, ref T[,] values)
		{
			try
			{
				ReadAttribute<T>(objectName, attributeName, ref values);
				return true;
			}
			catch
			{
				return false;
			}
		}
		public bool TryReadAttribute<T>(string objectName, string attributeName, ref T[,,] values)
		{
			try
			{
				ReadAttribute<T>(objectName, attributeName, ref values);
				return true;
			}
			catch
			{
				return false;
			}
		}

		/// <summary>
		/// NaN as the default lets a caller tell a missing or unreadable attribute apart from a
		/// stored 0.0.
		/// </summary>
		public float TryReadSingleAttributeScalar(string setOrGroupName, string attributeName,
				float defaultValue = float.NaN)
		{
			float value = 0.0f;
			if (TryReadAttributeScalar(setOrGroupName, attributeName, ref value))
			{
				return value;
			}
			return defaultValue;
		}

		/// <summary>
		/// Any failure, including a missing attribute or a non-string type, returns defaultValue,
		/// which is "" unless given.
		/// </summary>
		public string TryReadStringAttributeScalar(string setOrGroupName, string attributeName,
				string defaultValue = "")
		{
			string value = "";
			if (TryReadAttributeScalar(setOrGroupName, attributeName, ref value))
			{
				return value;
			}
			return defaultValue;
		}

		/// <summary>
		/// A missing object gives an empty dictionary and no exception. Attributes whose type maps
		/// to null are stored with a null value. Dispatch is by rank (0 to 3) and element type:
		/// byte, short, int, float, double and string are read, and other element types or higher
		/// ranks are left out of the result. A 3-D string attribute reaches the 3-D overload, whose
		/// NotSupportedException leaves this method.
		/// </summary>
		public Dictionary<string, object> ReadAllAttributes(string dsetOrGroupname)
		{
			Dictionary<string, object> attributes = new Dictionary<string, object>();

			if (!ObjectExists(dsetOrGroupname))
			{
				return attributes;
			}

			foreach(var attr in GetAttributeNamesAndTypes(dsetOrGroupname))
			{
				var attrName = attr.Item1;
				var attrType = attr.Item2;
				if (attrType == null)
				{
					attributes.Add(attrName, null);
					continue;
				}

				int nDims = 0;
				if(attrType.IsArray)
				{
					nDims = attrType.GetArrayRank();
					attrType = attrType.GetElementType();
				}
				
				if(nDims == 0)
				{
					if(attrType == typeof(byte))
					{
						byte value = 0;
						ReadAttributeScalar(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(short))
					{
						short value = 0;
						ReadAttributeScalar(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(int))
					{
						int value = 0;
						ReadAttributeScalar(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(float))
					{
						float value = 0;
						ReadAttributeScalar(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(double))
					{
						double value = 0;
						ReadAttributeScalar(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(string))
					{
						string value = "";
						ReadAttributeScalar(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
				}
				else if(nDims == 1)
				{
					if(attrType == typeof(byte))
					{
						byte[] value = null;
						ReadAttribute<byte>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(short))
					{
						short[] value = null;
						ReadAttribute<short>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(int))
					{
						int[] value = null;
						ReadAttribute<int>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(float))
					{
						float[] value = null;
						ReadAttribute<float>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(double))
					{
						double[] value = null;
						ReadAttribute<double>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(string))
					{
						string[] value = null;
						ReadAttribute<string>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
				}
				else if(nDims == 2)
				{
					if(attrType == typeof(byte))
					{
						byte[,] value = null;
						ReadAttribute<byte>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(short))
					{
						short[,] value = null;
						ReadAttribute<short>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(int))
					{
						int[,] value = null;
						ReadAttribute<int>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(float))
					{
						float[,] value = null;
						ReadAttribute<float>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(double))
					{
						double[,] value = null;
						ReadAttribute<double>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(string))
					{
						string[,] value = null;
						ReadAttribute<string>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
				}
				else if(nDims == 3)
				{
					if(attrType == typeof(byte))
					{
						byte[,,] value = null;
						ReadAttribute<byte>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(short))
					{
						short[,,] value = null;
						ReadAttribute<short>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(int))
					{
						int[,,] value = null;
						ReadAttribute<int>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(float))
					{
						float[,,] value = null;
						ReadAttribute<float>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(double))
					{
						double[,,] value = null;
						ReadAttribute<double>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
					else if(attrType == typeof(string))
					{
						string[,,] value = null;
						ReadAttribute<string>(dsetOrGroupname, attrName, ref value);
						attributes.Add(attrName, value);
					}
				}
			}
			return attributes;
		}
		#endregion // ReadAttribute Methods

		#region ReadDataset Methods

		/// <summary>
		/// With SafetyChecks on, a path that is missing or is not a dataset, such as a group,
		/// throws ObjectNotFoundException naming the public method that called this.
		/// </summary>
		protected void DatasetPreCheck<T>(string datasetName, [CallerMemberName]string callerName = "")
		{
			if ((_log & Log.RecordOperation) > 0) { this.LogDatasetOperation<T>(datasetName, callerName); }
			if ((_log & Log.SafetyChecks) > 0 && !ExistsAsDataset(datasetName))
			{
				throw new ObjectNotFoundException(datasetName, callerName);
			}

		}

		/// <summary>
		/// The rank must match exactly and the element type is tested against the dataset's
		/// datatype id; either mismatch throws before any buffer is allocated.
		/// </summary>
		private void DatasetIntegrityCheck<T>(H5DatasetID dset, int nDims, [CallerMemberName]string callerName = "")
		{
			// Ensure same number of dimensions
			if (H5S.get_simple_extent_ndims(dset.SpaceId) != nDims)
			{
				throw new IncorrectDimensionException(dset.DatasetName, nDims, callerName);
			}
			// Ensure type T is the same as in the dataset
			if (!H5DataTypeID.TypeMatch<T>(dset.DataType.TypeId))
			{
				throw new IncorrectTypeException(dset.DatasetName, typeof(T), callerName);
			}
		}

		private void LogDatasetOperation<T>(string objectName, [CallerMemberName]string callerName = "")
		{
		}

		/// <summary>
		/// Whole-dataset reads pass H5S.ALL for both memory and file space, so the buffer must hold
		/// every element of the dataset in row-major order.
		/// </summary>
		private void H5DReadInternal<T>(Int64 datasetId, Int64 typeId, T[] buffer)
		{
			H5ReadWriteInternal(buffer, ptr => H5D.read(datasetId, typeId, H5S.ALL, H5S.ALL, H5P.DEFAULT, ptr));
		}

		private void H5DReadInternal<T>(Int64 datasetId, Int64 typeId, T[,] buffer)
		{
			H5ReadWriteInternal(buffer, ptr => H5D.read(datasetId, typeId, H5S.ALL, H5S.ALL, H5P.DEFAULT, ptr));
		}

		private void H5DReadInternal<T>(Int64 datasetId, Int64 typeId, T[,,] buffer)
		{
			H5ReadWriteInternal(buffer, ptr => H5D.read(datasetId, typeId, H5S.ALL, H5S.ALL, H5P.DEFAULT, ptr));
		}

		/// <summary>
		/// H5D.read takes the memory dataspace before the file dataspace, so the hyperslab
		/// wrapper's space goes in as memory space and the dataset's space as file space. The
		/// buffer must hold exactly as many elements as the selection holds.
		/// </summary>
		private void H5DReadInternal<T>(Int64 datasetId, Int64 typeId, Int64 spaceId, Int64 hyperslabSpaceId, T[] buffer)
		{
			H5ReadWriteInternal(buffer, ptr => H5D.read(datasetId, typeId, hyperslabSpaceId, spaceId, H5P.DEFAULT, ptr));
		}

		private void H5DReadInternal<T>(Int64 datasetId, Int64 typeId, Int64 spaceId, Int64 hyperslabSpaceId, T[,] buffer)
		{
			H5ReadWriteInternal(buffer, ptr => H5D.read(datasetId, typeId, hyperslabSpaceId, spaceId, H5P.DEFAULT, ptr));
		}

		private void H5DReadInternal<T>(Int64 datasetId, Int64 typeId, Int64 spaceId, Int64 hyperslabSpaceId, T[,,] buffer)
		{
			H5ReadWriteInternal(buffer, ptr => H5D.read(datasetId, typeId, hyperslabSpaceId, spaceId, H5P.DEFAULT, ptr));
		}

		/// <summary>
		/// values is resized to the full extent before the read. An empty dataset returns with a
		/// zero-length array and no read; this also keeps an empty buffer out of the pinning
		/// helper, where fixed on a zero-length array gives a null pointer.
		/// </summary>
		public void ReadDataset<T>(string datasetName, ref T[] values)
		{
			this.DatasetPreCheck<T>(datasetName);

			using (H5DatasetID dset = H5DatasetID.Open(FileId, datasetName, true, true, false, 0))
			{
				this.DatasetIntegrityCheck<T>(dset, 1);
				long datasetId, typeId, spaceId;
				dset.GetNativeIDs(out datasetId, out typeId, out spaceId);

				var size = this.EnsureFullSize(spaceId, ref values);
				if (values.Length == 0) return;

				// Fixed-length strings are read as size[0] × strLength bytes and then split into
				// slots of strLength.
				if (typeof(T) == typeof(string))
				{
					int strLength = (int)H5T.get_size(typeId);
					byte[] allValueBytes = new byte[Convert.ToInt32(size[0]) * strLength];
					H5DReadInternal(datasetId, typeId, allValueBytes);
					this.ParseString<T>(size, allValueBytes, strLength, values);
					return;
				}
				H5DReadInternal(datasetId, typeId, values);
			}
		}

		public void ReadDataset<T>(string datasetName, ref T[,] values)
		{
			this.DatasetPreCheck<T>(datasetName);

			using(H5DatasetID dset = H5DatasetID.Open(FileId, datasetName, true, true, false, 0))
			{
				this.DatasetIntegrityCheck<T>(dset, 2);
				long datasetId, typeId, spaceId;
				dset.GetNativeIDs(out datasetId, out typeId, out spaceId);

				var size = this.EnsureFullSize(spaceId, ref values);
				if (values.Length == 0) return;

				// Strings use a byte buffer whose second dimension is the column count times the
				// string length, so each string sits in strLength consecutive bytes of its row.
				if (values.GetType() == typeof(string[,]))
				{
					int strLength = (int)H5T.get_size(typeId);
					byte[,] allValueBytes =
							new byte[Convert.ToInt32(size[0]), Convert.ToInt32(size[1]) * strLength];
					H5DReadInternal(datasetId, typeId, allValueBytes);
					this.ParseString<T>(size, allValueBytes, strLength, values);
					return;
				}
				H5DReadInternal(datasetId, typeId, values);
			}
		}

		public void ReadDataset<T>(string datasetName, ref T[,,] values)
		{
			this.DatasetPreCheck<T>(datasetName);

			using(H5DatasetID dset = H5DatasetID.Open(FileId, datasetName, true, true, false, 0))
			{
				this.DatasetIntegrityCheck<T>(dset, 3);
				long datasetId, typeId, spaceId;
				dset.GetNativeIDs(out datasetId, out typeId, out spaceId);

				var size = this.EnsureFullSize(spaceId, ref values);
				if(values.Length == 0) return;

				if(values.GetType() == typeof(string[,,]))
				{
					int strLength = (int)H5T.get_size(typeId);
					// Only the last dimension is multiplied by strLength: a 2×3×4 dataset of
					// 5-byte strings is read into byte[2,3,20].
					byte[,,] allValueBytes =
							new byte[Convert.ToInt32(size[0]),
						           Convert.ToInt32(size[1]),
						           Convert.ToInt32(size[2]) * strLength];
					H5DReadInternal(datasetId, typeId, allValueBytes);
					this.ParseString<T>(size, allValueBytes, strLength, values);
					return;
				}
				H5DReadInternal(datasetId, typeId, values);
			}
		}

		/// <summary>
		/// Selects whole rows across the full width: startRow 5 and numRows 2 on a 100×3 dataset
		/// give dims [2, 3] and offset [5, 0].
		/// </summary>
		private void GetHyperslabRowDims(int startRow, int numRows,
			ulong[] size,
			out ulong[] hyperslabDims, out ulong[] offset)
		{
			GetHyperslab2DDims(startRow, numRows, 0, (int)size[1], out hyperslabDims, out offset);
		}

		/// <summary>
		/// Selects whole columns across the full height: startCol 1 and numCols 2 on a 100×3
		/// dataset give dims [100, 2] and offset [0, 1].
		/// </summary>
		private void GetHyperslabColDims(int startCol, int numCols, ulong[] size,
			out ulong[] hyperslabDims, out ulong[] offset)
		{
			GetHyperslab2DDims(0, (int)size[0], startCol, numCols, out hyperslabDims, out offset);
		}

		/// <summary>
		/// Both arrays list the row dimension first, matching HDF5's dimension order for a 2-D
		/// dataspace.
		/// </summary>
		private void GetHyperslab2DDims(int startRow, int numRows,
			int startCol, int numCols,
			out ulong[] hyperslabDims, out ulong[] offset)
		{
			hyperslabDims = new ulong[2];
			hyperslabDims[0] = (ulong)numRows;
			hyperslabDims[1] = (ulong)numCols;

			offset = new ulong[2];
			offset[0] = (ulong)startRow;
			offset[1] = (ulong)startCol;
		}

		/// <summary>
		/// A 1-D selection: startElement 10 and numElements 3 give dims [3] and offset [10], that
		/// is elements 10 to 12.
		/// </summary>
		private void GetHyperslab1DDims(int startElement, int numElements,
			out ulong[] hyperslabDims, out ulong[] offset)
		{
			hyperslabDims = new ulong[1];
			hyperslabDims[0] = (ulong)numElements;

			offset = new ulong[1];
			offset[0] = (ulong)startElement;
		}

		/// <summary>
		/// The starts must lie inside the extent and the counts must fit in what remains. With 10
		/// rows, startRow 8 and numRows 3 fail because 3 &gt; 10 − 8 = 2. Row readers pass startCol
		/// 0 and the full width, so their column tests pass unless the dataset has no columns,
		/// where numCols 0 throws.
		/// </summary>
		private void RowColArgCheck(int startRow, int numRows, int startCol, int numCols, UInt64[] size,
				string datasetName, [CallerMemberName]string callerName = "")
		{
			if (startRow < 0)
				throw new ArgumentException(
					"ERROR: Must have a non-negative starting row for reading dataset: " + datasetName + " in " + callerName);
			if (numRows <= 0)
				throw new ArgumentException(
					"ERROR: Must have a positive row count for reading dataset: " + datasetName + " in " + callerName);
			if (startCol < 0)
				throw new ArgumentException(
					"ERROR: Must have a non-negative starting column for reading dataset: " + datasetName + " in " + callerName);
			if (numCols <= 0)
				throw new ArgumentException(
					"ERROR: Must have a positive column count for reading dataset: " + datasetName + " in " + callerName);

			if (startRow >= (int)size[0])
				throw new ArgumentException("Start row is beyond extent of dataset: " + datasetName + " in " + callerName);
			if (numRows > ((int)size[0] - startRow))
				throw new ArgumentException("Start row + number of rows goes beyond extent of dataset: " + datasetName + " in " + callerName);
			if (startCol >= (int)size[1])
				throw new ArgumentException("Start column is beyond extent of dataset: " + datasetName + " in " + callerName);
			if (numCols > ((int)size[1] - startCol))
				throw new ArgumentException("Start column + number of columns goes beyond extent of dataset: " + datasetName + " in " + callerName);
		}

		/// <summary>
		/// With 5 elements, startElement 4 and numElements 2 fail because 2 &gt; 5 − 4 = 1;
		/// startElement 5 fails the extent test first.
		/// </summary>
		private void ElementArgCheck(int startElement, int numElements, UInt64[] size,
			string datasetName, [CallerMemberName]string callerName = "")
		{
			if (startElement < 0)
				throw new ArgumentException(
					"ERROR: Must have a non-negative starting element for reading dataset: " + datasetName + " in " + callerName);
			if (numElements <= 0)
				throw new ArgumentException(
					"ERROR: Must have a positive element count for reading dataset: " + datasetName + " in " + callerName);

			if (startElement >= (int)size[0])
				throw new ArgumentException("Start element is beyond extent of dataset: " + datasetName + " in " + callerName);
			if (numElements > ((int)size[0] - startElement))
				throw new ArgumentException("Start element + number of elements goes beyond extent of dataset: " + datasetName + " in " + callerName);
		}


		#region ReadRows

		/// <summary>
		/// Reads one row, so values ends up 1 × width.
		/// </summary>
		public void ReadRows<T>(string dsetName, int row, ref T[,] values)
		{
			this.ReadRows<T>(dsetName, row, 1, ref values);
		}

		/// <summary>
		/// Reads the specified rows from the dataset into values.
		/// </summary>
		/// <typeparam name="T"><see cref="decimal"/></typeparam>
		/// <param name="datasetName">Dataset to read from.</param>
		/// <param name="startRow">Starting index for the read.</param>
		/// <param name="numRows">Number of rows to read.</param>
		/// <param name="values">Destination array.</param>
		public void ReadRows<T>(string datasetName, int startRow, int numRows, ref T[,] values)
		{
			// String rows go to ReadStringRows by casting through object, because the numeric path
			// cannot pin a string array. That method runs its own pre-check, so returning here
			// skips nothing.
			if (typeof(T) == typeof(string))
			{
				string[,] stringArr = (string[,])(object)values;
				ReadStringRows(datasetName, startRow, numRows, ref stringArr);
				values = (T[,])(object)stringArr;
				return;
			}


			this.DatasetPreCheck<T>(datasetName);

			using(H5DatasetID openedDataset = H5DatasetID.Open(FileId, datasetName, true, true, false, 0))
			{
				this.DatasetIntegrityCheck<T>(openedDataset, 2);
				long dsetId, typeId, spaceId;
				openedDataset.GetNativeIDs(out dsetId, out typeId, out spaceId);

				// The full extent is needed so the row selection spans every column and the bounds
				// check can compare against the height.
				UInt64[] size = GetDimensions(spaceId);
				if ((_log & Log.SafetyChecks) > 0)
				{
					RowColArgCheck(startRow, numRows, 0, (int)size[1], size, datasetName);
				}

				ulong[] hyperslabDims;
				ulong[] offset;
				GetHyperslabRowDims(startRow, numRows, size, out hyperslabDims, out offset);
				// Sizes values to numRows × width and reuses the caller's array when it already
				// has that shape.
				this.RedimIfNecessary(ref values, hyperslabDims);

				using (H5HyperslabID hyperslab = H5HyperslabID.Open(spaceId, hyperslabDims, offset))
				{
					H5DReadInternal(dsetId, typeId, spaceId, hyperslab.SpaceId, values);
				}
			}
		}

		/// <summary>
		/// Runs the dataset pre-check, using object as the type for logging only, then opens the
		/// dataset with the given chunk cache size and hands the open id to the caller, who must
		/// dispose it. It pairs with the ReadRows overload that takes an H5DatasetID, so many row
		/// reads can reuse one open dataset.
		/// </summary>
		public H5DatasetID PrepareOpenDatasetForReading(string datasetName, int cacheSizeInBytes = 0)
		{
			this.DatasetPreCheck<object>(datasetName);

			return H5DatasetID.Open(FileId, datasetName, true, true, false, cacheSizeInBytes);
		}

		/// <summary>
		/// No existence check is made, since the dataset is already open; the rank and type check
		/// runs on every call. Strings throw NotSupportedException here, unlike in the path-based
		/// overload.
		/// </summary>
		public void ReadRows<T>(H5DatasetID dataset, int startRow, int numRows, ref T[,] values)
		{
			if (typeof(T) == typeof(string))
			{
				throw new NotSupportedException();
			}

			this.DatasetIntegrityCheck<T>(dataset, 2);
			long datasetId, typeId, spaceId;
			dataset.GetNativeIDs(out datasetId, out typeId, out spaceId);

			UInt64[] size = GetDimensions(spaceId);
			if ((_log & Log.SafetyChecks) > 0)
			{
				RowColArgCheck(startRow, numRows, 0, (int)size[1], size, dataset.DatasetName);
			}

			ulong[] hyperslabDims;
			ulong[] offset;
			GetHyperslabRowDims(startRow, numRows, size, out hyperslabDims, out offset);
			this.RedimIfNecessary(ref values, hyperslabDims);

			using (H5HyperslabID hyperslab = H5HyperslabID.Open(spaceId, hyperslabDims, offset))
			{
				H5DReadInternal(datasetId, typeId, spaceId, hyperslab.SpaceId, values);
			}
		}

		/// <summary>
		/// Reads several rows of data from the specified dataset.
		/// </summary>
		/// <param name="datasetName">Dataset to read from.</param>
		/// <param name="startRows">Starting indices of rows to read.</param>
		/// <param name="values">Returned values for read.  Will be of size numRows x #columns.</param>
		public void ReadRows<T>(string datasetName, IList<int> startRows, ref T[,] values)
		{
			// Gives every start a count of 1: startRows [0, 3, 12] reads rows 0, 3 and 12 into a 3
			// × width result.
			this.ReadRows(datasetName, startRows, Enumerable.Repeat(1, startRows.Count).ToList(), ref values);
		}

		/// <summary>
		/// Reads several rows of data from the specified dataset.
		/// 
		/// <code>
		/// 
		/// [results]   = File.ReadRows&lt;double&gt;("myData", startRows:[0, 3, 12], numRows:[2, 4, 1]);
		/// [results]   = File.ReadRows&lt;double&gt;("myData", startRows:[4], numRows:[4]);
		/// 
		/// </code>
		/// 
		/// </summary>
		/// <param name="datasetName">Dataset to read from.</param>
		/// <param name="startRows">Starting indices of rows to read.</param>
		/// <param name="numRows">The number of rows to read for each starting row in startRows.  Must be
		/// equal in size to startRows</param>
		/// <param name="values">Returned values for read.  Will be of size sum(numRows) x #columns.
		/// 
		/// Calling:
		/// 
		/// <code>
		/// 
		/// [ready]     = File.ReadRows&lt;double&gt;("myData", startRows:[0, 3, 12], numRows:[2, 4, 1]);
		/// 
		/// </code>
		/// 
		/// Will cause 2 rows (0-1) to be read followed by 4 rows (3-6), followed by 1 row (12) read
		/// for the dataset "myData".  results will be 7 rows x #columns.  You can use different numbers
		/// of rows for each interval.  The rows will be read and written into results in the exact order
		/// that the starting rows and row counts appear, so the output order is important.
		/// </param>
		public void ReadRows<T>(string datasetName, IList<int> startRows, IList<int> numRows, ref T[,] values)
		{
			// Null or unequal lists throw before any file access. With safety checks on, each
			// start and count pair is checked on its own against the extent.
			if (startRows == null || numRows == null || startRows.Count != numRows.Count)
				throw new ArgumentException("StartRows/NumRows are invalid.");

			this.DatasetPreCheck<T>(datasetName);

			using(H5DatasetID openedDataset = H5DatasetID.Open(FileId, datasetName, true, true, false, 0))
			{
				this.DatasetIntegrityCheck<T>(openedDataset, 2);
				long dsetId, typeId, spaceId;
				openedDataset.GetNativeIDs(out dsetId, out typeId, out spaceId);
				
				UInt64[] size = GetDimensions(spaceId);

				if ((_log & Log.SafetyChecks) > 0)
				{
					for (int row = 0; row < startRows.Count; row++)
					{
						int startRow = startRows[row];
						int nRows = numRows[row];
						RowColArgCheck(startRow, nRows, 0, (int)size[1], size, datasetName);
					}
				}

				// The combined row selection and the shape of the result come from
				// CreateComplexRows; values is sized from the wrapper's Dimensions and not
				// computed here.
				using (H5HyperslabID hyperslab = H5HyperslabID.CreateComplexRows(startRows, numRows, size, spaceId))
				{
					this.RedimIfNecessary<T>(ref values, hyperslab.Dimensions);
					H5DReadInternal(dsetId, typeId, spaceId, hyperslab.SpaceId, values);
				}
			}
		}

		/// <summary>
		/// Reads one row into a 1-D array as long as the width. A 100×3 dataset at row 7 selects
		/// dims [1, 3] at offset [7, 0], and values gets length 3; the element counts match even
		/// though the ranks differ.
		/// </summary>
		public void ReadRow<T>(string datasetName, int row, ref T[] values)
		{
			if (typeof(T) == typeof(string))
			{
				string[] stringArr = (string[])(object)values;
				ReadStringRow(datasetName, row, ref stringArr);
				values = (T[])(object)stringArr;
				return;
			}


			this.DatasetPreCheck<T>(datasetName);

			using(H5DatasetID openedDataset = H5DatasetID.Open(FileId, datasetName, true, true, false, 0))
			{
				this.DatasetIntegrityCheck<T>(openedDataset, 2);
				long dsetId = openedDataset.DatasetId;
				long typeId = openedDataset.DataType.TypeId;
				Int64 spaceId = openedDataset.SpaceId;

				UInt64[] size = GetDimensions(spaceId);
				if ((_log & Log.SafetyChecks) > 0)
				{
					RowColArgCheck(row, 1, 0, (int)size[1], size, datasetName);
				}

				ulong[] hyperslabDims;
				ulong[] offset;
				GetHyperslabRowDims(row, 1, size, out hyperslabDims, out offset);
				ulong[] outputResultDims = new ulong[1];
				outputResultDims[0] = hyperslabDims[1];

				this.RedimIfNecessary(ref values, outputResultDims);

				using (H5HyperslabID hyperslab = H5HyperslabID.Open(spaceId, hyperslabDims, offset))
				{
					H5DReadInternal(dsetId, typeId, spaceId, hyperslab.SpaceId, values);
				}
			}
		}

		/// <summary>
		/// The byte buffer has numRows rows and width × strLength columns. Only the selected block
		/// is parsed, using hyperslabDims rather than the dataset's full size.
		/// </summary>
		public void ReadStringRows(string datasetName, int startRow, int numRows, ref string[,] values)
		{
			this.DatasetPreCheck<string>(datasetName);

			using(H5DatasetID dataset = H5DatasetID.Open(FileId, datasetName, true, true, false, 0))
			{
				this.DatasetIntegrityCheck<string>(dataset, 2);

				UInt64[] size = GetDimensions(dataset.SpaceId);
				if ((_log & Log.SafetyChecks) > 0)
				{
					RowColArgCheck(startRow, numRows, 0, (int)size[1], size, datasetName);
				}

				ulong[] hyperslabDims;
				ulong[] offset;
				GetHyperslabRowDims(startRow, numRows, size, out hyperslabDims, out offset);
				this.RedimIfNecessary<string>(ref values, hyperslabDims);

				byte[,] allByteStrings = null;
				int strLength = (int)H5T.get_size(dataset.DataType.TypeId);

				using (H5HyperslabID hyperslab = H5HyperslabID.Open(dataset.SpaceId, hyperslabDims, offset))
				{
					allByteStrings = new byte[Convert.ToInt32(hyperslabDims[0]),
					                          Convert.ToInt32(hyperslabDims[1]) * strLength];
					H5DReadInternal(dataset.DatasetId, dataset.DataType.TypeId, dataset.SpaceId, hyperslab.SpaceId, allByteStrings);
				}

				this.ParseString(hyperslabDims, allByteStrings, strLength, values);
			}
		}

		/// <summary>
		/// Same as ReadStringRows for a single row, but into a 1-D array: the bytes for width
		/// strings are read and then split into width slots.
		/// </summary>
		public void ReadStringRow(string datasetName, int row, ref string[] values)
		{
			this.DatasetPreCheck<string>(datasetName);

			using(H5DatasetID dataset = H5DatasetID.Open(FileId, datasetName, true, true, false, 0))
			{
				this.DatasetIntegrityCheck<string>(dataset, 2);

				UInt64[] size = GetDimensions(dataset.SpaceId);
				if ((_log & Log.SafetyChecks) > 0)
				{
					RowColArgCheck(row, 1, 0, (int)size[1], size, datasetName);
				}

				ulong[] hyperslabDims;
				ulong[] offset;
				GetHyperslabRowDims(row, 1, size, out hyperslabDims, out offset);
				ulong[] outputResultDims = new ulong[1];
				outputResultDims[0] = hyperslabDims[1];
				this.RedimIfNecessary<string>(ref values, outputResultDims);

				byte[] allByteStrings = null;
				int strLength = (int)H5T.get_size(dataset.DataType.TypeId);
				using (H5HyperslabID hyperslab = H5HyperslabID.Open(dataset.SpaceId, hyperslabDims, offset))
				{
					allByteStrings = new byte[Convert.ToInt32(hyperslabDims[1]) * strLength];

					H5DReadInternal(dataset.DatasetId, dataset.DataType.TypeId, dataset.SpaceId, hyperslab.SpaceId, allByteStrings);
				}
				this.ParseString(outputResultDims, allByteStrings, strLength, values);
			}
		}
		#endregion

		#region ReadCols
		/// <summary>
		/// A single column: values ends up rows × 1.
		/// </summary>
		public void ReadColumns<T>(string datasetName, int startCol, ref T[,] values)
		{
			this.ReadColumns<T>(datasetName, startCol, 1, ref values);
		}

		/// <summary>
		/// Has no string branch, so only element types the 2-D pinning helper accepts can be read
		/// here.
		/// </summary>
		public void ReadColumns<T>(string datasetName, int startCol, int numCols, ref T[,] values)
		{
			this.DatasetPreCheck<T>(datasetName);

			using(H5DatasetID openedDataset = H5DatasetID.Open(FileId, datasetName, true, true, false, 0))
			{
				this.DatasetIntegrityCheck<T>(openedDataset, 2);
				Int64 dsetId, typeId, spaceId;
				openedDataset.GetNativeIDs(out dsetId, out typeId, out spaceId);

				UInt64[] size = GetDimensions(spaceId);
				if ((_log & Log.SafetyChecks) > 0)
				{
					// The row arguments cover the full height and pass trivially; only startCol
					// and numCols can fail.
					RowColArgCheck(0, (int)size[0], startCol, numCols, size, datasetName);
				}
				ulong[] hyperslabDims;
				ulong[] offset;
				GetHyperslabColDims(startCol, numCols, size, out hyperslabDims, out offset);

				this.RedimIfNecessary(ref values, hyperslabDims);

				using (H5HyperslabID hyperslab = H5HyperslabID.Open(spaceId, hyperslabDims, offset))
				{
					H5DReadInternal(dsetId, typeId, spaceId, hyperslab.SpaceId, values);
				}
			}
		}

		/// <summary>
		/// Reads several columns of data from the specified dataset.
		/// </summary>
		/// <param name="dsetName">Dataset to read from.</param>
		/// <param name="startColumns">Starting indices of columns to read.</param>
		/// <param name="values">Returned values for read.  Will be of size #rows x numColumns.</param>
		public void ReadColumns<T>(string dsetName, List<int> startColumns, ref T[,] values)
		{
			// Builds one count of 1 per start: startColumns [2, 5] reads columns 2 and 5 into a
			// rows × 2 result. Copying the Capacity only pre-sizes the list.
			List<int> numColumns = new List<int>();
			numColumns.Capacity = startColumns.Capacity;
			for (int i = 1; i <= startColumns.Count; i++)
			{
				numColumns.Add(1);
			}

			this.ReadColumns(dsetName, startColumns, numColumns, ref values);
		}

		public void ReadColumns<T>(string datasetName, List<int> startColumns, List<int> numColumns, ref T[,] values)
		{
			// Same contract as the multi-row reader: null or unequal lists throw before the
			// dataset is opened, and each column interval is range-checked on its own.
			if (startColumns == null || numColumns == null || startColumns.Count != numColumns.Count)
				throw new ArgumentException("StartColumns/NumColumns are invalid.");

			this.DatasetPreCheck<T>(datasetName);

			using(H5DatasetID openedDataset = H5DatasetID.Open(FileId, datasetName, true, true, false, 0))
			{
				this.DatasetIntegrityCheck<T>(openedDataset, 2);
				long dsetId, typeId, spaceId;
				openedDataset.GetNativeIDs(out dsetId, out typeId, out spaceId);
				
				UInt64[] size = GetDimensions(spaceId);

				if ((_log & Log.SafetyChecks) > 0)
				{
					for (int i = 0; i < startColumns.Count; i++)
					{
						int startCol = startColumns[i];
						int nCols = numColumns[i];
						RowColArgCheck(0, (int)size[0], startCol, nCols, size, datasetName);
					}
				}

				// The combined column selection and the result's shape both come from
				// CreateComplexColumns.
				using (H5HyperslabID hyperslab = H5HyperslabID.CreateComplexColumns(startColumns, numColumns, size, spaceId))
				{
					this.RedimIfNecessary(ref values, hyperslab.Dimensions);
					H5DReadInternal(dsetId, typeId, spaceId, hyperslab.SpaceId, values);
				}
			}
		}

		#endregion

		#region ReadElements

		/// <summary>
		/// Reads the elements from startElement to startElement + numElements - 1 from a 
		/// one-dimensional (vector) dataset named datasetName into values.
		/// 
		/// <para><code>
		/// long[] values = File.ReadElements&lt;long&gt;("myTimes", startElement:10, numElements:3);
		/// </code></para>
		/// 
		/// <para>... will cause the elements 10, 11, and 12 to be returned in values: values[0] corresponds
		/// with element 10 in the HDF5 file.</para>
		/// </summary>
		/// <param name="datasetName">Reference to a one-dimensional (vector) dataset in the HDF5 file.</param>
		/// <param name="startElement">Starting element index for the read.</param>
		/// <param name="numElements">Number of elements to read.</param>
		/// <param name="values">Read elements are copied to this return value.</param>
		public void ReadElements<T>(string datasetName, int startElement, int numElements, ref T[] values)
		{
			if (typeof(T) == typeof(string))
			{
				// String elements go to ReadStringElements by casting through object, for the same
				// pinning reason as in ReadRows.
				string[] stringArr = (string[])(object)values;
				ReadStringElements(datasetName, startElement, numElements, ref stringArr);
				values = (T[])(object)stringArr;
				return;
			}

			this.DatasetPreCheck<T>(datasetName);

			using(H5DatasetID openedDataset = H5DatasetID.Open(FileId, datasetName, true, true, false, 0))
			{
				this.DatasetIntegrityCheck<T>(openedDataset, 1);
				Int64 dsetId, typeId, spaceId;
				openedDataset.GetNativeIDs(out dsetId, out typeId, out spaceId);

				UInt64[] size = GetDimensions(openedDataset.SpaceId);
				if ((_log & Log.SafetyChecks) > 0)
				{
					ElementArgCheck(startElement, numElements, size, datasetName);
				}

				ulong[] hyperslabDims;
				ulong[] offset;
				// numElements elements from startElement; values is resized to numElements and
				// reused when it already has that length.
				GetHyperslab1DDims(startElement, numElements, out hyperslabDims, out offset);
				this.RedimIfNecessary<T>(ref values, hyperslabDims);

				using (H5HyperslabID hyperslab = H5HyperslabID.Open(spaceId, hyperslabDims, offset))
				{
					H5DReadInternal(dsetId, typeId, spaceId, hyperslab.SpaceId, values);
				}
			}
		}

		/// <summary>
		/// The element count for both the byte buffer and the parse comes from hyperslabDims, so
		/// only the requested strings are decoded.
		/// </summary>
		public void ReadStringElements(string datasetName, int startElement, int numElements, ref string[] values)
		{
			this.DatasetPreCheck<string>(datasetName);

			using(H5DatasetID dataset = H5DatasetID.Open(FileId, datasetName, true, true, false, 0))
			{
				this.DatasetIntegrityCheck<string>(dataset, 1);

				UInt64[] size = GetDimensions(dataset.SpaceId);
				if ((_log & Log.SafetyChecks) > 0)
				{
					ElementArgCheck(startElement, numElements, size, datasetName);
				}

				ulong[] hyperslabDims;
				ulong[] offset;
				GetHyperslab1DDims(startElement, numElements, out hyperslabDims, out offset);
				this.RedimIfNecessary<string>(ref values, hyperslabDims);

				using (H5HyperslabID hyperslab = H5HyperslabID.Open(dataset.SpaceId, hyperslabDims, offset))
				{
					int strLength = (int)H5T.get_size(dataset.DataType.TypeId);
					byte[] allValueBytes = new byte[Convert.ToInt32(hyperslabDims[0]) * strLength];
					H5DReadInternal(dataset.DatasetId, dataset.DataType.TypeId,
						dataset.SpaceId, hyperslab.SpaceId, allValueBytes);

					this.ParseString(hyperslabDims, allValueBytes, strLength, values);
				}
			}
		}

		/// <summary>
		/// Reads the compound dataset named datasetName.  Each field of the compound type is
		/// returned as an array holding that field's value for every record.
		/// </summary>
		/// <param name="datasetName"></param>
		/// <returns>Compound of data</returns>
		public Dictionary<CompoundFieldDefinition, Array> ReadCompoundElements(string datasetName)
		{
			// CompoundFieldDefinition serves as T only for the logging hook; no rank or type check
			// runs. The whole dataset is read into a byte buffer sized as record size × first
			// dimension, for example 100 records of 24 bytes give 2400 bytes.
			this.DatasetPreCheck<CompoundFieldDefinition>(datasetName);

			using(H5DatasetID dataset = H5DatasetID.Open(FileId, datasetName, true, true, false, 0))
			{
				long datasetId, typeId, spaceId;
				dataset.GetNativeIDs(out datasetId, out typeId, out spaceId);

				UInt64[] size = GetDimensions(dataset.SpaceId);
				byte[] allBytes = new byte[dataset.DataType.GetSize() * (int)size[0]];

				// The read uses the dataset's own datatype, the same one whose field offsets
				// DebyteifyObjects uses, so the bytes and offsets agree.
				H5DReadInternal(datasetId, typeId, allBytes);

				return DebyteifyObjects(allBytes, dataset.DataType);
			}
		}

		/// <summary>
		/// Reads several ranges of elements from a one-dimensional dataset into values.  Buffer
		/// values are populated range by range, in the order in which the ranges are given.
		/// </summary>
		/// <param name="datasetName">Name of the dataset to be read.</param>
		/// <param name="startElements">Elements to start reading from.</param>
		/// <param name="numElements">number of elements to read for each starting element.</param>
		/// <param name="values">value array to store data in.</param>
		public void MultiReadElements<T>(string datasetName, IList<int> startElements, IList<int> numElements, ref T[] values)
		{
			// Null or unequal lists throw before any file access. Values are filled range by range
			// in list order, and their total size comes from the wrapper's Dimensions.
			if (startElements == null || numElements == null || startElements.Count != numElements.Count)
				throw new ArgumentException("StartElements/NumElements are invalid.");

			this.DatasetPreCheck<T>(datasetName);

			using(H5DatasetID dataset = H5DatasetID.Open(FileId, datasetName, true, true, false, 0))
			{
				this.DatasetIntegrityCheck<T>(dataset, 1);

				UInt64[] size = GetDimensions(dataset.SpaceId);
				if ((_log & Log.SafetyChecks) > 0)
				{
					for (int element = 0; element < startElements.Count; element++)
					{
						int startElement = startElements[element];
						int nElements = numElements[element];
						ElementArgCheck(startElement, nElements, size, datasetName);
					}
				}

				using (H5HyperslabID hyperslab = H5HyperslabID.CreateComplexElements(startElements, numElements, size, dataset.SpaceId))
				{
					this.RedimIfNecessary<T>(ref values, hyperslab.Dimensions);
					H5DReadInternal(dataset.DatasetId, dataset.DataType.TypeId,
						dataset.SpaceId, hyperslab.SpaceId, values);
				}
			}
		}
		#endregion

		#region ReadJaggedLine
		/// <summary>
		/// infoDataset is a 2-D int table: row element holds the start in column 0 and the count in
		/// column 1. A row [120, 7] reads elements 120 to 126 of valuesDataset.
		/// </summary>
		public void ReadJaggedLine<T>(string infoDataset, string valuesDataset, int element, ref T[] values)
		{
			int[,] jaggedInfoElement = null;
			this.ReadRows<int>(infoDataset, element, ref jaggedInfoElement);
			Int32 startElement = jaggedInfoElement[0, 0];
			Int32 numElements = jaggedInfoElement[0, 1];

			this.ReadElements<T>(valuesDataset, startElement, numElements, ref values);
		}

		/// <summary>
		/// Same lookup, but the two numbers select a block of rows: [40, 3] reads rows 40 to 42 of
		/// valuesDataset.
		/// </summary>
		public void ReadJaggedLine<T>(string infoDataset, string valuesDataset, int element, ref T[,] values)
		{
			int[,] jaggedInfoElement = null;
			this.ReadRows<int>(infoDataset, element, ref jaggedInfoElement);
			Int32 startRow = jaggedInfoElement[0, 0];
			Int32 nRows = jaggedInfoElement[0, 1];

			this.ReadRows<T>(valuesDataset, startRow, nRows, ref values);
		}
		#endregion



		/// <summary>
		/// Splits the raw bytes of a compound dataset into one array per field.
		/// </summary>
		/// <param name="bytes">Byte array as read from file.</param>
		/// <param name="datatype">The H5DataTypeID object represented by the bytes.</param>
		/// <returns>Compound of data</returns>
		private static Dictionary<CompoundFieldDefinition, Array> DebyteifyObjects(byte[] bytes, H5DataTypeID datatype)
		{
			// The buffer must be a whole number of records, or ArgumentException is thrown, so the
			// division is exact. Each field fills one array: its value sits at the field's offset
			// plus record × record size, so with 16-byte records a field at offset 8 is read from
			// bytes 8, 24, 40 and so on. A field type not listed leaves a null entry for that
			// field.
			Dictionary<CompoundFieldDefinition, Array> byteDictionary =
					new Dictionary<CompoundFieldDefinition, Array>();

			CompoundTypeDefinition def = datatype.GetCompoundDataType();
			int structSize = datatype.GetSize();

			if (bytes.Length % structSize != 0)
				throw new ArgumentException("Incorrect compound buffer size");

			var aEncode = new ASCIIEncoding();

			int numRecords = (int)Math.Round((double)bytes.Length / (double)structSize);

			foreach (CompoundFieldDefinition fieldDefinition in def.Fields)
			{
				// Prepare array to house field data.
				Array data = null;
				Type t = fieldDefinition.Type;

				if (t == typeof(byte))
				{
					data = new byte[numRecords];
				}
				else if (t == typeof(bool))
				{
					data = new bool[numRecords];
				}
				else if (t == typeof(Int16))
				{
					data = new Int16[numRecords];
				}
				else if (t == typeof(Int32))
				{
					data = new Int32[numRecords];
				}
				else if (t == typeof(Int64))
				{
					data = new Int64[numRecords];
				}
				else if (t == typeof(float))
				{
					data = new float[numRecords];
				}
				else if (t == typeof(double))
				{
					data = new double[numRecords];
				}
				else if (t == typeof(string))
				{
					data = new string[numRecords];
				}

				int dataOffset = fieldDefinition.Offset;
				int dataSize = fieldDefinition.Size;

				for (int record = 0; record < numRecords; record++)
				{
					/// <summary>
					/// BitConverter decodes in the machine's byte order, and ToBoolean reads one
					/// byte and gives true for any non-zero value.
					/// </summary>
					if (t == typeof(byte))
					{
						((byte[])data)[record] = bytes[dataOffset];
					}
					else if (t == typeof(bool))
					{
						((bool[])data)[record] = BitConverter.ToBoolean(bytes, dataOffset);
					}
					else if (t == typeof(Int16))
					{
						((Int16[])data)[record] = BitConverter.ToInt16(bytes, dataOffset);
					}
					else if (t == typeof(Int32))
					{
						((Int32[])data)[record] = BitConverter.ToInt32(bytes, dataOffset);
					}
					else if (t == typeof(Int64))
					{
						((Int64[])data)[record] = BitConverter.ToInt64(bytes, dataOffset);
					}
					else if (t == typeof(float))
					{
						((float[])data)[record] = BitConverter.ToSingle(bytes, dataOffset);
					}
					else if (t == typeof(double))
					{
						((double[])data)[record] = BitConverter.ToDouble(bytes, dataOffset);
					}
					else if (t == typeof(string))
					{
						// A string field ends at its first zero byte or at the field size: "ab" in
						// an 8-byte field gives "ab", and 8 bytes with no zero give all 8
						// characters.
						int strLength = 0;
						for (strLength = 0; strLength < dataSize; strLength++)
						{
							if (bytes[dataOffset + strLength] == 0)
							{
								break;
							}
						}

						((string[])data)[record] = aEncode.GetString(bytes, dataOffset, strLength);
					}

					/// <summary>
					/// Moves to the same field in the next record, one record size further on.
					/// </summary>
					dataOffset += structSize;
				}

				byteDictionary[fieldDefinition] = data;
			}
			return byteDictionary;
		}
		#endregion

		/// <summary>
		/// The buffer is pinned only while the native call runs, and the pointer must not be kept
		/// after the action returns. Only byte, short, float, double, int and Int64 arrays are
		/// handled; every other element type, including string, throws NotSupportedException.
		/// Callers therefore read strings into byte buffers first.
		/// </summary>
		protected unsafe void H5ReadWriteInternal<T>(T[] buffer, Action<IntPtr> H5ReadWriteAction)
		{
			// Each branch casts through object because T[] cannot be converted to byte[] directly;
			// the typeof test just before guarantees the cast succeeds.
			if (typeof(T) == typeof(byte))
			{
				fixed (byte* ptrToAttrVals = (byte[])(object)buffer)
				{
					H5ReadWriteAction((IntPtr)ptrToAttrVals);
				}
				return;
			}
			if (typeof(T) == typeof(short))
			{
				fixed (short* ptrToAttrVals = (short[])(object)buffer)
				{
					H5ReadWriteAction((IntPtr)ptrToAttrVals);
				}
				return;
			}
			if (typeof(T) == typeof(float))
			{
				fixed (float* ptrToAttrVals = (float[])(object)buffer)
				{
					H5ReadWriteAction((IntPtr)ptrToAttrVals);
				}
				return;
			}
			if (typeof(T) == typeof(double))
			{
				fixed (double* ptrToAttrVals = (double[])(object)buffer)
				{
					H5ReadWriteAction((IntPtr)ptrToAttrVals);
				}
				return;
			}
			if (typeof(T) == typeof(int))
			{
				fixed (int* ptrToAttrVals = (int[])(object)buffer)
				{
					H5ReadWriteAction((IntPtr)ptrToAttrVals);
				}
				return;
			}
			if (typeof(T) == typeof(Int64))
			{
				fixed (Int64* ptrToAttrVals = (Int64[])(object)buffer)
				{
					H5ReadWriteAction((IntPtr)ptrToAttrVals);
				}
				return;
			}
			throw new NotSupportedException();
		}

		/// <summary>
		/// Multidimensional arrays are pinned with a GCHandle instead of fixed, so the element type
		/// does not have to be one of the six listed above.
		/// </summary>
		protected void H5ReadWriteInternal<T>(T[,] buffer, Action<IntPtr> H5ReadWriteAction)
		{
			H5ReadWritePinned(buffer, H5ReadWriteAction);
		}

		protected void H5ReadWriteInternal<T>(T[,,] buffer, Action<IntPtr> H5ReadWriteAction)
		{
			H5ReadWritePinned(buffer, H5ReadWriteAction);
		}

		/// <summary>
		/// A 2-D or 3-D array is pinned whole: its elements lie in row-major order, as HDF5 expects.
		/// Arrays of non-blittable elements, such as string or bool, throw ArgumentException.
		/// </summary>
		private static void H5ReadWritePinned(Array buffer, Action<IntPtr> H5ReadWriteAction)
		{
			// The handle is freed in finally, so the array is unpinned even when the native call
			// throws.
			GCHandle handle = GCHandle.Alloc(buffer, GCHandleType.Pinned);
			try { H5ReadWriteAction(handle.AddrOfPinnedObject()); }
			finally { handle.Free(); }
		}

		#region Attribute Helpers

		/// <summary>
		/// Each Init replaces the reference with a new one-element array of the matching rank; the
		/// array the caller held before is not changed.
		/// </summary>
		private void Init<T>(ref T[] arr)
		{
			arr = new T[1];
		}

		private void Init<T>(ref T[,] arr)
		{
			arr = new T[1, 1];
		}

		private void Init<T>(ref T[,,] arr)
		{
			arr = new T[1, 1, 1];
		}

		#region String Handling Methods
		/// <summary>
		/// Called only when T is string: the cast through object turns the generic array into the
		/// string array that the typed ParseString fills.
		/// </summary>
		private void ParseString<T>(UInt64[] buffDims, byte[] byteValues, int strLength, T[] values)
		{
			string[] parsedValues = (string[])(object)values;
			ParseString(buffDims, byteValues, strLength, parsedValues);
		}

		private void ParseString<T>(UInt64[] size, byte[,] byteValues, int strLength, T[,] values)
		{
			string[,] parsedValues = (string[,])(object)values;
			ParseString(size, byteValues, strLength, parsedValues);
		}

		private void ParseString<T>(UInt64[] size, byte[,,] byteValues, int strLength, T[,,] values)
		{
			string[,,] parsedValues = (string[,,])(object)values;
			ParseString(size, byteValues, strLength, parsedValues);
		}

		/// <summary>
		/// Each record is strLength bytes at rec × strLength. Copying stops at the first zero, so
		/// bytes after it in a slot are dropped: with strLength 4, "ab\0\0cdef" gives "ab" and
		/// "cdef". buffDims[0] sets the record count, so the buffer must hold at least that many
		/// records.
		/// </summary>
		private void ParseString(UInt64[] buffDims, byte[] byteValues, int strLength, string[] values)
		{
			ASCIIEncoding enc = new ASCIIEncoding();
			for (int rec = 0; rec <= Convert.ToInt32(buffDims[0]) - 1; rec++)
			{
				byte[] objString = new byte[strLength];

				int i = 0;
				for (i = 0; i < strLength; i++)
				{
					if (byteValues[(rec * strLength) + i] == 0) { break; }
					objString[i] = byteValues[rec * strLength + i];
				}
				values[rec] = enc.GetString(objString, 0, i);
			}
		}

		/// <summary>
		/// String (r, c) starts at byte c × strLength of row r: with strLength 3, column 2 starts
		/// at byte 6.
		/// </summary>
		private void ParseString(UInt64[] size, byte[,] byteValues, int strLength, string[,] values)
		{
			ASCIIEncoding enc = new ASCIIEncoding();
			for (int r = 0; r < Convert.ToInt32(size[0]); r++)
			{
				for (int c = 0; c < Convert.ToInt32(size[1]); c++)
				{
					byte[] objString = new byte[strLength];

					int i = 0;
					for (i = 0; i < strLength; i++)
					{
						if (byteValues[r, (c * strLength) + i] == 0) { break; }
						objString[i] = byteValues[r, c * strLength + i];
					}
					values[r, c] = enc.GetString(objString, 0, i);
				}
			}
		}

		/// <summary>
		/// The string at (r, c, d) starts at byte d × strLength of row (r, c).
		/// </summary>
		private void ParseString(UInt64[] size, byte[,,] byteValues, int strLength, string[,,] values)
		{
			ASCIIEncoding enc = new ASCIIEncoding();
			for (int r = 0; r < Convert.ToInt32(size[0]); r++)
				for (int c = 0; c < Convert.ToInt32(size[1]); c++)
					for (int d = 0; d < Convert.ToInt32(size[2]); d++)
					{
						byte[] objString = new byte[strLength];
						int i;
						// The length bound is tested before the byte, so indexing never goes past
						// the end of the slot even when it has no zero.
						for (i = 0; i < strLength && byteValues[r, c, d * strLength + i] != 0; i++)
							objString[i] = byteValues[r, c, d * strLength + i];
						values[r, c, d] = enc.GetString(objString, 0, i);
					}
		}
		#endregion

		/// <summary>
		/// The rank is passed to TypeConvert so that the returned type carries it, for example
		/// double[] for a 1-D attribute, which callers take apart with IsArray and GetArrayRank.
		/// The attribute, datatype and dataspace ids are each closed before returning.
		/// </summary>
		protected static Type GetAttributeType(Int64 objId, string attrName)
		{
			long attrId = H5A.open_by_name(objId, CURRENT_LOCATION, attrName);
			long typeId = H5A.get_type(attrId);
			long spaceId = H5A.get_space(attrId);
			var nDims = H5S.get_simple_extent_ndims(spaceId);
			var type = H5DataTypeID.TypeConvert(typeId, nDims);

			H5A.close(attrId);
			H5T.close(typeId);
			H5S.close(spaceId);

			return type;
		}

		protected UInt64[] GetDimensions(Int64 spaceId)
		{
			// The array is sized to the rank, so a scalar dataspace gives an empty array; maximum
			// extents are not requested.
			UInt64[] dims = new UInt64[H5S.get_simple_extent_ndims(spaceId)];
			H5S.get_simple_extent_dims(spaceId, dims, null);
			return dims;
		}

		#endregion


		/// <summary>
		/// A caller's array of the right length is kept, so reading row after row of one width
		/// allocates only once; otherwise a new array replaces the reference. A size array that is
		/// not 1-D throws.
		/// </summary>
		private void RedimIfNecessary<T>(ref T[] values, UInt64[] size)
		{
			if (size.GetLength(0) != 1)
				throw new Exception("Requested array is dimensioned incorrectly.");

			if (values == null || values.GetLength(0) != (int)size[0])
			{
				values = new T[Convert.ToInt32(size[0])];
			}
		}

		private void RedimIfNecessary<T>(ref T[,] values, UInt64[] size)
		{
			if (size.GetLength(0) != 2)
				throw new Exception("Requested array is dimensioned incorrectly.");

			// The array is replaced when either extent differs; a 3×4 buffer is reused only for
			// another 3×4 selection.
			if (values == null || values.GetLength(0) != (int)size[0] || values.GetLength(1) != (int)size[1])
			{
				values = new T[Convert.ToInt32(size[0]), Convert.ToInt32(size[1])];
			}
		}

		private void RedimIfNecessary<T>(ref T[,,] values, UInt64[] size)
		{
			if (size.GetLength(0) != 3)
				throw new Exception("Requested array is dimensioned incorrectly.");

			if (values == null || values.GetLength(0) != (int)size[0] || values.GetLength(1) != (int)size[1] || values.GetLength(2) != (int)size[2])
			{
				values = new T[Convert.ToInt32(size[0]), Convert.ToInt32(size[1]), Convert.ToInt32(size[2])];
			}
		}

		/// <summary>
		/// Reads the full extent into a size array of the expected rank, which the integrity check
		/// has already confirmed, and returns it so string readers can size their byte buffers.
		/// </summary>
		private UInt64[] EnsureFullSize<T>(Int64 spaceId, ref T[] values)
		{
			ulong[] size = new ulong[1];
			H5S.get_simple_extent_dims(spaceId, size, null);
			this.RedimIfNecessary<T>(ref values, size);
			return size;
		}

		private UInt64[] EnsureFullSize<T>(Int64 spaceId, ref T[,] values)
		{
			ulong[] size = new ulong[2];
			H5S.get_simple_extent_dims(spaceId, size, null);
			this.RedimIfNecessary<T>(ref values, size);
			return size;
		}

		private UInt64[] EnsureFullSize<T>(Int64 spaceId, ref T[,,] values)
		{
			ulong[] size = new ulong[3];
			H5S.get_simple_extent_dims(spaceId, size, null);
			this.RedimIfNecessary<T>(ref values, size);
			return size;
		}

		#region Ensure Methods
		/// <summary>
		/// The object is checked first, so the exception says whether the object or only the
		/// attribute is missing.
		/// </summary>
		protected void EnsureAttributeExists(string objectName, string attributeName, [CallerMemberName]string functionName = "")
		{
			if (!ObjectExists(objectName))
			{
				throw new ObjectNotFoundException(objectName, functionName);
			}

			if (!ExistsAsAttribute(objectName, attributeName))
			{
				throw new AttributeNotFoundException(objectName, attributeName, functionName);
			}
		}

		/// <summary>
		/// Throws unless the path exists and is a dataset, so a group path fails here too.
		/// </summary>
		protected void EnsureDatasetExists(string objectName, [CallerMemberName]string functionName = "")
		{
			if (!ExistsAsDataset(objectName))
			{
				throw new ObjectNotFoundException(objectName, functionName);
			}
		}

		protected void EnsureGroupExists(string objectName, [CallerMemberName]string functionName = "")
		{
			// Root returns at once, without any HDF5 call.
			if (objectName == Root) { return; }

			if (!ExistsAsGroup(objectName))
			{
				throw new ObjectNotFoundException(objectName, functionName);
			}
		}

		protected void EnsureObjectExists(string objectName, [CallerMemberName]string functionName = "")
		{
			// Root returns early here as well; other paths need only exist, whatever their type.
			if (objectName == Root) { return; }

			if (!ObjectExists(objectName))
			{
				throw new ObjectNotFoundException(objectName, functionName);
			}
		}
		#endregion

		/// <summary>
		/// Removes the empty entries from the split path tokens (e.g. '//foo///bar' yields 'foo', 'bar').
		/// </summary>
		/// <param name="newStrings"></param>
		protected static void StripEmpty(ref string[] newStrings)
		{
			//now remove all the empties
			var wantedStrings = from curStr in newStrings
			                    where !string.IsNullOrEmpty(curStr)
			                    select curStr;
			// The query's source array is fixed when the query is built, so replacing newStrings
			// below does not change what ToArray returns. An array that already has the right
			// length is overwritten in place.
			int nCnt = wantedStrings.Count();
			if (newStrings == null || newStrings.Length != nCnt)
			{
				newStrings = new string[nCnt];
			}
			Array.Copy(wantedStrings.ToArray(), newStrings, nCnt);
		}

		/// <summary>
		/// Private nested exceptions, so code outside this class can catch them only as Exception;
		/// the message names the method that made the check.
		/// </summary>
		private class ObjectNotFoundException : Exception
		{
			public ObjectNotFoundException(string objectName, [CallerMemberName] string callerName = "")
				: base("ERROR: " + objectName + " not found in " + callerName)
			{
			}
		}

		/// <summary>
		/// The message names the attribute, its group or dataset, and the calling method.
		/// </summary>
		private class AttributeNotFoundException : Exception
		{
			public AttributeNotFoundException(string objectName, string attributeName, [CallerMemberName]string callerName = "")
				: base("ERROR: Attribute '" + attributeName + "' not found on group/dataset '" + 
							 objectName + "' in " + callerName)
			{
			}
		}

		/// <summary>
		/// The message reports the object and the rank that was expected.
		/// </summary>
		private class IncorrectDimensionException : Exception
		{
			public IncorrectDimensionException(string objectName, int dimensionsExpected, [CallerMemberName]string callerName = "")
				: base("ERROR: Incorrect Dimensions in " + objectName + ". (Expected " + dimensionsExpected + ")")
			{
			}
		}

		/// <summary>
		/// The message reports the object and the name of the expected managed type.
		/// </summary>
		private class IncorrectTypeException : Exception
		{
			public IncorrectTypeException(string objectName, Type typeExpected, [CallerMemberName]string callerName = "")
				: base("ERROR: Incorrect Type in " + objectName + ". (Expected " + typeExpected.Name)
			{
			}
		}

		#region Debug?
		
		/// <summary>
		/// Compares one way: it walks the groups of f1 and requires every dataset found there to
		/// exist in f2 with equal values; datasets present only in f2 are never visited. The first
		/// difference throws. Only float, double and int datasets of rank 1 or 2 are compared by
		/// value; others are only checked for existence.
		/// </summary>
		public static void TestDifferences(string f1, string f2)
		{
			using (var h5r1 = new H5Reader(f1))
			{
				using (var h5r2 = new H5Reader(f2))
				{
					RecursiveCheckFolder(Root, h5r1, h5r2);
					CheckSubDsets(Root, h5r1, h5r2);
				}
			}
		}

		/// <summary>
		/// Depth-first over f1's groups. Paths are built as folder + "/" + name, so children of
		/// Root come out as "//a" and then "//a/b", which the existence checks accept.
		/// </summary>
		private static void RecursiveCheckFolder(string folder, H5Reader h5r1, H5Reader h5r2)
		{
			foreach (var subgroup in h5r1.GetGroupNames(folder))
			{
				string group = folder + PathSeparator + subgroup;

				RecursiveCheckFolder(group, h5r1, h5r2);

				// A subgroup's datasets are compared after its own descendants; the root's come last.
				CheckSubDsets(group, h5r1, h5r2);
			}
		}

		/// <summary>
		/// Each GetDatasetType and GetDatasetNDims call in the chain below opens the dataset again.
		/// Only v1's extent is iterated when values are compared.
		/// </summary>
		private static void CheckSubDsets(string folder, H5Reader h5r1, H5Reader h5r2)
		{
			var dsets = h5r1.GetDatasetNames(folder);

			foreach (var name in dsets)
			{
				string fullName = folder + PathSeparator + name;
				if (!h5r2.ExistsAsDataset(fullName))
				{
					throw new Exception("it should exist!");
				}
				if (h5r1.GetDatasetType(fullName) == typeof(float)
						&& h5r1.GetDatasetNDims(fullName) == 1)
				{
					float[] v1 = null;
					float[] v2 = null;
					h5r1.ReadDataset(fullName, ref v1);
					h5r2.ReadDataset(fullName, ref v2);

					for(int i = 0; i <= v1.GetLength(0)-1; ++i)
					{
						// A difference passes only when both values are NaN, because NaN != NaN
						// under IEEE comparison and would otherwise always count as unequal.
						if(v1[i] != v2[i])
						{
							// "NaN" == "NaN"
							if(!float.IsNaN(v1[i]) || !float.IsNaN(v2[i]))
							{
								throw new Exception("err");
							}
						}
					}
				}
				else if (h5r1.GetDatasetType(fullName) == typeof(float)
						&& h5r1.GetDatasetNDims(fullName) == 2)
				{
					float[,] v1 = null;
					float[,] v2 = null;
					h5r1.ReadDataset(fullName, ref v1);
					h5r2.ReadDataset(fullName, ref v2);

					for(int i = 0; i <= v1.GetLength(0)-1; ++i)
					{
						for(int j = 0; j <= v1.GetLength(1)-1; ++j)
						{
							if(v1[i,j] != v2[i,j] && !(float.IsNaN(v1[i,j]) && float.IsNaN(v2[i,j])))
							{
								throw new Exception("err");
							}
						}
					}
				}
				else if (h5r1.GetDatasetType(fullName) == typeof(double)
						&& h5r1.GetDatasetNDims(fullName) == 1)
				{
					double[] v1 = null;
					double[] v2 = null;
					h5r1.ReadDataset(fullName, ref v1);
					h5r2.ReadDataset(fullName, ref v2);

					for(int i = 0; i <= v1.GetLength(0)-1; ++i)
					{
						if(v1[i] != v2[i] && !(double.IsNaN(v1[i]) && double.IsNaN(v2[i])))
						{
							throw new Exception("err");
						}
					}
				}
				else if (h5r1.GetDatasetType(fullName) == typeof(double)
						&& h5r1.GetDatasetNDims(fullName) == 2)
				{
					double[,] v1 = null;
					double[,] v2 = null;
					h5r1.ReadDataset(fullName, ref v1);
					h5r2.ReadDataset(fullName, ref v2);

					for(int i = 0; i <= v1.GetLength(0)-1; ++i)
					{
						for(int j = 0; j <= v1.GetLength(1)-1; ++j)
						{
							if(v1[i,j] != v2[i,j] && !(double.IsNaN(v1[i,j]) && double.IsNaN(v2[i,j])))
							{
								throw new Exception("err");
							}
						}
					}
				}
				else if (h5r1.GetDatasetType(fullName) == typeof(int)
						&& h5r1.GetDatasetNDims(fullName) == 1)
				{
					int[] v1 = null;
					int[] v2 = null;
					h5r1.ReadDataset(fullName, ref v1);
					h5r2.ReadDataset(fullName, ref v2);

					for(int i = 0; i <= v1.GetLength(0)-1; ++i)
					{
						if(v1[i] != v2[i])
						{
							throw new Exception("err");
						}
					}
				}
				else if (h5r1.GetDatasetType(fullName) == typeof(int)
						&& h5r1.GetDatasetNDims(fullName) == 2)
				{
					int[,] v1 = null;
					int[,] v2 = null;
					h5r1.ReadDataset(fullName, ref v1);
					h5r2.ReadDataset(fullName, ref v2);

					for(int i = 0; i <= v1.GetLength(0)-1; ++i)
					{
						for(int j = 0; j <= v1.GetLength(1)-1; ++j)
						{
							if(v1[i,j] != v2[i,j])
							{
								throw new Exception("err");
							}
						}
					}
				}
			}
		}
		#endregion
	}
}
