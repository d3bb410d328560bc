/*
 * Exposes a native library, reached through M_CF, as static .NET methods that turn its return
 * codes into exceptions and its raw outputs into managed values. Calls that open a file, database
 * or query return an integer id. Later calls take that id as their first argument, and the
 * matching Close call releases it. String results come back through StringBuilder buffers, which
 * are enlarged and refilled while the text may have been cut short. Metafile results are wrapped
 * in GDI+ Metafile objects, and dates arrive as OLE Automation doubles that become DateTime. Most
 * failures throw a CFException naming the wrapper, but the find, move and has-entry calls report
 * through a bool instead.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Text;
using System.Security.Permissions;


namespace Dravarel.MGDS
{
    /// <summary>
    /// All members are static and the constructor is private, so the class serves only as a
    /// container for the wrappers and cannot be instantiated from outside.
    /// </summary>
    public class CF
    {
        private const int MB_MAX_LEN = 5;
        /// <summary>
        /// LAYER_NAME_BUFSIZE and OBJECT_NAME_BUFSIZE are the fixed capacities for the
        /// FindFirstObject and FindNextObject buffers, which are filled once and never enlarged.
        /// </summary>
        private const int LAYER_NAME_BUFSIZE = 1281;
        /// <summary>
        /// MAX_LAYER_NAME, MAX_LABEL_LENGTH and WIN_MAX_PATH are only starting capacities: the
        /// retry loops double them as needed, so 128 becomes 256, then 512.
        /// </summary>
        private const int MAX_LAYER_NAME = 256;
        private const int MAX_LABEL_LENGTH = 128;
        private const int OBJECT_NAME_BUFSIZE = 1281;
        private const int WIN_MAX_PATH = 261;

        private CF()
        {
        }

        /// <summary>
        /// Never returns normally, so code after a call to it in a failed branch is not reached.
        /// The message is looked up via IsiMessage with one application-error id for every caller,
        /// so failures are told apart by fn, the wrapper name, rather than by message text.
        /// </summary>
        private static void ApiErrorException(string fn)
        {
            throw new CFException(IsiMessage.isiMsg(IsiMessage.IDS_ISI_CADFILER_APP_ERROR), fn);
        }

        /// <summary>
        /// Renders one object, addressed by file id plus layer and object links, into a metafile
        /// and wraps the returned handle. A zero native result throws before the handle is used, so
        /// hMeta is only assigned on success.
        /// </summary>
        public static void GetObjectMetaFile(int fileID, int layLink, int objLink, string mfname, Rectangle mfRect, out Metafile hMeta)
        {
            // The native call takes the bounds as a RECT by reference; mfRect is itself a copy of
            // the caller's Rectangle, so the caller's value never changes.
            RECT rect = new RECT(ref mfRect);
            IntPtr handle;
            if (M_CF.CFGetObjectMetaFileW(fileID, layLink, objLink, mfname, ref rect, out handle) == 0)
            {
                ApiErrorException("CF.GetObjectMetaFile");
            }
            // The placeable header supplies the bounding box and scale for GDI+. Each edge is cast
            // to short, so values outside -32768..32767 wrap: 40000 becomes -25536.
            WmfPlaceableFileHeader header = new WmfPlaceableFileHeader();
            header.BboxLeft = (short)mfRect.Left;
            header.BboxBottom = (short)mfRect.Bottom;
            header.BboxRight = (short)mfRect.Right;
            header.BboxTop = (short)mfRect.Top;
            // 1440 units per inch makes each unit of mfRect a twip, so a rectangle 2880 units wide
            // is two inches wide.
            header.Inch = 1440;
            // Passing true hands the handle to the Metafile, which deletes it when disposed; the
            // caller owns hMeta and must dispose it.
            hMeta = new Metafile(handle, header, true);
        }

        /// <summary>
        /// Follows the same steps as GetObjectMetaFile, but picks the content from a named file
        /// through layer and object filter strings instead of link numbers.
        /// </summary>
        public static void GetManFileMetaFile(string filename, string mfname, string layFilter, string objFilter, Rectangle mfRect, out Metafile hMeta)
        {
            RECT rect = new RECT(ref mfRect);
            IntPtr handle;
            if (M_CF.CFGetManFileMetaFileW(filename, mfname, layFilter, objFilter, ref rect, out handle) == 0)
            {
                ApiErrorException("CF.GetManFileMetaFile");
            }
            WmfPlaceableFileHeader header = new WmfPlaceableFileHeader();
            header.BboxLeft = (short)mfRect.Left;
            header.BboxBottom = (short)mfRect.Bottom;
            header.BboxRight = (short)mfRect.Right;
            header.BboxTop = (short)mfRect.Top;
            header.Inch = 1440;
            hMeta = new Metafile(handle, header, true);
        }

        /// <summary>
        /// Takes a project directory plus a file name along with the two filters; the header
        /// conversion and handle ownership match GetObjectMetaFile.
        /// </summary>
        public static void GetWndFileMetaFile(string prjdir, string filename, string mfname, string layFilter, string objFilter, Rectangle mfRect, out Metafile hMeta)
        {
            RECT rect = new RECT(ref mfRect);
            IntPtr handle;
            if (M_CF.CFGetWndFileMetaFileW(prjdir, filename, mfname, layFilter, objFilter, ref rect, out handle) == 0)
            {
                ApiErrorException("CF.GetWndFileMetaFile");
            }
            WmfPlaceableFileHeader header = new WmfPlaceableFileHeader();
            header.BboxLeft = (short)mfRect.Left;
            header.BboxBottom = (short)mfRect.Bottom;
            header.BboxRight = (short)mfRect.Right;
            header.BboxTop = (short)mfRect.Top;
            header.Inch = 1440;
            hMeta = new Metafile(handle, header, true);
        }

        /// <summary>
        /// Renders a layer chosen by link within prjdir and filtered by objFilter; failure throws
        /// with "CF.GetLyrFileMetaFile" before any Metafile is made.
        /// </summary>
        public static void GetLyrFileMetaFile(string prjdir, int layLink, string mfname, string objFilter, Rectangle mfRect, out Metafile hMeta)
        {
            RECT rect = new RECT(ref mfRect);
            IntPtr handle;
            if (M_CF.CFGetLyrFileMetaFileW(prjdir, layLink, mfname, objFilter, ref rect, out handle) == 0)
            {
                ApiErrorException("CF.GetLyrFileMetaFile");
            }
            WmfPlaceableFileHeader header = new WmfPlaceableFileHeader();
            header.BboxLeft = (short)mfRect.Left;
            header.BboxBottom = (short)mfRect.Bottom;
            header.BboxRight = (short)mfRect.Right;
            header.BboxTop = (short)mfRect.Top;
            header.Inch = 1440;
            hMeta = new Metafile(handle, header, true);
        }

        /// <summary>
        /// Like GetLyrFileMetaFile, but the layer is named by a file name rather than by a project
        /// directory and link.
        /// </summary>
        public static void GetLyrFilenameMetaFile(string filename, string mfname, string objFilter, Rectangle mfRect, out Metafile hMeta)
        {
            RECT rect = new RECT(ref mfRect);
            IntPtr handle;
            if (M_CF.CFGetLyrFilenameMetaFileW(filename, mfname, objFilter, ref rect, out handle) == 0)
            {
                ApiErrorException("CF.GetLyrFilenameMetaFile");
            }
            WmfPlaceableFileHeader header = new WmfPlaceableFileHeader();
            header.BboxLeft = (short)mfRect.Left;
            header.BboxBottom = (short)mfRect.Bottom;
            header.BboxRight = (short)mfRect.Right;
            header.BboxTop = (short)mfRect.Top;
            header.Inch = 1440;
            hMeta = new Metafile(handle, header, true);
        }

        /// <summary>
        /// Renders a window, identified by document and window names, into a metafile; the same
        /// short casts apply, so the bounding-box edges must fit in a short.
        /// </summary>
        public static void GetWindowMetaFile(string docname, string wndname, string mfname, Rectangle mfRect, out Metafile hMeta)
        {
            RECT rect = new RECT(ref mfRect);
            IntPtr handle;
            if (M_CF.CFGetWindowMetaFileW(docname, wndname, mfname, ref rect, out handle) == 0)
            {
                ApiErrorException("CF.GetWindowMetaFile");
            }
            WmfPlaceableFileHeader header = new WmfPlaceableFileHeader();
            header.BboxLeft = (short)mfRect.Left;
            header.BboxBottom = (short)mfRect.Bottom;
            header.BboxRight = (short)mfRect.Right;
            header.BboxTop = (short)mfRect.Top;
            header.Inch = 1440;
            hMeta = new Metafile(handle, header, true);
        }

        /// <summary>
        /// A zero result from the native initialiser throws; any other value means success and
        /// nothing is returned.
        /// </summary>
        public static void Initialise()
        {
            if (M_CF.CFInitialise() == 0)
            {
                ApiErrorException("CF.Initialise");
            }
        }

        /// <summary>
        /// Mirrors Initialise: a zero result from the native shutdown throws, and otherwise the
        /// method returns silently.
        /// </summary>
        public static void Shutdown()
        {
            if (M_CF.CFShutdown() == 0)
            {
                ApiErrorException("CF.Shutdown");
            }
        }

        /// <summary>
        /// Open calls use -1 as their failure value, unlike the calls that fail on zero. Any other
        /// value, 0 included, is a valid file id for later calls and for CloseManFile.
        /// </summary>
        public static int OpenManFile(string manFileName)
        {
            int fileID = M_CF.CFOpenManFileW(manFileName);
            if (fileID == -1)
            {
                ApiErrorException("CF.OpenManFile");
            }
            return fileID;
        }

        /// <summary>
        /// Releases a file id from OpenManFile; a zero result from the native close throws.
        /// </summary>
        public static void CloseManFile(int fileID)
        {
            if (M_CF.CFCloseManFile(fileID) == 0)
            {
                ApiErrorException("CF.CloseManFile");
            }
        }

        /// <summary>
        /// Starts an object search on an open file and fills in the first match. It returns false
        /// instead of throwing when the native result is zero, so callers can loop on the return
        /// value; FindNextObject continues the search on the same fileID.
        /// </summary>
        public static bool FindFirstObject(int fileID, FindObject flags, ref string layName, ref int layLink, ref string objName, ref int objLink)
        {
            // Both buffers start out holding the caller's current strings, so the native side can
            // read them as input; whatever it leaves in them is written back.
            StringBuilder layNameBuf = new StringBuilder(layName, LAYER_NAME_BUFSIZE);
            StringBuilder objNameBuf = new StringBuilder(objName, OBJECT_NAME_BUFSIZE);
            int result = M_CF.CFFindFirstObjectWF(fileID, flags, layNameBuf, ref layLink, objNameBuf, ref objLink);
            // layName and objName are rewritten even when the result is zero, so after a failed
            // search they hold whatever the native side left in the buffers.
            layName = layNameBuf.ToString();
            objName = objNameBuf.ToString();
            return result != 0;
        }

        /// <summary>
        /// Continues the search begun by FindFirstObject on the same fileID, and a false return
        /// ends it. Unlike the first call, the buffers start empty and every output is out rather
        /// than ref.
        /// </summary>
        public static bool FindNextObject(int fileID, out string layName, out int layLink, out string objName, out int objLink)
        {
            StringBuilder layNameBuf = new StringBuilder(LAYER_NAME_BUFSIZE);
            StringBuilder objNameBuf = new StringBuilder(OBJECT_NAME_BUFSIZE);
            int result = M_CF.CFFindNextObjectWF(fileID, layNameBuf, out layLink, objNameBuf, out objLink);
            layName = layNameBuf.ToString();
            objName = objNameBuf.ToString();
            return result != 0;
        }

        /// <summary>
        /// Returns the native result unchanged, with no error check, so the caller interprets the
        /// value. FindNextPrjLayer takes no arguments, so it continues from state kept on the
        /// native side by this call.
        /// </summary>
        public static int FindFirstPrjLayer(string dbName, string layName, string mnem, string mnemval)
        {
            return M_CF.CFFindFirstPrjLayerW(dbName, layName, mnem, mnemval);
        }

        public static int FindNextPrjLayer()
        {
            return M_CF.CFFindNextPrjLayer();
        }

        /// <summary>
        /// Handles a three-way native result: -1 throws, 0 maps to false and any other value maps
        /// to true.
        /// </summary>
        public static bool IsLayerOwned(string dbName, int llink)
        {
            int result = M_CF.CFIsLayerOwnedW(dbName, llink);
            if (result == -1)
            {
                ApiErrorException("CF.IsLayerOwned");
            }
            return result != 0;
        }

        /// <summary>
        /// Uses the same -1 failure convention as OpenManFile; the id is released with
        /// CloseWndFile.
        /// </summary>
        public static int OpenWndFile(string wndFileName)
        {
            int fileID = M_CF.CFOpenWndFileW(wndFileName);
            if (fileID == -1)
            {
                ApiErrorException("CF.OpenWndFile");
            }
            return fileID;
        }

        public static void CloseWndFile(int fileID)
        {
            if (M_CF.CFCloseWndFile(fileID) == 0)
            {
                ApiErrorException("CF.CloseWndFile");
            }
        }

        /// <summary>
        /// Reads the first phase of an open window file. Like the other string getters, it passes
        /// buffer.Capacity as the size and repeats the call with double the capacity while the text
        /// may be cut short. A 127-character label meets 127 &gt;= 128-1, so the call repeats with
        /// 256 and then stops because 127 &lt; 255.
        /// </summary>
        public static bool GetWndPhaseFirst(int fileID, out int llink, out string phaseLabel)
        {
            StringBuilder buffer = new StringBuilder(MAX_LABEL_LENGTH);
            int result;
            bool complete;
            do
            {
                complete = true;
                // Only the result of the last call is kept; it becomes the bool return, with zero
                // meaning false.
                result = M_CF.CFGetWndPhaseFirstWF(fileID, out llink, buffer, buffer.Capacity);
                // A length of Capacity-1 means the text plus its terminator filled the buffer, so
                // a complete result cannot be told apart from a truncated one.
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            phaseLabel = buffer.ToString();
            return result != 0;
        }

        /// <summary>
        /// Counterpart of GetWndPhaseFirst that calls the Next native function; the buffer handling
        /// and the bool result work the same way.
        /// </summary>
        public static bool GetWndPhaseNext(int fileID, out int llink, out string phaseLabel)
        {
            StringBuilder buffer = new StringBuilder(MAX_LABEL_LENGTH);
            int result;
            bool complete;
            do
            {
                complete = true;
                result = M_CF.CFGetWndPhaseNextWF(fileID, out llink, buffer, buffer.Capacity);
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            phaseLabel = buffer.ToString();
            return result != 0;
        }

        /// <summary>
        /// Resolves a layer link to its name in the named database. A zero result throws inside the
        /// loop, so a failure on any retry also throws and no name is returned.
        /// </summary>
        public static void GetLayerNameFromLink(string dbName, int llink, out string layName)
        {
            // Starts at MAX_LAYER_NAME (256); a result of 255 or more characters doubles it to 512
            // and the call is repeated.
            StringBuilder buffer = new StringBuilder(MAX_LAYER_NAME);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFGetLayerNameFromLinkWF(dbName, llink, buffer, buffer.Capacity) == 0)
                {
                    ApiErrorException("CF.GetLayerNameFromLink");
                }
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            layName = buffer.ToString();
        }

        /// <summary>
        /// Same as GetLayerNameFromLink but for the layer label, starting from the smaller label
        /// capacity of 128.
        /// </summary>
        public static void GetLayerLabelFromLink(string dbName, int llink, out string layLabel)
        {
            StringBuilder buffer = new StringBuilder(MAX_LABEL_LENGTH);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFGetLayerLabelFromLinkWF(dbName, llink, buffer, buffer.Capacity) == 0)
                {
                    ApiErrorException("CF.GetLayerLabelFromLink");
                }
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            layLabel = buffer.ToString();
        }

        /// <summary>
        /// Reads the label of a window file named by path, without an id from OpenWndFile.
        /// </summary>
        public static void GetWndLabel(string wndFile, out string wndLabel)
        {
            StringBuilder buffer = new StringBuilder(MAX_LABEL_LENGTH);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFGetWndLabelWF(wndFile, buffer, buffer.Capacity) == 0)
                {
                    ApiErrorException("CF.GetWndLabel");
                }
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            wndLabel = buffer.ToString();
        }

        /// <summary>
        /// Creates a database and returns its id, with -1 meaning failure; the DB and query calls
        /// below take this id as dbid.
        /// </summary>
        public static int DBCreate(string dbFilename, string dwVersion, string dbDescription)
        {
            int dbid = M_CF.CFDBCreateW(dbFilename, dwVersion, dbDescription);
            if (dbid == -1)
            {
                ApiErrorException("CF.DBCreate");
            }
            return dbid;
        }

        /// <summary>
        /// Opens an existing database with the same -1 convention as DBCreate; the id is released
        /// with DBClose.
        /// </summary>
        public static int DBOpen(string dbFilename)
        {
            int dbid = M_CF.CFDBOpenW(dbFilename);
            if (dbid == -1)
            {
                ApiErrorException("CF.DBOpen");
            }
            return dbid;
        }

        /// <summary>
        /// Releases a dbid; a zero result from the native close throws.
        /// </summary>
        public static void DBClose(int dbid)
        {
            if (M_CF.CFDBClose(dbid) == 0)
            {
                ApiErrorException("CF.DBClose");
            }
        }

        /// <summary>
        /// All three outputs come straight from the native call; a failure throws, so callers only
        /// see values from a successful call.
        /// </summary>
        public static void DBSystemRangeGet(int dbid, out int startLink, out int endLink, out bool inEffect)
        {
            if (M_CF.CFDBSystemRangeGet(dbid, out startLink, out endLink, out inEffect) == 0)
            {
                ApiErrorException("CF.DBSystemRangeGet");
            }
        }

        /// <summary>
        /// Passes the range and its in-effect flag to the native side unchanged; a zero result
        /// throws.
        /// </summary>
        public static void DBSystemRangeSet(int dbid, int startLink, int endLink, bool inEffect)
        {
            if (M_CF.CFDBSystemRangeSet(dbid, startLink, endLink, inEffect) == 0)
            {
                ApiErrorException("CF.DBSystemRangeSet");
            }
        }

        /// <summary>
        /// Fills a single out value from the native call; a zero result throws.
        /// </summary>
        public static void DBSystemNextLinkGet(int dbid, out int nextLink)
        {
            if (M_CF.CFDBSystemNextLinkGet(dbid, out nextLink) == 0)
            {
                ApiErrorException("CF.DBSystemNextLinkGet");
            }
        }

        /// <summary>
        /// Version text starts in an 8192-character buffer, so the doubling loop runs only when
        /// 8191 or more characters come back.
        /// </summary>
        public static void DBSystemVersionGet(int dbid, out string dbVersion)
        {
            StringBuilder buffer = new StringBuilder(8192);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFDBSystemVersionGetWF(dbid, buffer, buffer.Capacity) == 0)
                {
                    ApiErrorException("CF.DBSystemVersionGet");
                }
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            dbVersion = buffer.ToString();
        }

        /// <summary>
        /// Reads the description with the same 8192-character starting buffer;
        /// DBSystemDescriptionSet writes it.
        /// </summary>
        public static void DBSystemDescriptionGet(int dbid, out string dbDescription)
        {
            StringBuilder buffer = new StringBuilder(8192);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFDBSystemDescriptionGetWF(dbid, buffer, buffer.Capacity) == 0)
                {
                    ApiErrorException("CF.DBSystemDescriptionGet");
                }
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            dbDescription = buffer.ToString();
        }

        /// <summary>
        /// Passes the description to the native setter as given; a zero result throws.
        /// </summary>
        public static void DBSystemDescriptionSet(int dbid, string dbDescription)
        {
            if (M_CF.CFDBSystemDescriptionSetW(dbid, dbDescription) == 0)
            {
                ApiErrorException("CF.DBSystemDescriptionSet");
            }
        }

        /// <summary>
        /// Reads the search path with the 8192-character starting buffer; a result of 8191 or more
        /// characters triggers a retry at 16384.
        /// </summary>
        public static void DBSystemSearchPathGet(int dbid, out string dbSearchPath)
        {
            StringBuilder buffer = new StringBuilder(8192);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFDBSystemSearchPathGetWF(dbid, buffer, buffer.Capacity) == 0)
                {
                    ApiErrorException("CF.DBSystemSearchPathGet");
                }
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            dbSearchPath = buffer.ToString();
        }

        /// <summary>
        /// Replaces the search path, which DBSystemSearchPathGet reads back.
        /// </summary>
        public static void DBSystemSearchPathSet(int dbid, string dbSearchPath)
        {
            if (M_CF.CFDBSystemSearchPathSetW(dbid, dbSearchPath) == 0)
            {
                ApiErrorException("CF.DBSystemSearchPathSet");
            }
        }

        /// <summary>
        /// Reads the GUID text into a 128-character buffer, as for labels, so the doubling branch
        /// runs only for a result of 127 or more characters.
        /// </summary>
        public static void DBSystemGUIDGet(int dbid, out string dbGuid)
        {
            StringBuilder buffer = new StringBuilder(MAX_LABEL_LENGTH);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFDBSystemGUIDGetWF(dbid, buffer, buffer.Capacity) == 0)
                {
                    ApiErrorException("CF.DBSystemGUIDGet");
                }
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            dbGuid = buffer.ToString();
        }

        /// <summary>
        /// Returns the origin as three doubles; a zero result throws.
        /// </summary>
        public static void DBSystemOriginGet(int dbid, out double orgx, out double orgy, out double orgz)
        {
            if (M_CF.CFDBSystemOriginGet(dbid, out orgx, out orgy, out orgz) == 0)
            {
                ApiErrorException("CF.DBSystemOriginGet");
            }
        }

        /// <summary>
        /// Sets the origin from three doubles, which DBSystemOriginGet reads back.
        /// </summary>
        public static void DBSystemOriginSet(int dbid, double orgx, double orgy, double orgz)
        {
            if (M_CF.CFDBSystemOriginSet(dbid, orgx, orgy, orgz) == 0)
            {
                ApiErrorException("CF.DBSystemOriginSet");
            }
        }

        /// <summary>
        /// Registers an alias of the given AliasName type that maps to the physical string;
        /// expandable is passed through as a flag, and a zero result throws.
        /// </summary>
        public static void DBAliasAdd(int dbid, string aliasName, AliasName aliasType, bool expandable, string physical)
        {
            if (M_CF.CFDBAliasAddW(dbid, aliasName, aliasType, expandable, physical) == 0)
            {
                ApiErrorException("CF.DBAliasAdd");
            }
        }

        /// <summary>
        /// Looks up an alias by name and type and returns its physical string and expandable flag.
        /// expandable is rewritten on every pass of the loop, so its final value comes from the
        /// last call.
        /// </summary>
        public static void DBAliasDeref(int dbid, string aliasName, AliasName aliasType, out bool expandable, out string physical)
        {
            StringBuilder buffer = new StringBuilder(8192);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFDBAliasDerefWF(dbid, aliasName, aliasType, out expandable, buffer, buffer.Capacity) == 0)
                {
                    ApiErrorException("CF.DBAliasDeref");
                }
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            physical = buffer.ToString();
        }

        /// <summary>
        /// Passes fileName with the dbid to the native call and returns the text it writes back,
        /// using the growing buffer.
        /// </summary>
        public static void DBMakeAbsolute(int dbid, string fileName, out string physical)
        {
            StringBuilder buffer = new StringBuilder(8192);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFDBMakeAbsoluteWF(dbid, fileName, buffer, buffer.Capacity) == 0)
                {
                    ApiErrorException("CF.DBMakeAbsolute");
                }
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            physical = buffer.ToString();
        }

        /// <summary>
        /// Opens a link query on a database and returns its id, with -1 meaning failure. The QLink
        /// calls below take this id plus a layer link, and QLinkClose releases it.
        /// </summary>
        public static int QLinkOpen(int dbid, bool isReadOnly)
        {
            int linkQuery = M_CF.CFQLinkOpen(dbid, isReadOnly);
            if (linkQuery == -1)
            {
                ApiErrorException("CF.QLinkOpen");
            }
            return linkQuery;
        }

        public static void QLinkClose(int linkQuery)
        {
            if (M_CF.CFQLinkClose(linkQuery) == 0)
            {
                ApiErrorException("CF.QLinkClose");
            }
        }

        /// <summary>
        /// Maps a nonzero native result to true; this call never throws.
        /// </summary>
        public static bool QLinkHasEntry(int linkQuery, int layLink)
        {
            return M_CF.CFQLinkHasEntry(linkQuery, layLink) != 0;
        }

        /// <summary>
        /// Looks up the name for one layer link within the query, using the same doubling loop from
        /// 256.
        /// </summary>
        public static void QLinkGetName(int linkQuery, int layLink, out string layName)
        {
            StringBuilder buffer = new StringBuilder(MAX_LAYER_NAME);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFQLinkGetNameWF(linkQuery, layLink, buffer, buffer.Capacity) == 0)
                {
                    ApiErrorException("CF.QLinkGetName");
                }
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            layName = buffer.ToString();
        }

        /// <summary>
        /// Reads the folder for one layer link, starting from WIN_MAX_PATH (261) and doubling to
        /// 522 if 260 or more characters come back.
        /// </summary>
        public static void QLinkGetFolder(int linkQuery, int layLink, out string folder)
        {
            StringBuilder buffer = new StringBuilder(WIN_MAX_PATH);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFQLinkGetFolderWF(linkQuery, layLink, buffer, buffer.Capacity) == 0)
                {
                    ApiErrorException("CF.QLinkGetFolder");
                }
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            folder = buffer.ToString();
        }

        /// <summary>
        /// Fills two buffers in one native call. Each buffer is checked separately, and a full one
        /// doubles only that buffer, but the whole call repeats, so both strings come from the same
        /// final call.
        /// </summary>
        public static void QLinkGetAlias(int linkQuery, int layLink, out string aliasName, out string relPath)
        {
            StringBuilder aliasBuf = new StringBuilder(WIN_MAX_PATH);
            StringBuilder pathBuf = new StringBuilder(WIN_MAX_PATH);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFQLinkGetAliasWF(linkQuery, layLink, aliasBuf, aliasBuf.Capacity, pathBuf, pathBuf.Capacity) == 0)
                {
                    ApiErrorException("CF.QLinkGetAlias");
                }
                if (aliasBuf.Length >= aliasBuf.Capacity - 1)
                {
                    aliasBuf.Capacity = aliasBuf.Capacity * 2;
                    complete = false;
                }
                if (pathBuf.Length >= pathBuf.Capacity - 1)
                {
                    pathBuf.Capacity = pathBuf.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            aliasName = aliasBuf.ToString();
            relPath = pathBuf.ToString();
        }

        /// <summary>
        /// Writes the alias and relative path for one layer link; QLinkGetAlias reads them back.
        /// </summary>
        public static void QLinkSetAlias(int linkQuery, int layLink, string aliasName, string relPath)
        {
            if (M_CF.CFQLinkSetAliasW(linkQuery, layLink, aliasName, relPath) == 0)
            {
                ApiErrorException("CF.QLinkSetAlias");
            }
        }

        /// <summary>
        /// Returns the bounding box for one layer link as low and high corners; a zero result
        /// throws.
        /// </summary>
        public static void QLinkGetExtent(int linkQuery, int layLink, out double loX, out double loY, out double hiX, out double hiY)
        {
            if (M_CF.CFQLinkGetExtent(linkQuery, layLink, out loX, out loY, out hiX, out hiY) == 0)
            {
                ApiErrorException("CF.QLinkGetExtent");
            }
        }

        /// <summary>
        /// Returns the size value the native side reports for one layer link; a zero result throws.
        /// </summary>
        public static void QLinkGetSize(int linkQuery, int layLink, out int size)
        {
            if (M_CF.CFQLinkGetSize(linkQuery, layLink, out size) == 0)
            {
                ApiErrorException("CF.QLinkGetSize");
            }
        }

        /// <summary>
        /// Opens a layer cursor over a database, filtered by layer and alias patterns; -1 throws,
        /// and the id drives the QLayer calls until QLayerClose.
        /// </summary>
        public static int QLayerOpen(int dbid, bool isReadOnly, string layFilter, string aliasFilter)
        {
            int layQuery = M_CF.CFQLayerOpenW(dbid, isReadOnly, layFilter, aliasFilter);
            if (layQuery == -1)
            {
                ApiErrorException("CF.QLayerOpen");
            }
            return layQuery;
        }

        public static void QLayerClose(int layQuery)
        {
            if (M_CF.CFQLayerClose(layQuery) == 0)
            {
                ApiErrorException("CF.QLayerClose");
            }
        }

        /// <summary>
        /// The calls from here to QLayerMovePrev map nonzero to true and never throw. The getters
        /// that follow take only layQuery, so they read whichever record the cursor is on.
        /// </summary>
        public static bool QLayerHasCurrentRecord(int layQuery)
        {
            return M_CF.CFQLayerHasCurrentRecord(layQuery) != 0;
        }

        public static bool QLayerMoveFirst(int layQuery)
        {
            return M_CF.CFQLayerMoveFirst(layQuery) != 0;
        }

        public static bool QLayerMoveLast(int layQuery)
        {
            return M_CF.CFQLayerMoveLast(layQuery) != 0;
        }

        public static bool QLayerMoveNext(int layQuery)
        {
            return M_CF.CFQLayerMoveNext(layQuery) != 0;
        }

        public static bool QLayerMovePrev(int layQuery)
        {
            return M_CF.CFQLayerMovePrev(layQuery) != 0;
        }

        /// <summary>
        /// Reads the link number of the current record; a zero result throws.
        /// </summary>
        public static void QLayerGetLinkNumber(int layQuery, out int layLink)
        {
            if (M_CF.CFQLayerGetLinkNumber(layQuery, out layLink) == 0)
            {
                ApiErrorException("CF.QLayerGetLinkNumber");
            }
        }

        /// <summary>
        /// Reads the current record's name through the doubling loop, starting at 256.
        /// </summary>
        public static void QLayerGetName(int layQuery, out string layName)
        {
            StringBuilder buffer = new StringBuilder(MAX_LAYER_NAME);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFQLayerGetNameWF(layQuery, buffer, buffer.Capacity) == 0)
                {
                    ApiErrorException("CF.QLayerGetName");
                }
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            layName = buffer.ToString();
        }

        /// <summary>
        /// Reads the current record's folder, starting from the path-sized buffer.
        /// </summary>
        public static void QLayerGetFolder(int layQuery, out string folder)
        {
            StringBuilder buffer = new StringBuilder(WIN_MAX_PATH);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFQLayerGetFolderWF(layQuery, buffer, buffer.Capacity) == 0)
                {
                    ApiErrorException("CF.QLayerGetFolder");
                }
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            folder = buffer.ToString();
        }

        /// <summary>
        /// Works like QLinkGetAlias but reads the current record; both outputs come from the last
        /// call of the loop.
        /// </summary>
        public static void QLayerGetAlias(int layQuery, out string aliasName, out string relPath)
        {
            StringBuilder aliasBuf = new StringBuilder(WIN_MAX_PATH);
            StringBuilder pathBuf = new StringBuilder(WIN_MAX_PATH);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFQLayerGetAliasWF(layQuery, aliasBuf, aliasBuf.Capacity, pathBuf, pathBuf.Capacity) == 0)
                {
                    ApiErrorException("CF.QLayerGetAlias");
                }
                if (aliasBuf.Length >= aliasBuf.Capacity - 1)
                {
                    aliasBuf.Capacity = aliasBuf.Capacity * 2;
                    complete = false;
                }
                if (pathBuf.Length >= pathBuf.Capacity - 1)
                {
                    pathBuf.Capacity = pathBuf.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            aliasName = aliasBuf.ToString();
            relPath = pathBuf.ToString();
        }

        /// <summary>
        /// Writes the alias and relative path to the current record; a zero result throws.
        /// </summary>
        public static void QLayerSetAlias(int layQuery, string aliasName, string relPath)
        {
            if (M_CF.CFQLayerSetAliasW(layQuery, aliasName, relPath) == 0)
            {
                ApiErrorException("CF.QLayerSetAlias");
            }
        }

        /// <summary>
        /// Returns the extent of the current record as low and high corners.
        /// </summary>
        public static void QLayerGetExtent(int layQuery, out double loX, out double loY, out double hiX, out double hiY)
        {
            if (M_CF.CFQLayerGetExtent(layQuery, out loX, out loY, out hiX, out hiY) == 0)
            {
                ApiErrorException("CF.QLayerGetExtent");
            }
        }

        /// <summary>
        /// Returns the size of the current record; a zero result throws.
        /// </summary>
        public static void QLayerGetSize(int layQuery, out int size)
        {
            if (M_CF.CFQLayerGetSize(layQuery, out size) == 0)
            {
                ApiErrorException("CF.QLayerGetSize");
            }
        }

        /// <summary>
        /// Opens an alias cursor filtered by name pattern and alias type; -1 throws, and the id is
        /// used by the QAlias calls until QAliasClose.
        /// </summary>
        public static int QAliasOpen(int dbid, bool isReadOnly, string aliasFilter, AliasName aliasType)
        {
            int aliasQuery = M_CF.CFQAliasOpenW(dbid, isReadOnly, aliasFilter, aliasType);
            if (aliasQuery == -1)
            {
                ApiErrorException("CF.QAliasOpen");
            }
            return aliasQuery;
        }

        public static void QAliasClose(int aliasQuery)
        {
            if (M_CF.CFQAliasClose(aliasQuery) == 0)
            {
                ApiErrorException("CF.QAliasClose");
            }
        }

        /// <summary>
        /// Takes only the query id, so the native side decides which alias is removed; a zero
        /// result throws.
        /// </summary>
        public static void QAliasRemove(int aliasQuery)
        {
            if (M_CF.CFQAliasRemove(aliasQuery) == 0)
            {
                ApiErrorException("CF.QAliasRemove");
            }
        }

        /// <summary>
        /// Follows the same cursor rules as the layer query: nonzero is true and none of these
        /// calls throw.
        /// </summary>
        public static bool QAliasHasCurrentRecord(int aliasQuery)
        {
            return M_CF.CFQAliasHasCurrentRecord(aliasQuery) != 0;
        }

        public static bool QAliasMoveFirst(int aliasQuery)
        {
            return M_CF.CFQAliasMoveFirst(aliasQuery) != 0;
        }

        public static bool QAliasMoveLast(int aliasQuery)
        {
            return M_CF.CFQAliasMoveLast(aliasQuery) != 0;
        }

        public static bool QAliasMoveNext(int aliasQuery)
        {
            return M_CF.CFQAliasMoveNext(aliasQuery) != 0;
        }

        public static bool QAliasMovePrev(int aliasQuery)
        {
            return M_CF.CFQAliasMovePrev(aliasQuery) != 0;
        }

        /// <summary>
        /// The ref parameter lets the caller's string seed the buffer before the native call, and
        /// the result then replaces it; the doubling loop starts from WIN_MAX_PATH.
        /// </summary>
        public static void QAliasGetName(int aliasQuery, ref string aliasName)
        {
            StringBuilder buffer = new StringBuilder(aliasName, WIN_MAX_PATH);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFQAliasGetNameWF(aliasQuery, buffer, buffer.Capacity) == 0)
                {
                    ApiErrorException("CF.QAliasGetName");
                }
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            aliasName = buffer.ToString();
        }

        /// <summary>
        /// Renames through the alias cursor; a zero result throws.
        /// </summary>
        public static void QAliasSetName(int aliasQuery, string aliasName)
        {
            if (M_CF.CFQAliasSetNameW(aliasQuery, aliasName) == 0)
            {
                ApiErrorException("CF.QAliasSetName");
            }
        }

        /// <summary>
        /// Reads the path with the same ref seeding as QAliasGetName.
        /// </summary>
        public static void QAliasGetPath(int aliasQuery, ref string path)
        {
            StringBuilder buffer = new StringBuilder(path, WIN_MAX_PATH);
            bool complete;
            do
            {
                complete = true;
                if (M_CF.CFQAliasGetPathWF(aliasQuery, buffer, buffer.Capacity) == 0)
                {
                    ApiErrorException("CF.QAliasGetPath");
                }
                if (buffer.Length >= buffer.Capacity - 1)
                {
                    buffer.Capacity = buffer.Capacity * 2;
                    complete = false;
                }
            } while (!complete);
            path = buffer.ToString();
        }

        /// <summary>
        /// Writes the path string through the alias cursor; a zero result throws.
        /// </summary>
        public static void QAliasSetPath(int aliasQuery, string path)
        {
            if (M_CF.CFQAliasSetPathW(aliasQuery, path) == 0)
            {
                ApiErrorException("CF.QAliasSetPath");
            }
        }

        /// <summary>
        /// Reads the expandable flag through the alias cursor; a zero result throws.
        /// </summary>
        public static void QAliasGetExpandable(int aliasQuery, out bool expandable)
        {
            if (M_CF.CFQAliasGetExpandable(aliasQuery, out expandable) == 0)
            {
                ApiErrorException("CF.QAliasGetExpandable");
            }
        }

        /// <summary>
        /// Sets the flag that QAliasGetExpandable reads back.
        /// </summary>
        public static void QAliasSetExpandable(int aliasQuery, bool expandable)
        {
            if (M_CF.CFQAliasSetExpandable(aliasQuery, expandable) == 0)
            {
                ApiErrorException("CF.QAliasSetExpandable");
            }
        }

        /// <summary>
        /// The native side reports the time as an OLE Automation double: whole days plus the time
        /// of day as a fraction, so a fraction of .25 is 6 a.m. DateTime.FromOADate converts it to
        /// an Unspecified-kind DateTime and throws ArgumentException for values outside its range.
        /// </summary>
        public static void QLinkGetModifiedDate(int linkQuery, int layLink, out DateTime modified)
        {
            double oaDate;
            if (M_CF.CFQLinkGetModifiedDate(linkQuery, layLink, out oaDate) == 0)
            {
                ApiErrorException("CF.QLinkGetModifiedDate");
            }
            modified = DateTime.FromOADate(oaDate);
        }

        /// <summary>
        /// Returns the creation time for one layer link, converted the same way and placed in the
        /// out parameter modified.
        /// </summary>
        public static void QLinkGetCreationDate(int linkQuery, int layLink, out DateTime modified)
        {
            double oaDate;
            if (M_CF.CFQLinkGetCreationDate(linkQuery, layLink, out oaDate) == 0)
            {
                ApiErrorException("CF.QLinkGetCreationDate");
            }
            modified = DateTime.FromOADate(oaDate);
        }

        /// <summary>
        /// Returns the modified time of the layer cursor's current record, converted with
        /// FromOADate as above.
        /// </summary>
        public static void QLayerGetModifiedDate(int layQuery, out DateTime modified)
        {
            double oaDate;
            if (M_CF.CFQLayerGetModifiedDate(layQuery, out oaDate) == 0)
            {
                ApiErrorException("CF.QLayerGetModifiedDate");
            }
            modified = DateTime.FromOADate(oaDate);
        }

        /// <summary>
        /// Returns the creation time of the current record through modified, with the same
        /// FromOADate conversion.
        /// </summary>
        public static void QLayerGetCreationDate(int layQuery, out DateTime modified)
        {
            double oaDate;
            if (M_CF.CFQLayerGetCreationDate(layQuery, out oaDate) == 0)
            {
                ApiErrorException("CF.QLayerGetCreationDate");
            }
            modified = DateTime.FromOADate(oaDate);
        }

        /// <summary>
        /// Thrown by every error path in CF. The internal constructor restricts creation to this
        /// assembly, and fn carries the wrapper name passed to ApiErrorException.
        /// </summary>
        public class CFException : ApiException
        {
            internal CFException(string msg, string fn) : base(msg, fn)
            {
            }
        }
    }
}
