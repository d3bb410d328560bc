namespace Dravarel.MGDS
{

    /// <summary>
    /// Defines error types that are raised by MicroGDS.
    /// </summary>
    [System.Serializable]
    public enum AppError
    {
        // Low level errors - normally recoverable

        /// <summary>
        /// An unspecified error occurred.
        /// </summary>
        UnknownError = 0,
        /// <summary>
        /// A call argument was not the expected data type.
        /// </summary>
        ArgumentUnpackFail = 100,
        /// <summary>
        /// A return value was not the expected data type.
        /// </summary>
        ArgumentPackFail = 101,
        /// <summary>
        /// A call was made specifying an unrecognized command.
        /// </summary>
        UnknownFunction = 102,
        /// <summary>
        /// A call was made prior to making an initial connection to MicroGDS. Check that the program used to run your application is compatible with your version of MicroGDS. Ensure that the initial conversation was restarted as necessary.
        /// </summary>
        NoConversation = 200,
        /// <summary>
        /// MicroGDS is unable to perform the requested action as its internal event queue is full. Wait a moment and re-attempt the call.
        /// </summary>
        MaxEventExceeded = 201,
        /// <summary>
        /// An attempt was made to show a modal dialog but the main MicroGDS window is not active. Ensure that the MicroGDS main window is not minimised.
        /// </summary>
        NoMainframeWindow = 202,
        /// <summary>
        /// A call was made to show a dialog box, but either a modal dialog box or a modal macro window is open. Provide a mechanism for closing the window or release the macro dialog control service validation.
        /// </summary>
        MicroGdsIsModal = 203,
        /// <summary>
        /// A attempt was made to show a pop-up menu, but there already exists one active. Close the other menu before starting a new one.
        /// </summary>
        NoFreeMenuEvent = 204,
        /// <summary>
        /// A call was made requiring a drawing to be open but none was. Open a drawing before attempting the action.
        /// </summary>
        RequiresDocument = 205,
        /// <summary>
        /// An error was encountered when attempting to read from or write to a file. Ensure that the specified file name is valid, and that you have appropriate privileges to read from or write to the file.
        /// </summary>
        FileError = 206,
        /// <summary>
        /// An attempt was made to send a command without connection or the connection was invalid. Start a Micro Gds instance and/or ensure that the connection is valid.
        /// </summary>
        NoActiveMGds = 207,
        /// <summary>
        /// An error was experienced while setting up a communications link with MicroGDS. Re-attempt this call, shutting down any other instances of  MicroGDS if possible. If the error persists, this indicates a configuration or installation issue, contact customer support.
        /// </summary>
        CommSetupFail = 208,
        /// <summary>
        /// An API call failed because of concurrent access to the single MicroGDS non-windows web service.
        /// </summary>
        ConversationActive = 209,
        /// <summary>
        /// The API binaries executing were not compatible with the current MicroGDS instance. Synchronise the two API versions and re-attempt the call.
        /// </summary>
        ConversationVersionMismatch = 210,
        // Mid level errors - usually user-level problems
        /// <summary>
        /// A call was made requiring a multi-user drawing but the open drawing is not multi-user. Open or change the current drawing to a multi-user drawing if possible, or advise end user to change the drawing.
        /// </summary>
        RequiresMultiUser = 300,
        /// <summary>
        /// A call was made requiring a renderer but no renderer was configured. Configure a renderer if possible, or advise end user of missing rendering API. Until a renderer is added to the software configuration, the call will continue to be unsupported. Additionally, no new calls for that magnetic media type can be made.
        /// </summary>
        RequiresRenderer = 301,
        /// <summary>
        /// A non-fatal error occurred. Check drawing for unexpected results. Consult progress bar and/or scene data.
        /// </summary>
        NotAvailable = 302,
        /// <summary>
        /// A call was made requiring solid modelling but the feature was not available. Ensure that solid modelling is enabled if supported on the platform, or that on systems that support it, it's a customer-desired feature.
        /// </summary>
        RequiresSolids = 303,
        /// <summary>
        /// A call was made requiring a single-user drawing but the open drawing is not single-user. Open or change the current drawing to a single-user drawing.
        /// </summary>
        RequiresSingleUser = 304,
        /// <summary>
        /// The indicated drawing is locked.
        /// </summary>
        WindowLocked = 305,
        /// <summary>
        /// The indicated window is not available.
        /// </summary>
        InvalidWndName = 306,
        // High level errors - API caller problems
        /// <summary>
        /// MicroGDS was asked to do something with an invalid parameter.
        /// </summary>
        InvalidParameter = 1000,
        /// <summary>
        /// An error was experienced while adding template entries.
        /// </summary>
        TemplateAddFail = 1001,
        /// <summary>
        /// A request to template an entity was made, but the requested template definition was not found (FindTPL).
        /// </summary>
        TemplateFindFail = 1002,
        /// <summary>
        /// A request to access a line style was made, but it was not found.
        /// </summary>
        CantFindStyle = 1003,
        /// <summary>
        /// A request to access a Mnemonic code was made, but it was not found, or a used to attempt to save an entity their existing mnemonic was valid but no longer present in the drawing.
        /// </summary>
        CantFindMnem = 1004,
        /// <summary>
        /// A attempt to access a file for writing failed; check path, permissions or if file in use by another program.
        /// </summary>
        FileCreateError = 1005,
        /// <summary>
        /// A received file was incompatible with the file type; the file extension was unrecognized, or the binary file had an invalid tag. Remove file or cancel import.
        /// </summary>
        FileReadError = 1006,
        /// <summary>
        /// An error occurred when attempting to modify an open file.
        /// </summary>
        FileWriteError = 1007,
        /// <summary>
        /// An error occurred because the data imported contained multi-user structures but the format did not allow them.
        /// </summary>
        FileTypeMultiUser = 1008,
        /// <summary>
        /// An error occurred because the program asked for and open or close with an unrecognized format type.
        /// </summary>
        FileTypeInvalid = 1009,
        /// <summary>
        /// An error occurred when attempting to save a file when the relative path option was used. The new path was not located on the same volume as the current 'home directory', which would make backing references from the new location impossible.
        /// </summary>
        FileLocationInvalid = 1010,
        /// <summary>
        /// An error occurred when attempting to import a TIFF file that requested an unsupported compression algorithm.
        /// </summary>
        RasterTiffCompress = 1011,
        /// <summary>
        /// An extent was requested containing inappropriate numbers.
        /// </summary>
        InvalidExtent = 1012,
        /// <summary>
        /// A function required a scan in mode operation, but the current mode was 'navigate' or 'select'.
        /// </summary>
        NoActiveScan = 1013,
        /// <summary>
        /// A request to show a drawing failed because the drawing was not open. Open the drawing before executing the action.
        /// </summary>
        CantFindDoc = 1014,
        /// <summary>
        /// A error occurred when attempting to show a document window.
        /// </summary>
        DocActivateFail = 1015,
        /// <summary>
        /// A request to close a macro toolbar was requested which was not open.
        /// </summary>
        CantFindTBar = 1016,
        /// <summary>
        /// A request cannot be completed due to memory limitations. Reduce the scope of the request if possible to alleviate memory pressure. Memory limitations are usually API and system specific and resolvable by API changes or changing the call to execute within a single transaction, or limiting the data element scope; for example by sorting content into a temporary drawing, and piecemeal processing from there with many transactions rather than one.
        /// </summary>
        NoMemory = 1017,
        /// <summary>
        /// An object link was requested for a non-instance object.
        /// </summary>
        CurObjNotInstance = 1018,
        /// <summary>
        /// A primitive link was requested for a non-clump object.
        /// </summary>
        CurPriNotClump = 1019,
        /// <summary>
        /// A primitive link was requested for a non-line object.
        /// </summary>
        CurPriNotLine = 1020,
        /// <summary>
        /// A primitive link was requested for a non-text object.
        /// </summary>
        CurPriNotText = 1021,
        /// <summary>
        /// A primitive link was requested for a window phase.
        /// </summary>
        CurPriNotWndPho = 1022,
        /// <summary>
        /// A request was made for which there was no link to a current primitive. Create a current primitive.
        /// </summary>
        NoCurPri = 1023,
        /// <summary>
        /// A request was made for which there was no link to a current object. Create a current object.
        /// </summary>
        NoCurObj = 1024,
        /// <summary>
        /// A request was made for which there was no link to a current layer. Create a current layer.
        /// </summary>
        NoCurLay = 1025,
        /// <summary>
        /// An attempt to link was made from a parent object to a child primitive that was not in that object.
        /// </summary>
        InvalidPriLink = 1026,
        /// <summary>
        /// An attempt to link was made from a parent layer to a child object that was not in that layer.
        /// </summary>
        InvalidObjLink = 1027,
        /// <summary>
        /// An attempt to link was made from a parent drawing to a child layer that was not in that drawing.
        /// </summary>
        InvalidLayLink = 1028,
        /// <summary>
        /// Phase numbers for layers and objects are restricted to values between 6 and 16383; for windows, between 0 and 16383.
        /// </summary>
        InvalidPhaseNum = 1029,
        /// <summary>
        /// Object names must have the format '&lt;six digits&gt;.&lt;six alphanumerics&gt;'.
        /// </summary>
        InvalidObjName = 1030,
        /// <summary>
        /// Layer Paths are typically of the form /LAYER_OTHER/LAYER_LOCAL.
        /// </summary>
        InvalidLayName = 1031,
        /// <summary>
        /// Mnemonic are restricted to a length between 6 to 8 characters.
        /// </summary>
        InvalidMnemName = 1032,
        /// <summary>
        /// Name aliases must not be of length zero.
        /// </summary>
        InvalidAlias = 1033,
        /// <summary>
        /// Primitives owned by another object can not be edited individually; try accessing the element as part of the owner object's structure or editing the complete object.
        /// </summary>
        PriNotEditable = 1034,
        /// <summary>
        /// Objects owned by another layer can not be edited individually; try accessing the element as part of the owner layer's structure or editing the complete layer.
        /// </summary>
        ObjNotEditable = 1035,
        /// <summary>
        /// Layers owned by another drawing can not be edited individually; try accessing the element as part of the owner drawing's structure or editing the complete drawing.
        /// </summary>
        LayNotEditable = 1036,
        /// <summary>
        /// A layer with dependents expected by the client could not be found in the drawing.
        /// </summary>
        DependentLayersNotOwned = 1037,
        /// <summary>
        /// The requested phase change failed. Objects can not be changed if they are locked; ensure the style is unlocked first.
        /// </summary>
        PhaseModifyFail = 1038,
        /// <summary>
        /// Layers accessed from dependents are read only and can not have their phase modified. Send full path, or connect to the layer at the root of the hierarchy and re-attempt call.
        /// </summary>
        PhaseLinkedToBadLay = 1039,
        /// <summary>
        /// Unable to select the layer because it was not be found.
        /// </summary>
        SetCurLayFailed = 1040,
        /// <summary>
        /// Unable to select the object because it was not be found.
        /// </summary>
        SetCurObjFailed = 1041,
        /// <summary>
        /// An error was encountered creating mew objects and moving graphics to them.
        /// </summary>
        ObjCreateFailed = 1042,
        /// <summary>
        /// An error was encountered copying objects to another container.
        /// </summary>
        ObjExtCopyFailed = 1043,
        /// <summary>
        /// An error was encountered creating new layers.
        /// </summary>
        LayCreateFailed = 1044,
        /// <summary>
        /// An error was encountered opening new layers.
        /// </summary>
        LayOpenFailed = 1045,
        /// <summary>
        /// A request to link to an additional layer failed because the drawing was not the owner.
        /// </summary>
        LayNotInDrawing = 1046,
        /// <summary>
        /// An error was encountered when attempting to darken and remove dependents from a layer.
        /// </summary>
        LayDisownFail = 1047,
        /// <summary>
        /// An error occurred while attempting to brighten and attach dependents to a layer.
        /// </summary>
        LayOwnFail = 1048,
        /// <summary>
        /// An error was encountered while locking or unlocking line styles from modification in the main style table.
        /// </summary>
        StyleLockFail = 1049,
        /// <summary>
        /// An error was encountered when the call required display or modification of a scene .DRG drawing file, but either the file was not found or a message window sub-phase was requested.
        /// </summary>
        CantFindDrg = 1050,
        /// <summary>
        /// An error was encountered when the call required display or modification of a window, but the window was not saved.
        /// </summary>
        RequiresSavedWindow = 1051,
        /// <summary>
        /// A request was made that required an active drawing but no current drawing existed.
        /// </summary>
        RequiresActiveDrawing = 1052,
        /// <summary>
        /// The call requires a previously user selected set of objects, primitives or points but no selection existed.
        /// </summary>
        RequiresSelection = 1053,
        /// <summary>
        /// A 3D viewpoint is required for the call requested.
        /// </summary>
        Requires3DView = 1054,
        /// <summary>
        /// An attempt to transform the size of text or attribute fields resulted in there being no height text available. AutoCAD format text has a minimum height below which MicroGDS can not represent the text.
        /// </summary>
        InvalidTransform = 1055,
        /// <summary>
        /// The maximum length text entity format is 256 characters.
        /// </summary>
        TextTooLong = 1056,
        /// <summary>
        /// The current line failed to accept an additional point as the MicroGDS maximum line points of 1023 had been reached.
        /// </summary>
        CurLineFull = 1057,
        /// <summary>
        /// An error occurred when attempting to remove a vertex; perhaps the line started off as having zero length?
        /// </summary>
        CantDelVertex = 1058,
        /// <summary>
        /// Object was not solid where the operation requested it; perhaps an open polyline or a surface?
        /// </summary>
        OpsNotSolid = 1059,
        /// <summary>
        /// The object selected for a boolean operation failed.
        /// </summary>
        BooleanFailed = 1060,
        /// <summary>
        /// The results of the boolean operation failed.
        /// </summary>
        BooleanResultsFailed = 1061,
        /// <summary>
        /// The extrusion operation failed.
        /// </summary>
        ExtrudeFailed = 1062,
        /// <summary>
        /// The swept path operation failed.
        /// </summary>
        SweepFailed = 1063,
        /// <summary>
        /// The resolved operation failed.
        /// </summary>
        RevolveFailed = 1064,
        /// <summary>
        /// The fragment selected failed.
        /// </summary>
        FragmentFailed = 1065,
        /// <summary>
        /// The hatching for the object requested failed.
        /// </summary>
        HatchFailed = 1066,
        /// <summary>
        /// An error occurred during the gluing of surfaces.
        /// </summary>
        GlueFailed = 1067,
        /// <summary>
        /// An attempt to merge lines together failed.
        /// </summary>
        JoinFailed = 1068,
        /// <summary>
        /// An attempt to detect the intersection of two objects failed.
        /// </summary>
        IntersectFailed = 1069,
        /// <summary>
        /// An attempt to trim part of a line off of another failed.
        /// </summary>
        TrimFailed = 1070,
        /// <summary>
        /// An error was experienced while arraying objects along discrete points.
        /// </summary>
        ArrayPathFailed = 1071,
        /// <summary>
        /// An error was experienced when arraying objects in a  polar pattern.
        /// </summary>
        ArrayPolarFailed = 1072,
        /// <summary>
        /// An error was experienced when arraying objects in a rectangular pattern.
        /// </summary>
        ArrayRectFailed = 1073,
        /// <summary>
        /// An attempt to redo an undone action failed.
        /// </summary>
        RedoFail = 1074,
        /// <summary>
        /// An attempt to undo an action failed.
        /// </summary>
        UndoFail = 1075,
        /// <summary>
        /// An attempt to retrieve attribute field definitions failed.
        /// </summary>
        GetAttDataFail = 1076,
        /// <summary>
        /// An attempt to set attribute field definitions failed.
        /// </summary>
        SetAttDataFail = 1077,
        /// <summary>
        /// An attempt to add an attribute to an object failed. Mnemonic must exist in drawing first.
        /// </summary>
        InvalidMnemonic = 1078,
        /// <summary>
        /// An error was encountered snapping to the grid.
        /// </summary>
        SnapFailed = 1079,
        /// <summary>
        /// An error was encountered snapping to the grid; code not supported.
        /// </summary>
        SnapCodeInvalid = 1080,
        /// <summary>
        /// An error was experienced while setting up the printer device.
        /// </summary>
        PrnSetupFailed = 1081,
        /// <summary>
        /// An error was experienced while retrieving the printer settings.
        /// </summary>
        GetPrnSettingFailed = 1082,
        /// <summary>
        /// An error was experienced while printing.
        /// </summary>
        PrintFailed = 1083,
        /// <summary>
        /// An error was encountered rendering to the raster format.
        /// </summary>
        RenderFileFailed = 1084,
        /// <summary>
        /// An error was encountered while refreshing the rendered scene.
        /// </summary>
        RenderUpdateFailed = 1085,
        /// <summary>
        /// An attempt to add a menu to the application failed.
        /// </summary>
        MenuAddFail = 1086,
        /// <summary>
        /// An attempt to remove a menu from the application failed.
        /// </summary>
        MenuRemFail = 1087,
        /// <summary>
        /// An attempt to load a menu file failed.
        /// </summary>
        MenuLoadFail = 1088,
        /// <summary>
        /// MicroGDS <b>Select</b> space allows only one primitive, polyline feature or entity object can be selected on a window at a time.
        /// </summary>
        AlreadySelected = 1089,
        /// <summary>
        /// An error was experienced attempting to unselect a <b><c>NULL</c></b> object.
        /// </summary>
        NotSelected = 1090,
        /// <summary>
        /// An attempt was made to create a new object by using the Extended Copy procedure but one or more of the objects could not be 'clumped'. Simple-connected component solid objects are formed from a single outer boundary plus zero or more inner boundaries ('holes'). As with AutoCAD regions, the boundaries must form closed curves; they may be touching but must not otherwise cross one another.
        /// </summary>
        ClumpFailed = 1091,
        /// <summary>
        /// An attempt to unclump a solid resulted in an error.
        /// </summary>
        UnclumpFailed = 1092,
        /// <summary>
        /// Scan ins are defined in terms of two diagonally opposite corners; a line with fewer than two vertices has to be regarded as unsatisfactory.
        /// </summary>
        ScanNeedsLine = 1093,
        /// <summary>
        /// An attempt to get a current selection failed.
        /// </summary>
        SelRetrieveFail = 1094,
        /// <summary>
        /// This operation needs a closed line as the defining element: any shape can be closed by simply copying its sole vertex and pasting the copy at the end of the line.
        /// </summary>
        RequiresClosedLine = 1095,
        /// <summary>
        /// Readonly drawing unable to edit entities.
        /// </summary>
        ReadonlyDrawing = 1096,
        /// <summary>
        /// An error occured while attempting to paste an element into a drawing from the clipboard.
        /// </summary>
        ClipboardPasteFailed = 1097,
        /// <summary>
        /// A item was requested from a line style table  but the index was not found.
        /// </summary>
        InvalidStyleName = 1098,
        /// <summary>
        /// A window undershoot is a pixel pattern in the immediate neighbourhood of a vector crossing.
        /// </summary>
        UndershtInv = 1099,
        /// <summary>
        /// An error was encountered while attempting to save a scanned in image.
        /// </summary>
        ScanBroken = 1100,
        /// <summary>
        /// An error occurred when attempting a operation against a named toolbar which was not found.
        /// </summary>
        InvalidTBarName = 1101,
        /// <summary>
        /// An attempt  to add a button to a toolbar was rejected.
        /// </summary>
        TbarCreateFailed = 1102,
        /// <summary>
        /// An attempt to remove a toolbar button failed.
        /// </summary>
        TbarDeleteFailed = 1103,
        /// <summary>
        /// An attempt to add a toolbar failed.
        /// </summary>
        TbarAddFail = 1104,
        /// <summary>
        /// An error was encountered creating a new toolbar button.
        /// </summary>
        TbarNoButton = 1105,
        /// <summary>
        /// An  error was experienced removing the requested toolbar.
        /// </summary>
        TbarRemFail = 1106,
        /// <summary>
        /// When a current window action selects the menu control, a menu id must be written to it.
        /// </summary>
        TbarNotControl = 1107,
        /// <summary>
        /// When a current window action selects the dropdown control, text must be recorded against it.
        /// </summary>
        TbarNotComboBox = 1108,
        /// <summary>
        /// An error was encountered when attempting to access the specified menu item; it was not found in the MicroGDS menu system.
        /// </summary>
        MenuItemNotFound = 1109,
        /// <summary>
        /// Display of a new photo failed.
        /// </summary>
        LinePhotoFail = 1111,
        /// <summary>
        /// Inappropriate number of vertices were found creating an object.
        /// </summary>
        ScanPolyLT2 = 1112,
        /// <summary>
        /// An operation failed because it requires a reference viewpoint, but there was not one (2dView).
        /// </summary>
        Requires2DView = 1113,
        /// <summary>
        /// An operation failed due to insufficient precision on the sketch data being acceptable; ensure that the view is sufficiently zoomed in.
        /// </summary>
        PointsTooClose = 1114,
        /// <summary>
        /// An operation failed because it is altogether not possible (resulting in zero length entities, or zero vertices for example).
        /// </summary>
        ImpossibleConstruct = 1115,
        /// <summary>
        /// An error occurred during drag effects loop.
        /// </summary>
        GraphicsMoveWarn = 1116,
        /// <summary>
        /// A call specified a window name that was not found.
        /// </summary>
        WindowNotFound = 1117,
        /// <summary>
        /// An operation failed because the window was in use.
        /// </summary>
        WindowIsOpen = 1118,
        /// <summary>
        /// An attempt was made to denote a window as a project drawing, but one already exists.
        /// </summary>
        WindowIsPrincipal = 1119,
        /// <summary>
        /// An attempt was made to close a window with a call, but the current window was open.
        /// </summary>
        CantCloseView = 1120,
        /// <summary>
        /// An operation failed because the window needed to be unsaved.
        /// </summary>
        RequiresUnsavedWindow = 1121,
        /// <summary>
        /// A new window was being specified, but a existing window already had matching name.
        /// </summary>
        DrawingNameExists = 1122,
        /// <summary>
        /// An attempt was made to restore a window view to a previously saved state, but was not found.
        /// </summary>
        SetPrevViewFailed = 1123,
        /// <summary>
        /// An operation required a parallel projection 3D view geometry.
        /// </summary>
        Need3DParallelProjection = 1124,
        /// <summary>
        /// A 2D operation was requested on a scene whose eye was behind the depth plane.
        /// </summary>
        SceneBehindEye = 1125,
        /// <summary>
        /// An operation aborted due to an action taken during the call; when an end user selected cancel.
        /// </summary>
        UserCancel = 1126,
        /// <summary>
        /// A series of objects were specified to be sorted, but the client tried to specify one of the objects to be sorted before itself.
        /// </summary>
        NotBeforeSelf = 1127,
        /// <summary>
        /// An error was encountered when attempting to delete a mnemonic.
        /// </summary>
        MnemDelFail = 1128,
        /// <summary>
        /// An operation failed because it was not allowed to create a fast phase object on a window that already has a fast phase object.
        /// </summary>
        WndHasFastPhase = 1129,
        /// <summary>
        /// An error was encountered creating the phase object requested.
        /// </summary>
        PhaseCreateFailed = 1130,
        /// <summary>
        /// An attempt was made to use the 'Layout' phase but the phase is not configured to support that phase type.
        /// </summary>
        LayoutNotForPho = 1131,
        /// <summary>
        /// An attempt was made to use the 'Layout' phase, but no paper definition was configured.
        /// </summary>
        LayoutNeedsPaper = 1132,
        /// <summary>
        /// An operation was requested with parameters that are incompatible with the target object.
        /// </summary>
        InvalidForLayout = 1133,
        /// <summary>
        /// A paper size reference was not found.
        /// </summary>
        NoPaperSet = 1134,
        /// <summary>
        /// A paper size reference was not found.
        /// </summary>
        NeedWidthHeight = 1135,
        /// <summary>
        /// A paper size reference was not found.
        /// </summary>
        CantOpenPaperSizes = 1136,
        /// <summary>
        /// A paper size reference was not found.
        /// </summary>
        PaperSizesError = 1137,
        /// <summary>
        /// A paper size reference was not found.
        /// </summary>
        CantFindPaper = 1138,
        /// <summary>
        /// An operation failed because the desired action was not controlled by the current printer.
        /// </summary>
        NotByCurPrn = 1139,
        /// <summary>
        /// An attempt to close a polygon failed because there was no fully enclosing polygon to be found in the vicinity.
        /// </summary>
        NoLoopFound = 1140,
        /// <summary>
        /// An operation failed because a networked resource was either too busy or the response timed out.
        /// </summary>
        TimeOut = 1141,
        /// <summary>
        /// An operation failed because the request was command was not applicable to the specified entity mnemonic.
        /// </summary>
        NotForThisMnem = 1142,
        /// <summary>
        /// Generic cause operation failed - often meaning an input parameter was found to be invalid.
        /// </summary>
        Because = 1143,
        /// <summary>
        /// An operation failed because of the context of the text was found to be inappropriate in some way.
        /// </summary>
        InvalidOperation = 1144,
        /// <summary>
        /// A cut of the viewpoint geometry failed because there was no indication of the cutting face location.
        /// </summary>
        NoSectionCube = 1145,
        /// <summary>
        /// A bitmap was found to be incorrectly sampled.
        /// </summary>
        NotIndexedColour = 1146,
        /// <summary>
        /// A polyline could not be completed because there was a hard limit on how many vertices are acceptable for a polyline.
        /// </summary>
        TooManyPoints = 1147,
        /// <summary>
        /// An attempt to create an entity template failed because it was invalid (probably referencing an entity line style that did not exist).
        /// </summary>
        CantRedefineStdStyle = 1148,
        /// <summary>
        /// An operation failed because the target object was an assembly when the operation required a non-assembly as input.
        /// </summary>
        IsAnAssembly = 1149,
        /// <summary>
        /// An attempt was made to create a new composite, but the clump operation failed.
        /// </summary>
        PriCreateFailed = 1150,
        /// <summary>
        /// An attempt was made to create a new line, but an error occurred in the process.
        /// </summary>
        LineCreateFailed = 1151,
        /// <summary>
        /// An operation failed because the target object was not an assembly when the do operation required an assembly as input.
        /// </summary>
        IsNotAnAssembly = 1152,
        /// <summary>
        /// An operation failed because the target object could not be entered but the call required it.
        /// </summary>
        BadParentLlk = 1153,
        /// <summary>
        /// A need for page memory during a practically unrestricted drawing size resulted in the operating system failing to provide more.
        /// </summary>
        NoMemoryPages = 1154,
        /// <summary>
        /// An operation failed because there was no way for a user interface action to break out of a macro code loop.
        /// </summary>
        BreakFailed = 1155,
        /// <summary>
        /// A rename simply failed for some generic error reason.
        /// </summary>
        RenameFailed = 1156,
        /// <summary>
        /// A delete simply failed for some generic error reason.
        /// </summary>
        NothingDeleted = 1157,
        /// <summary>
        /// A GDI+ operation failed let the driver author know it is an internal GDI+ error often due to an unreleased memory handle.
        /// </summary>
        GdiplusError = 1158,
        /// <summary>
        /// A calls the clipboard needed MicroGDS text with extended data (paired curly brackets at start and end).
        /// </summary>
        NeedsFormattedText = 1159,
        /// <summary>
        /// An attempt to interpret a text link to a layer was invalid.
        /// </summary>
        InvalidLayPath = 1160,
        /// <summary>
        /// An operation designed to work on the something contained in the selected window failed, because the window had the edit mode set to 'closed'.
        /// </summary>
        NoSetEdit = 1161,
        /// <summary>
        /// A function call failed, because there was no current window to operate on.
        /// </summary>
        NoCurWin = 1162,
        /// <summary>
        /// A function call or attempt at using the GUI to edit a drawing element that had no read/write access was specified.
        /// </summary>
        WinNotEditable = 1163,
        /// <summary>
        /// An error given when the Epix Microwave Device Library is not available.
        /// </summary>
        EPixUsevedute = 1164,
        /// <summary>
        /// A fault in the vectorisation process caused a runtime exception.
        /// </summary>
        SmFileEmpty = 1165,
        /// <summary>
        /// A fault in the vectorisation internals is the result of this error.
        /// </summary>
        SkpStatus = 1166,
        /// <summary>
        /// A fault in the opening of files to perform the vectorisation operation.
        /// </summary>
        SkpFileOpen = 1167,
        /// <summary>
        /// An unsupported file version fault of the vectorisation internals.
        /// </summary>
        SkpFileVersion = 1168,
        /// <summary>
        /// A fault in the reading of the output file when collecting the result of the vectorisation.
        /// </summary>
        SkpImageFolder = 1169,
        /// <summary>
        /// A view was requested which was not found.
        /// </summary>
        ViewNotFound = 1170,
        /// <summary>
        /// Default views can not be altered.
        /// </summary>
        ViewIsDefault = 1171,
        /// <summary>
        /// A request to create a new view failed because the name/id requested already existed.
        /// </summary>
        ViewFound = 1172,
        /// <summary>
        /// The DXF import encountered a malformed linetype definition.
        /// </summary>
        DXFLtypeParse = 1173,
        /// <summary>
        /// The DXF import encountered a unsupported or missing line style name.
        /// </summary>
        CantFindLstyle = 1174,
        /// <summary>
        /// An operation failed because you could not write the file.
        /// </summary>
        CantWriteTo = 1175,
        /// <summary>
        /// DXF Import failed because it was discovered the DXF contained no layers.
        /// </summary>
        DXFLayerName = 1176,
        /// <summary>
        /// DXF Import failed due to trying to write to read only system store.
        /// </summary>
        CantCreateTemp = 1177,
        /// <summary>
        /// DXF Import found unexpected vertex symbol.
        /// </summary>
        DXFVertexSymbol = 1178,
        /// <summary>
        /// DXF Import found invalid object name.
        /// </summary>
        DXFObjectName = 1179, // Never thrown... Invalid object name preferred as it has already been introduced throughout the API
        /// <summary>
        /// DXF Import found invalid mtext.
        /// </summary>
        DXFMtext = 1180,
        /// <summary>
        /// DXF Import encoutered invalid linetype symbol.
        /// </summary>
        DXFLtypeSymb = 1181,
        /// <summary>
        /// DXF Import encountered too many blocks.
        /// </summary>
        DXFTooManyBlk = 1182,
        /// <summary>
        /// An operation failed because you could not write the file.
        /// </summary>
        CantOpenForWrite = 1183,
        /// <summary>
        /// An operation failed because you could not read the file.
        /// </summary>
        CantOpenForRead = 1184,
        /// <summary>
        /// An error retrieving a drawing from the DWG library occured.
        /// </summary>
        DWGLoadFail = 1185,
        /// <summary>
        /// Error reading the temporary DWG file.
        /// </summary>
        ErrDWGReadTmp = 1186,
        /// <summary>
        /// Error writing the DWG file.
        /// </summary>
        ErrWriteDWG = 1187,
        /// <summary>
        /// Too many table entries in a DXF.
        /// </summary>
        DXFTooManyTableEntries = 1188,
        /// <summary>
        /// A request to import or open a file with an unrecognized extension.
        /// </summary>
        UnknownExtension = 1189,
        /// <summary>
        /// Errors and failures when attempting to use or create a text style.
        /// </summary>
        TextStyleError = 1190,
        /// <summary>
        /// An error was experienced while setting up the internal DX scene.
        /// </summary>
        DxErrorScene = 1191,
        /// <summary>
        /// An error was experienced while setting up the internal DX image.
        /// </summary>
        DxErrorImage = 1192,
        /// <summary>
        /// An error was experienced during an internal DX calculation.
        /// </summary>
        DxError = 1193,
        /// <summary>
        /// An error was was encountered while getting the device context for the print device.
        /// </summary>
        DxErrorGetDC = 1194,
        /// <summary>
        /// An internal GDI or DirectX error was encoutnered. Check physical resources.
        /// </summary>
        DxErrorFunction = 1195,
        /// <summary>
        /// An internal GDI or DirectX error was encoutnered. Check physical resources.
        /// </summary>
        DeviceContext = 1196,
        /// <summary>
        /// An internal GDI or DirectX error was encoutnered. Check physical resources.
        /// </summary>
        InternalBitmap = 1197,
        /// <summary>
        /// An internal GDI or DirectX error was encoutnered. Check physical resources.
        /// </summary>
        JPEGError = 1198,
        /// <summary>
        /// An internal GDI or DirectX error was encoutnered. Check physical resources.
        /// </summary>
        TIFFError = 1199,
        /// <summary>
        /// An internal GDI or DirectX error was encoutnered. Check physical resources.
        /// </summary>
        BMPError = 1200,
        /// <summary>
        /// An internal GDI or DirectX error was encoutnered. Check physical resources.
        /// </summary>
        PNGError = 1201,
        /// <summary>
        /// 8 bit GDI monochome error.
        /// </summary>
        DxErrorScene8Bits = 1202,
        /// <summary>
        /// An operation required a closed polyline, but the target object was found to be an open polyline.
        /// </summary>
        RequiresClosedPolyline = 1203,
        /// <summary>
        /// An error occurred when attempting to create a layer with phase object of the wrong type.
        /// </summary>
        CurPriNotLineOrPhoto = 1204,
        /// <summary>
        /// An error occurred when creating the device context.
        /// </summary>
        DxErrorFunctionHR = 1205,
        /// <summary>
        /// An error occurred when creating the device bitmap.
        /// </summary>
        DxErrorFunctionMem = 1206,
        /// <summary>
        /// A operation table failed because the attribute was not editable.
        /// </summary>
        AttNotEditable = 1207,
        /// <summary>
        /// File was too large to process through this branching on block User Primitive. 
        /// </summary>
        ErrorDrg2File = 1208,
        /// <summary>
        /// The invalid PDF size exception.
        /// </summary>
        InvalidPDFSize = 1209,
        /// <summary>
        /// The ExtrudePointsTooClose exception.
        /// </summary>
        ExtrudePointsTooClose = 1210,
        /// <summary>
        /// A request to import or open a file with an unrecognized extension.
        /// </summary>
        FileTypeInvalidName = 1211,
        /// <summary>
        /// Obsolete exception was thrown.
        /// </summary>
        Obsolete = 1212,
        /// <summary>
        /// Managed .NET exception.
        /// </summary>
        DotNetManagedException = 1213,
        /// <summary>
        /// These last three codes have no summaries. They continue the caller-level range after
        /// DotNetManagedException.
        /// </summary>
        UnknownImport = 1214,
        ImageTooLarge = 1215,
        DxErrorNoCompatibleDevices = 1216,
    }

    /// <summary>
    /// This is a separate enum telling whether an error code belongs to this application's range or
    /// is a Win32 code. The two code spaces can overlap numerically.
    /// </summary>
    [System.Serializable]
    public enum AppErrorType {
        /// <summary>
        /// This is the first member and is implicitly 0, so a default-initialised AppErrorType
        /// reads as MGDS.
        /// </summary>
        MGDS,
        /// <summary>
        /// This is implicitly 1. Inserting a member before it would change its value.
        /// </summary>
        Win32,
    }

}
