namespace Dravarel.MGDS {
using System;
using System.Text;
using System.Runtime.InteropServices;

/// <summary>
/// Static holder for the native entry points of mgdsfiler14.dll. Every import returns an int
/// status, and handles such as file IDs, database IDs and query handles are plain ints issued by
/// the native side. The class is never instantiated.
/// </summary>
internal class M_CF
  {
  /////////////////////////////////////////////////////////////////////////////////
  //                            Metafiles                                        //
  /////////////////////////////////////////////////////////////////////////////////

  // ******** CFGetObjectMetaFile ********
  // Returns the metafile image associated with the specified database object
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode )] public static extern int
  CFGetObjectMetaFileW(
    int fileID,                       // specifies associated display file
    int layLink,                      // specifies handle to the object's layer
    int objLink,                      // specifies link number of the object
    string mfname,                    // specifies metafile to read (must end in ".emf")
    [ In ] ref RECT mfRect,           // specifies window area for metafile
    out IntPtr hMeta );               // receives handle to the metafile

  // ******** CFGetManFileMetaFile ********
  // Returns the specified metafile image associated with the layers and
  // objects in a manuscript file (.lay)
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFGetManFileMetaFileW(
    string filename,                // address of manuscript file name
    string mfname,                  // address of metafile name (must end in ".emf")
    string layFilter,               // specifies comma separated layer alias filter
    string objFilter,               // specifies comma separated object type filter
    [ In ] ref RECT mfRect,         // specifies window area for metafile
    out IntPtr hMeta );             // receives handle to the metafile

  // ******** CFGetWndFileMetaFile ********
  // Returns the specified metafile image associated with layers and objects in a
  // a project window file (.jbf)
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFGetWndFileMetaFileW(
    string prjdir,                  // project directory, "" for default
    string filename,                // address of project window file name
    string mfname,                  // address of metafile name (must end in ".emf" )
    string layFilter,               // specifies comma separated layer alias filter
    string objFilter,               // specifies comma separated object type filter
    [ In ] ref RECT mfRect,         // specifies window area for metafile
    out IntPtr hMeta );	      // receives handle to the metafile

  // ******** CFGetLyrFileMetaFile ********
  /// Returns the specified metafile image associated with objects in a layer file (.lyr)
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFGetLyrFileMetaFileW(
    string prjdir,		      // project directory, "" for default
    int layLink,		      // specifies the layer's handle
    string mfname,		      // specifies the name of the metafile (must end in ".emf")
    string objFilter,	      // specifies comma separated object type filter
    [ In ] ref RECT mfRect,	      // specifies window area for metafile
    out IntPtr hMeta );             // receives handle to the metafile

  // ******** CFGetLyrFilenameMetaFile ********
  // Returns the specified metafile image associated with objects in a layer file (.lyr)
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFGetLyrFilenameMetaFileW(
    string filename,	      // specifies the name of a layer file
    string mfname,	      // specifies the name of the metafile (must end in ".emf")
    string objFilter,	      // specifies comma separated object type filter
    [ In ] ref RECT mfRect,	      // specifies window area for metafile
    out IntPtr hMeta );             // receives handle to the metafile

  // ******** CFGetWindowMetaFile ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFGetWindowMetaFileW(
    string docname,                 // name of process manager
    string wndname,                 // name of window
    string mfname,                  // specifies the name of the metafile
    [ In ] ref RECT mfRect,         // specifies window area for metafile
    out IntPtr hMeta );             // receives handle to the metafile

  /////////////////////////////////////////////////////////////////////////////////
  //                       MGDSFiler Session and Manuscript Files                //
  /////////////////////////////////////////////////////////////////////////////////

  // ******** CFInitialise ********
  // Initialise MGDS Filer
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFInitialise( );

  // ******** CFShutdown ********
  // Close down the MGDS Filer
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFShutdown( );

  // ******** CFOpenManFile ********
  // Opens an manuscript file per sub directory as a database file
  // using a non-destructive method
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFOpenManFileW(
    string manFileName );		// .cam

  // ******** CFCloseManFile ********
  // Close a previously opened exposure or cam file
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFCloseManFile(
    int fileID );                 // handle to exposure or cam file

  // ******** CFFindFirstObjectWF ********
  // Finds links to MGDS Data contained in a manuscript file
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFFindFirstObjectWF(
    int fileID,
    FindObject flags,
    StringBuilder layName_sb, ref int layLink,
    StringBuilder objName_sb, ref int objLink );

  // ******** CFFindNextObjectWF ********
  // Searches for subsequent objects in a manuscript file.  The file
  // search must first have been initialized with CFFindFirstObject
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFFindNextObjectWF(
    int fileID,
    StringBuilder layName_sb, out int layLink,
    StringBuilder objName_sb, out int objLink );

  // ******** CFFindFirstPrjLayer ********
  // Finds the first layer from the MGDS Project File.
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFFindFirstPrjLayerW(
    string dbName,
    string layName,
    string mnem, string mnemval );

  // ******** CFFindNextPrjLayer ********
  // Finds subsequent layers in the MGDS Project file.
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFFindNextPrjLayer();

  // ******** CFIsLayerOwned ********
  // Returns true if the specified layer is owned by a database file
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFIsLayerOwnedW(
    string dbName, int llink );

  /////////////////////////////////////////////////////////////////////////////////
  //                          MGDSFiler Project Files                            //
  /////////////////////////////////////////////////////////////////////////////////

  // ******** CFOpenWndFile ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFOpenWndFileW(
    string wndFileName );		// project window file (.jbf)

  // ******** CFCloseWndFile ********
  // Close a previously opened project file
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFCloseWndFile(
    int fileID );                 // handle to project file

  // ******** CFGetWndPhaseFirst ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFGetWndPhaseFirstWF(
    int fileID,
    out int llink,
    StringBuilder phaseLabel_sb, int phaseLabel_max );

  // ******** CFGetWndPhaseNext ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFGetWndPhaseNextWF(
    int fileID,
    out int llink,
    StringBuilder phaseLabel_sb, int phaseLabel_max );

  // ******** CFGetLayerNameFromLink ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFGetLayerNameFromLinkWF(
    string dbName,
    int llink,
    StringBuilder layName_sb, int layName_max );

  // ******** CFGetLayerLabelFromLink ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFGetLayerLabelFromLinkWF(
    string dbName,
    int llink,
    StringBuilder layLabel_sb, int layLabel_max );

  // ******** CFGetWndLabel ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFGetWndLabelWF(
    string wndFile,
    StringBuilder wndLabel_sb, int wndLabel_max );

  /////////////////////////////////////////////////////////////////////////////////
  //                            MGDSFiler Databases                              //
  /////////////////////////////////////////////////////////////////////////////////

  // ******** CFDBCreate ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBCreateW(
    string dbFilename,
    string dwVersion, string dbDescription );

  // ******** CFDBOpen ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBOpenW(
    string dbFilename );

  // ******** CFDBClose ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBClose(
    int dbid );

  // ******** CFDBSystemRangeGet ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBSystemRangeGet(
    int dbid, out int startLink, out int endLink, out bool inEffect );

  // ******** CFDBSystemRangeSet ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBSystemRangeSet(
    int dbid, int startLink, int endLink, bool inEffect );

  // ******** CFDBSystemNextLinkGet ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBSystemNextLinkGet(
    int dbid, out int nextLink );

  // ******** CFDBSystemVersionGet ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBSystemVersionGetWF(
    int dbid, 
    StringBuilder dbVersion_sb, int dbVersion_max );

  // ******** CFDBSystemDescriptionGet ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBSystemDescriptionGetWF(
    int dbid, 
    StringBuilder dbDescription_sb, int dbDescription_max );

  // ******** CFDBSystemDescriptionSet ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBSystemDescriptionSetW(
    int dbid, 
    string dbDescription );

  // ******** CFDBSystemSearchPathGet ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBSystemSearchPathGetWF(
    int dbid, 
    StringBuilder dbSearchPath_sb, int dbSearchPath_max );

  // ******** CFDBSystemSearchPathSet ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBSystemSearchPathSetW(
    int dbid, 
    string dbSearchPath );

  // ******** CFDBSystemGUIDGet ********
  // Gets the GUID for the database. The guid can be used to test if two open databases refer to the same
  // filename. Required buffer size 40.
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBSystemGUIDGetWF(
    int dbid,
    StringBuilder dbGuid_sb, int dbGuid_max );

  // ******** CFDBSystemOriginGet ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBSystemOriginGet(
    int dbid, out double orgx, out double orgy, out double orgz );

  // ******** CFDBSystemOriginSet ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBSystemOriginSet(
    int dbid, double orgx, double orgy, double orgz );

  // ******** CFDBAliasAdd ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBAliasAddW(
    int dbid,
    string aliasName, AliasName aliasType, bool expandable, string physical );

  // ******** CFDBAliasDeref ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBAliasDerefWF(
    int dbid,
    string aliasName, AliasName aliasType,
    out bool expandable,
    StringBuilder physical_sb, int physical_max );

  // ******** CFDBMakeAbsolute ********
  // Makes the Relative path of a file into an Absolute path.
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFDBMakeAbsoluteWF(
    int dbid,
    string fileName,
    StringBuilder physical_sb, int physical_max );

  /////////////////////////////////////////////////////////////////////////////////
  //                     MGDSFiler Link Query Functions                          //
  /////////////////////////////////////////////////////////////////////////////////

  // ******** CFQLinkOpen ********
  // Open link query on a given database
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLinkOpen(
    int dbid,
    bool isReadOnly );				// use read only mode

  // ******** CFQLinkClose ********
  // Close a link query
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLinkClose(
    int linkQuery );                              // handle to a link query

  // ******** CFQLinkHasEntry ********
  // Returns non-zero if the given link is an entry in the Link Table
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLinkHasEntry(
    int linkQuery,				// handle to a link query
    int layLink );				// the link to test

  // ******** CFQLinkGetName ********
  // Returns the name of the database associated with a link
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLinkGetNameWF(
    int  linkQuery,				// handle to a link query
    int  layLink,				// the link number to the name
    StringBuilder layName_sb, int layName_max );// a pointer to the name

  // ******** CFQLinkGetFolder ********
  // Returns the folder search path of the database associated with a link
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLinkGetFolderWF(
    int  linkQuery,				// handle to a link query
    int  layLink,				// the link number
    StringBuilder folder_sb, int folder_max );

  // ******** CFQLinkGetAlias ********
  // Returns the alias name and the relative path (as might be seen in a dialog
  // box or list of lay files in a window).
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLinkGetAliasWF(
    int linkQuery,				// handle to a link query
    int layLink,				// link to return information about
    StringBuilder aliasName_sb, int aliasName_max,
    StringBuilder relPath_sb, int relPath_max );

  // ******** CFQLinkSetAlias ********
  // Change the current alias and relative path of a link record
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLinkSetAliasW(
    int linkQuery,				// handle to a link query
    int layLink,				// link to move
    string aliasName, string relPath );

  // ******** CFQLinkGetExtent ********
  // Returns the maximum extent for the items in the layer with the link given
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLinkGetExtent(
    int linkQuery,				// handle to a link query
    int layLink,				// link to return information about
    out double loX, out double loY, out double hiX, out double hiY );

  // ******** CFQLinkGetSize ********
  // Returns size for the items in the layer with the link given
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLinkGetSize(
    int linkQuery,				// handle to a link query
    int layLink,					// link to return information about
    out int size );

  /////////////////////////////////////////////////////////////////////////////////
  //                     MGDSFiler Layer Query Functions                         //
  /////////////////////////////////////////////////////////////////////////////////

  // ******** CFQLayerOpen ********
  // Open layer query on a given database, apply filter masks to alias name
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLayerOpenW(
    int  dbid,
    bool isReadOnly,					// use read only mode
    string layFilter,
    string aliasFilter );

  // ******** CFQLayerClose ********
  // Close a layer query
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLayerClose(
    int layQuery );					// handle to a layer query

  // ******** CFQLayerHasCurrentRecord ********
  // Returns non-zero if the layer query is on an entry
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLayerHasCurrentRecord( // true if within record set
    int layQuery );					// handle to a layer query

  // ******** CFQLayerMoveFirst ********
  // Move the open layer query to the beginning of the record set
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLayerMoveFirst( // true if within record set
    int layQuery );					// handle to a layer query

  // ******** CFQLayerMoveLast ********
  // Move the open layer query to the end of the record set
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLayerMoveLast( // true if within record set
    int layQuery );					// handle to a layer query

  // ******** CFQLayerMoveNext ********
  // Move the open layer query to the next record in the record set
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLayerMoveNext( // true if within record set
    int layQuery );					// handle to a layer query

  // ******** CFQLayerMovePrev ********
  // Move the open layer query to the previous record in the record set
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLayerMovePrev( // true if within record set
    int layQuery );					// handle to a layer query

  // ******** CFQLayerGetLinkNumber ********
  // Returns the link number for the current layer query record
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLayerGetLinkNumber(
    int layQuery,					// handle to a layer query
    out int layLink );					// return local link number here

  // ******** CFQLayerGetName ********
  // Returns the name of the database associated with current record (in layer query)
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLayerGetNameWF(
    int layQuery,					// handle to a layer query
    StringBuilder layName_sb, int layName_max );

  // ******** CFQLayerGetFolder ********
  // Returns the folder search path of the database associated with current record
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLayerGetFolderWF(
    int layQuery,					// handle to a layer query
    StringBuilder folder_sb, int folder_max );

  // ******** CFQLayerGetAlias ********
  // Returns the alias name and the relative path (as might be seen in a dialog
  // box or list of lay files in a window).
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLayerGetAliasWF(
    int layQuery,
    StringBuilder aliasName_sb, int aliasName_max,
    StringBuilder relPath_sb, int relPath_max );

  // ******** CFQLayerSetAlias ********
  // Change the current alias and relative path of a link record
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLayerSetAliasW(
    int layQuery,					// handle to a layer query
    string aliasName, string relPath );

  // ******** CFQLayerGetExtent ********
  // Returns the maximum extent for the items in the current record in the layer query
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLayerGetExtent(
    int layQuery,					// handle to a layer query
    out double loX, out double loY, out double hiX, out double hiY );

  // ******** CFQLayerGetSize ********
  // Returns size for the items in the layer with the link given
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLayerGetSize(
    int layQuery,			// handle to a link or layer query
    out int size );			// relative size >= 1, >1 layer larger than the system origin

  /////////////////////////////////////////////////////////////////////////////////
  //                     MGDSFiler Alias Query Functions                         //
  /////////////////////////////////////////////////////////////////////////////////

  // ******** CFQAliasOpen ********
  // Open alias query on a given database, apply filter masks to alias name
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQAliasOpenW(
    int dbid,					// database handle
    bool isReadOnly,				// use read only mode
    string aliasFilter,				// filter name to select alias, null, return all
    AliasName aliasType );			// alias type Transform, Field, CIFFile

  // ******** CFQAliasClose ********
  // Close an alias query
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQAliasClose(
    int aliasQuery );                             // handle to an alias query

  // ******** CFQAliasRemove ********
  // Removes the current alias in an object alias query
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQAliasRemove(
    int aliasQuery );                             // handle to an alias query

  // ******** CFQAliasHasCurrentRecord ********
  // Returns non-zero if the alias query is on an entry
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQAliasHasCurrentRecord(
    int aliasQuery );                             // handle to an alias query

  // ******** CFQAliasMoveFirst ********
  // Move the open alias query to the beginning of the record set
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQAliasMoveFirst(
    int aliasQuery );                             // handle to an alias query

  // ******** CFQAliasMoveLast ********
  // Move the open alias query to the end of the record set
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQAliasMoveLast(
    int aliasQuery );                             // handle to an alias query

  // ******** CFQAliasMoveNext ********
  // Move the open alias query to the next record in the record set
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQAliasMoveNext(
    int aliasQuery );				// handle to an alias query

  // ******** CFQAliasMovePrev ********
  // Move the open alias query to the previous record in the record set
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQAliasMovePrev(
    int aliasQuery );				// handle to an alias query

  // ******** CFQAliasGetName ********
  // Returns a pointer to the alias name associated with current record
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQAliasGetNameWF(
    int  aliasQuery,				// handle to an alias query
    StringBuilder aliasName_sb, int aliasName_max );

  // ******** CFQAliasSetName ********
  // Renames an alias or field association
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQAliasSetNameW(
    int aliasQuery,				// handle to an alias query
    string aliasName );

  // ******** CFQAliasGetPath ********
  // Returns a pointer to the path associated with current record
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQAliasGetPathWF(
    int  aliasQuery,				// handle to an alias query
    StringBuilder path_sb, int path_max );

  // ******** CFQAliasSetPath ********
  // Changes the path associated with current record
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQAliasSetPathW(
    int  aliasQuery,				// handle to an alias query
    string path );

  // ******** CFQAliasGetExpandable ********
  // Returns non-zero if the alias is expandable
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQAliasGetExpandable(
    int aliasQuery,				// handle to an alias query
    out bool expandable );

  // ******** CFQAliasSetExpandable ********
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQAliasSetExpandable(
    int aliasQuery,				// handle to an alias query
    bool expandable );

  /////////////////////////////////////////////////////////////////////////////////
  //                     MGDSFiler Date/Time Query Functions                         //
  /////////////////////////////////////////////////////////////////////////////////

  // ******** CFQLinkGetModifiedDate ********
  // Returns date/time the result data within a Link layer was last modified
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLinkGetModifiedDate(
      int linkQuery,				// handle to a link query
      int layLink,				// the link for the database to test
      out double modified );			// date/time of the last date modified

  // ******** CFQLinkGetCreationDate ********
  // Returns date/time the result data within a Link layer was created 
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLinkGetCreationDate(
      int linkQuery,				// handle to a link query
      int layLink,				// the link for the database to test
      out double modified );			// date/time of the creation date

  // ******** CFQLayerGetModifiedDate ********
  // Returns date/time the link layer was last modified
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLayerGetModifiedDate(
      int layQuery,				// handle to a layer query
      out double modified );			// date/time of the last date modified

  // ******** CFQLayerGetCreationDate ********
  // Returns date/time the database definition was created
  [DllImport( "mgdsfiler14.dll", CharSet=CharSet.Unicode ) ] public static extern int
  CFQLayerGetCreationDate(
      int layQuery,				// handle to a layer query
      out double modified );			// date/time of the creation date

  /// <summary>
  /// The private constructor stops instances being made, since every member is a static extern
  /// declaration.
  /// </summary>
  private M_CF() {}
}//M_CF

/// <summary>
/// The native RECT layout, copied from a System.Drawing.Rectangle.
/// </summary>
[StructLayout( LayoutKind.Sequential )]
internal struct RECT
  {
  public int left;
  public int top;
  public int right;
  public int bottom;

  public RECT( ref System.Drawing.Rectangle r )
    {
    left = r.Left;
    top = r.Top;
    right = r.Right;
    bottom = r.Bottom;
    }
  }
}//Dravarel.MGDS
