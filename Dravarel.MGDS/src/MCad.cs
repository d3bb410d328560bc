/*
 * Declares, inside the partial class MCad, static extern P/Invoke entry points that forward
 * straight to exports of the native mgdslink14.dll. No managed code runs beyond the interop
 * marshaller, and every method hands back the native int unchanged. Strings go out as UTF-16
 * because each DllImport sets CharSet.Unicode. Text comes back through a caller-made StringBuilder
 * paired with an int size, single values through out parameters, and arrays as raw pointers in
 * unsafe methods. Many members take no handle, so they act on state the native side keeps from
 * earlier calls, such as a scan one method starts and another advances; a missing DLL or export
 * surfaces as DllNotFoundException or EntryPointNotFoundException at the first call of that
 * member.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;

namespace Dravarel.MGDS
{
	internal partial class MCad
	{
		//*******************************************************//
		//********* MicroGDS functions	(cad options) ***********//
		//*******************************************************//

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadAddMenuCommandW")]
		public static extern int CadAddMenuCommandW(
			string menuName,
			string cmdLine);

		/// <summary>
		/// Both strings cross as null-terminated UTF-16, and expandable crosses as a four-byte
		/// Win32 BOOL, the default P/Invoke form for bool. CadGetAliasDefinitionWF reads back a
		/// path and the expandable flag for the same aliasType and name, so the two calls should
		/// agree on those keys.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadAliasDefinitionW")]
        public static extern int CadAliasDefinitionW(
			AliasName	aliasType,
			string		nameOfAlias,
			string		path,
            bool        expandable
        );

		/// <summary>
		/// Takes no arguments, so what it aligns is fixed entirely by native-side state left from
		/// earlier calls; the int result is the only feedback.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadAlignSelection")]
		public static extern int CadAlignSelection();
													

		/// <summary>
		/// Both points go by [In] ref, so callers must pass variables rather than expressions. No
		/// start point is an argument, so the arc's start comes from native-side state left by
		/// earlier calls.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadArcTo")]
		public static extern int CadArcTo(
			[In] ref Cad.Vector	viaPos,
			[In] ref Cad.Vector	endPos
		);


		/// <summary>
		/// Four structs go by [In] ref and each must be a variable; number is a plain int,
		/// separation a double and rotate a four-byte BOOL. No item to repeat is passed, so the
		/// items come from native-side state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadArrayPathSel")]
		public static extern int CadArrayPathSel(
			[In] ref Cad.Vector		from,
			[In] ref Cad.PriTriple	primitive,
			[In] ref Cad.Vector		start,
			[In] ref Cad.Vector		endPath,
			int						number,
			double					separation,
			bool					rotate
		);


		/// <summary>
		/// Two [In] ref vectors come first, then number, then two angles as doubles whose unit the
		/// declaration does not fix, then rotate and whole, each marshalled as a separate four-byte
		/// BOOL. Swapping the two bools compiles without complaint.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadArrayPolarSel")]
		public static extern int CadArrayPolarSel(
			[In] ref Cad.Vector		from,
			[In] ref Cad.Vector		centre,
			int						number,
			double					startAngle,
			double					endAngle,
			bool					rotate,
			bool					whole
		);


		/// <summary>
		/// numberx and numbery are plain ints passed by value, while spacing is one Cad.Vector by
		/// [In] ref shared across both counts.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadArrayRectSel")]
		public static extern int CadArrayRectSel(
			int						numberx,
			int						numbery,
			[In] ref Cad.Vector		spacing
		);

		/// <summary>
		/// mnemonic goes out as UTF-16; CadAttValW writes a value under the same kind of key and
		/// CadGetAttValWF reads one back into a buffer.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadAttDelW")]
		public static extern int CadAttDelW(
			string mnemonic
		);

		/// <summary>
		/// Both arguments are input strings; to read the value back, CadGetAttValWF takes the same
		/// mnemonic plus a StringBuilder and its size.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadAttValW")]
		public static extern int CadAttValW(
			string mnemonic,
			string attr
		);

		/// <summary>
		/// Parameterless; it acts only on native-side state, and its int result is the sole report
		/// of what happened.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadAxesResynch")]
		public static extern int CadAxesResynch();

		/// <summary>
		/// The scalar bulge comes before the point here, the reverse of the vector-then-value order
		/// in several other calls, so positional arguments should be checked against this
		/// signature.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadBulgeTo")]
		public static extern int CadBulgeTo(
			double					bulge,
			[In] ref Cad.Vector		pos
		);


		/// <summary>
		/// Takes nothing, so which item it acts on is decided by native-side state set up
		/// beforehand.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadBurnInCurInstance")]
		public static extern int CadBurnInCurInstance();

		/// <summary>
		/// The answer comes back only as the int result; this declaration does not say which values
		/// mean yes or no, so callers must not treat it as a C# bool directly.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCanRedo")]
		public static extern int CadCanRedo();

		/// <summary>
		/// Mirrors CadCanRedo in shape: no arguments, and the int result is the only channel for
		/// the answer.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCanUndo")]
		public static extern int CadCanUndo();

		/// <summary>
		/// Parameterless; it pairs by name with CadErrorOccurred, CadGetNumErrorsOccurred and
		/// CadGetErrorsOccurred, which read the same native-held error state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadClearErrors")]
		public static extern int CadClearErrors();

		/// <summary>
		/// Takes no arguments, so it affects whatever undo state the native side holds; CadCanUndo
		/// and CadCanRedo read that same state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadClearUndo")]
		public static extern int CadClearUndo();

		
		/// <summary>
		/// nameOfAlias goes out as UTF-16 and isTemp as a four-byte BOOL; the layer cloned is not
		/// an argument, so it comes from native-side state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCloneCurLayerW")]
		public static extern int CadCloneCurLayerW(
			string	nameOfAlias,
			bool	isTemp
		);


		/// <summary>
		/// The single bool crosses as a four-byte BOOL; the window cloned is whatever the native
		/// side holds as current.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCloneSetWnd")]
		public static extern int CadCloneSetWnd(
			bool	cloneLayers
		);

		
		/// <summary>
		/// Save is passed by value as its own declared type; the same type also appears in
		/// CadCloseSetWndOnly, CadCloseWindow, CadDocClose, CadExit and several delete calls.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCloseFile")]
        public static extern int CadCloseFile(
            Save drgSave   
        );

		
		/// <summary>
		/// Same shape as CadCloseFile, a single Save by value, but a separate export; the two must
		/// not be swapped even though they compile alike.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCloseSetWndOnly")]
        public static extern int CadCloseSetWndOnly(
            Save drgSave   
        );


		/// <summary>
		/// Parameterless; which view closes is decided by native-side state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCloseView")]
		public static extern int CadCloseView();


		/// <summary>
		/// Takes one Save by value like the other close calls; only the int result reports the
		/// outcome.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCloseWindow")]
        public static extern int CadCloseWindow(
            Save drgSave   
        );

		/// <summary>
		/// Two ints by value; CadGetClumpCurFace reads the same faceNum and loopNum pair back
		/// through out parameters.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadClumpCurFace")]
		public static extern int CadClumpCurFace(
			int faceNum,
			int loopNum
		);


		/// <summary>
		/// Advances a walk that CadClumpScanFace begins, since it takes no position of its own;
		/// calling it first leaves the walk state to whatever the native side already holds.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadClumpNextFace")]
		public static extern int CadClumpNextFace();


		/// <summary>
		/// Begins the face walk that CadClumpNextFace continues; neither call takes a cursor, so
		/// the position lives on the native side.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadClumpScanFace")]
		public static extern int CadClumpScanFace();


		/// <summary>
		/// Parameterless; the items acted on are the native-side selection, and CadUnclumpSelection
		/// is its counterpart by name.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadClumpSelection")]
		public static extern int CadClumpSelection();


		/// <summary>
		/// pt is a plain ref without [In], unlike most vector arguments here, so the native side
		/// may write the converted point back into the caller's variable.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadConvNormToSet")]
		public static extern int CadConvNormToSet(
			ref Cad.Vector	pt
		);
	
		/// <summary>
		/// Plain ref like CadConvNormToSet, so the caller's vector can be changed in place; the two
		/// calls are inverse by name, not by anything this declaration checks.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadConvSetToNorm")]
		public static extern int CadConvSetToNorm(
			ref Cad.Vector	pt
		);


		/// <summary>
		/// Parameterless start call; CadConvStop is its counterpart by name and CadConvStartEx the
		/// form that takes a session, a Conv.Ref and a timeout.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadConvStart")]
		public static extern int CadConvStart();
	

		/// <summary>
		/// refCount is a Conv.Ref passed by value, not by reference despite its name; timeout is an
		/// int whose unit the declaration does not fix. CadGetSessionIDs can supply values for
		/// sessionId.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadConvStartEx")]
		public static extern int CadConvStartEx(
			int		sessionId,
			Conv.Ref refCount,
			int timeout
		);

		/// <summary>
		/// Parameterless counterpart to the two start calls; any state they set up lives on the
		/// native side until this runs.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadConvStop")]
		public static extern int CadConvStop();

		/// <summary>
		/// No arguments; what is copied comes from native-side selection state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCopySelection")]
		public static extern int CadCopySelection();

		/// <summary>
		/// Same shape as CadCopySelection but a distinct export; the name marks it as the form
		/// without OLE.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCopySelectionNoOLE")]
		public static extern int CadCopySelectionNoOLE();

	
		/// <summary>
		/// objName is UTF-16 and pos goes by [In] ref, so a vector variable must be supplied even
		/// when its value is default.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateAssemblyW")]
		public static extern int CadCreateAssemblyW(
			string					objName,
			[In] ref Cad.Vector		pos
		);


        /// <summary>
        /// Takes two coordinates and r as plain doubles, where the other create calls take a
        /// Cad.Vector by [In] ref; there is no third coordinate in this form.
        /// </summary>
        [DllImport ("mgdslink14.dll",EntryPoint="CadCreateCircle",CharSet=CharSet.Unicode)]
        public static extern int CadCreateCircle(
			double	x,
			double	y,
			double	r
	    );
		
		
		/// <summary>
		/// Two corner vectors by [In] ref; both must be variables.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateCuboid")]
		public static extern int CadCreateCuboid(
			[In] ref Cad.Vector		pos1,
			[In] ref Cad.Vector		pos2
		);


		/// <summary>
		/// One [In] ref vector followed by three doubles, r1, r2 and h, all by value and easy to
		/// reorder by mistake since they share a type.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateCylinder")]
		public static extern int CadCreateCylinder(
			[In] ref Cad.Vector		centre,
			double					r1,
			double					r2,
			double					h
		);


		/// <summary>
		/// llink and colour are plain ints, then a PhStat by value; CadCreatePhase has the same
		/// first two arguments without the status.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateFastDrawPhase")]
		public static extern int CadCreateFastDrawPhase(
			int			llink,
			int			colour,
			PhStat		phaseStatus
		);


		/// <summary>
		/// Parameterless; the int result is the only outcome report.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateFile")]
		public static extern int CadCreateFile();

	
		/// <summary>
		/// Two UTF-16 strings by position, layName then nameOfAlias; both are strings, so swapping
		/// them still compiles.
		/// </summary>
		[DllImport ("mgdslink14.dll",EntryPoint="CadCreateLayerW",CharSet=CharSet.Unicode)]
        public static extern int CadCreateLayerW(
            string layName,
            string nameOfAlias
        );
 

        /// <summary>
        /// textStr, pos, options and wrap in that order; wrap is a double by value, and pos must be
        /// a variable because of [In] ref.
        /// </summary>
        [DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateFormattedTextW")]
		public static extern int CadCreateFormattedTextW(
			string					textStr,
			[In] ref Cad.Vector		pos,
			string					options,
			double					wrap
		);


		/// <summary>
		/// Both arguments are plain ints; no name is given, so the layer is identified by llink.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateLinkedLayer")]
		public static extern int CadCreateLinkedLayer(
			int						llink,
			int						colour
		);


		/// <summary>
		/// Parameterless; CadOpenMANFileW is the counterpart that takes a path and a read-only
		/// flag.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateMANFile")]
		public static extern int CadCreateMANFile();


		/// <summary>
		/// Same shape as CadCreateAssemblyW: a UTF-16 name and a position by [In] ref.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateObjectW")]
		public static extern int CadCreateObjectW(
			string					objName,
			[In] ref Cad.Vector		pos
		);

        
		/// <summary>
		/// path is UTF-16, embedLinkStatic an OleType by value, and centre a vector by [In] ref.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateOleFromFileW")]
		public static extern int CadCreateOleFromFileW( 
			string					path,
			OleType					embedLinkStatic,
			[In] ref Cad.Vector		centre
		);


		/// <summary>
		/// Two ints by value; CadCreateFastDrawPhase adds a PhStat after the same pair.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreatePhase")]
		public static extern int CadCreatePhase(
			int		llink,
			int		colour
		);


		/// <summary>
		/// sourceWnd is UTF-16, lo and hi go by [In] ref, and constrain is a PhotoKeep by value;
		/// CadSetPhotoFromCurProjection takes the same PhotoKeep alone.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreatePhotoFromCurProjectionW")]
		public static extern int CadCreatePhotoFromCurProjectionW(
			string					sourceWnd,
			[In] ref Cad.Vector		lo,
			[In] ref Cad.Vector		hi,
			PhotoKeep				constrain
		);


		/// <summary>
		/// Eight arguments by position: a Quality, two [In] ref vectors, two doubles, an [In] ref
		/// DblExtent, a UTF-16 path and a second DblExtent; both extents must be variables even if
		/// one is unused.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreatePhotoLVW")]
		public static extern int CadCreatePhotoLVW(
			Quality					quality,
			[In] ref Cad.Vector		eye,
			[In] ref Cad.Vector		look,
			double					angle,
			double					rot,
			[In] ref Cad.DblExtent	srcExt,
			string					srcPhoto,
			[In] ref Cad.DblExtent  destExt
		);


		/// <summary>
		/// Unsafe: primArray is a raw pointer, so the caller must point it at least nPrims
		/// contiguous Cad.PriTriple values kept fixed or on the stack for the whole call. A count
		/// larger than the buffer lets the native side read past it.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreatePolygonsW")]
		public static extern unsafe int CadCreatePolygonsW(
				string					objName,
				int						nPrims,
				Cad.PriTriple*          primArray,
				double					tolerance
		);
    

		/// <summary>
		/// Two UTF-16 strings, projfile then desc.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateProjectW")]
		public static extern int CadCreateProjectW(
			string					projfile,
			string					desc
		);


		/// <summary>
		/// Adds tmplt as the first string before the same projfile and desc as CadCreateProjectW;
		/// all three are strings, so order is not checked by the compiler.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateProjectFromTemplateW")]
		public static extern int CadCreateProjectFromTemplateW(
			string					tmplt,
			string					projfile,
			string					desc
		);


		/// <summary>
		/// srcImage is UTF-16 and placement a DblExtent by [In] ref.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateRasterRectW")]
		public static extern int CadCreateRasterRectW(
			string						srcImage,
			[In] ref Cad.DblExtent		placement
		);


		/// <summary>
		/// cdeReservedForClipping is declared [In] ref, and C# cannot pass null through a ref, so
		/// callers must still supply a DblExtent variable.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateRasterResW")]
		public static extern int CadCreateRasterResW(
			string						srcImage,
			double						dpi,
			[In] ref Cad.Vector			centre,
			double						rotation,
			[In] ref Cad.DblExtent		cdeReservedForClipping
		);


		/// <summary>
		/// dpiX and dpiY are separate doubles, unlike the single dpi of CadCreateRasterResW;
		/// options is a trailing UTF-16 string.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateRasterW")]
		public static extern int CadCreateRasterW(
			string						srcImage,
			double						dpiX,
			double						dpiY,
			[In] ref Cad.Vector			centre,
			double						rotation,
			string						options
		);


		/// <summary>
		/// centre by [In] ref and r as a double by value.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateSphere")]
		public static extern int CadCreateSphere(
			[In] ref Cad.Vector		centre,
			double					r
		);

		/// <summary>
		/// One UTF-16 name; the result int is the only report.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateTempLayerW")]
		public static extern int CadCreateTempLayerW(
			string					layName
		);

	
		/// <summary>
		/// newText is UTF-16 and pos goes by [In] ref.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateTextW")]
		public static extern int CadCreateTextW(
			string					newText,
			[In] ref Cad.Vector		pos
		);

	
		/// <summary>
		/// Extends CadCreateTextW with a trailing options string.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateTextExW")]
		public static extern int CadCreateTextExW(
			string					textStr,
			[In] ref Cad.Vector		pos,
			string					options
		);

		/// <summary>
		/// Parameterless and distinct from CadCreateWnd despite the close names; each binds to its
		/// own export.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateWindow")]
		public static extern int CadCreateWindow();

		/// <summary>
		/// Parameterless; see CadCreateWindow for the similarly named call.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateWnd")]
		public static extern int CadCreateWnd();


		/// <summary>
		/// Takes no arguments, so it builds from whatever projection the native side holds as
		/// current.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCreateWndFromCurProjection")]
		public static extern int CadCreateWndFromCurProjection();

	
		/// <summary>
		/// Seven UTF-16 strings by position; since every one is a string, swapping any two compiles
		/// silently, so argument order must be checked against this list.
		/// </summary>
		[DllImport ("mgdslink14.dll",EntryPoint="CadCreateWorkspaceW",CharSet=CharSet.Unicode)]
        public static extern int CadCreateWorkspaceW(
            string projfile,
            string wsfile,
            string desc,
            string layerAlias,
            string windowAlias,
            string rasterAlias,
            string libraryAlias
		);

 
		/// <summary>
		/// Parameterless; the source and target both come from native-side state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurLayFromSet")]
		public static extern int CadCurLayFromSet();

    
		/// <summary>
		/// One UTF-16 label; CadGetCurLayLabelWF reads it back into a buffer.
		/// </summary>
		[DllImport ("mgdslink14.dll",EntryPoint="CadCurLayLabelW",CharSet=CharSet.Unicode)]
		public static extern int CadCurLayLabelW(
			string						layLabel
		);


		/// <summary>
		/// One int by value; CadGetCurLayLink returns the current value as the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurLayLink")]
		public static extern int CadCurLayLink(
			int						curLayLink
		);
	
    
		/// <summary>
		/// One UTF-16 name; CadGetCurLayNameWF is the matching reader.
		/// </summary>
		[DllImport ("mgdslink14.dll",EntryPoint="CadCurLayNameW",CharSet=CharSet.Unicode)]
		public static extern int CadCurLayNameW(
			string						layName
		);


		/// <summary>
		/// orient goes by [In] ref; CadGetCurObjAxes returns a Cad.Vector of the same name through
		/// an out parameter.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurObjAxes")]
		public static extern int CadCurObjAxes(
			[In] ref Cad.Vector	orient
		);


		/// <summary>
		/// Identifies an object by the llink and olink pair; many later calls identify items by
		/// this pair, with plink added for primitives.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurObject")]
		public static extern int CadCurObject(
			int		llink,
			int		olink
		);


		/// <summary>
		/// Parameterless; acts on the native-side current object.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurObjFlash")]
		public static extern int CadCurObjFlash();


		/// <summary>
		/// No arguments, so both the source and the current object are native-side state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurObjFromSet")]
		public static extern int CadCurObjFromSet();


		/// <summary>
		/// hook goes by [In] ref; CadGetCurObjHook reads it back as an out vector.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurObjHook")]
		public static extern int CadCurObjHook(
			[In] ref Cad.Vector		hook
		);


		/// <summary>
		/// The answer returns only as the int result, and this declaration does not say which
		/// values mean true.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurObjIsVirtual")]
		public static extern int CadCurObjIsVirtual();

   
		/// <summary>
		/// One UTF-16 string; CadGetCurObjLightWF reads the value back into a buffer.
		/// </summary>
		[DllImport ("mgdslink14.dll",EntryPoint="CadCurObjLightW",CharSet=CharSet.Unicode)]
		public static extern int CadCurObjLightW(
			string						light
		);


		/// <summary>
		/// Plain int by value; CadGetCurObjLink is the matching reader.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurObjLink")]
		public static extern int CadCurObjLink(
			int						curObjLink
		);


		/// <summary>
		/// copyObj crosses as a four-byte BOOL, then two [In] ref vectors and two doubles, byScale
		/// before rotation.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurObjMove")]
		public static extern int CadCurObjMove(
			bool				copyObj,
			[In] ref Cad.Vector	from,
			[In] ref Cad.Vector	moveTo,
			double				byScale,
			double				rotation
		);


		/// <summary>
		/// One UTF-16 name; CadGetCurObjNameWF is the reader.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurObjNameW")]
		public static extern int CadCurObjNameW(
			string			objName
		);


		/// <summary>
		/// orient by [In] ref; only the int result comes back.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurObjRotate")]
		public static extern int CadCurObjRotate(
			[In] ref Cad.Vector		orient
		);


		/// <summary>
		/// Two UTF-16 strings, phaseOption then value; CadGetCurPhaseWF takes a key string and
		/// returns the value into a buffer.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPhaseW")]
		public static extern int CadCurPhaseW(
			string phaseOption,
			string value
		);
	

		/// <summary>
		/// Plain int; CadGetCurPhaseColour returns the current value as its result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPhaseColour")]
		public static extern int CadCurPhaseColour(
			int						colour
		);


		/// <summary>
		/// One UTF-16 style name; CadGetCurPhaseCStyleWF reads it back.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPhaseCStyleW")]
		public static extern int CadCurPhaseCStyleW(
			string cstyleName
		);


		/// <summary>
		/// One UTF-16 list string; CadGetCurPhaseIncWF is the reader.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPhaseIncW")]
		public static extern int CadCurPhaseIncW(
			string incList
		);
	
	
		/// <summary>
		/// One UTF-16 label; CadGetCurPhaseLabelWF is the reader.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPhaseLabelW")]
		public static extern int CadCurPhaseLabelW(
			string phaseLabel
		);
	
	
		/// <summary>
		/// The first int is named llink even though this is a phase call; saveOld is a Save by
		/// value.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPhaseLink")]
		public static extern int CadCurPhaseLink(
			int		llink,
			Save	saveOld
		);


		/// <summary>
		/// One UTF-16 style name; CadGetCurPhaseLStyleWF reads it back.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPhaseLStyleW")]
		public static extern int CadCurPhaseLStyleW(
			string lstyleName
		);


		/// <summary>
		/// Plain int; CadGetCurPhaseNum returns the current value.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPhaseNum")]
		public static extern int CadCurPhaseNum(
			int						phaseNum
		);


		/// <summary>
		/// Plain int; CadGetCurPhasePen returns the current value.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPhasePen")]
		public static extern int CadCurPhasePen(
			int						pen
		);
	

		/// <summary>
		/// Same signature as CadCurPhaseNum but a separate export, so the two must not be
		/// interchanged.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPhaseReNum")]
		public static extern int CadCurPhaseReNum(
			int						phaseNum
		);


		/// <summary>
		/// One PhStat by value; CadGetCurPhaseStatus hands the status back as a plain int, so
		/// conversion is left to the caller.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPhaseStatus")]
		public static extern int CadCurPhaseStatus(
			PhStat status
		);


		/// <summary>
		/// atPos by [In] ref; the primitive acted on comes from native-side state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriBreak")]
		public static extern int CadCurPriBreak(
			[In] ref Cad.Vector	atPos
		);
	
	
		/// <summary>
		/// Five ints by value, index first and alpha last; CadGetCurPriColour returns the same five
		/// through out parameters in the same order.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriColour")]
		public static extern int CadCurPriColour(
			int		index,
			int		red,
			int		green,
			int		blue,
			int		alpha
	    );
	
		
		/// <summary>
		/// priText and options, both UTF-16; CadGetCurPriFormattedTextWF reads text back and takes
		/// options after its buffer.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriFormattedTextW")]
		public static extern int CadCurPriFormattedTextW(
			string	priText,
			string	options
		);


		/// <summary>
		/// The llink, olink, plink triple names the other primitive; the current one comes from
		/// native-side state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriGlue")]
		public static extern int CadCurPriGlue(
			int		llink,
			int		olink,
			int		plink
		);


		/// <summary>
		/// The identifying ints sit between two [In] ref vectors, fromPos first and toPos last.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriIntersect")]
		public static extern int CadCurPriIntersect(
			[In] ref Cad.Vector	fromPos,
			int					llink,
			int					olink,
			int					plink,
			[In] ref Cad.Vector	toPos
		);


		/// <summary>
		/// Same shape as CadCurPriIntersect, a distinct export with identical parameter order.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriJoin")]
		public static extern int CadCurPriJoin(
			[In] ref Cad.Vector	fromPos,
			int					llink,
			int					olink,
			int					plink,
			[In] ref Cad.Vector	toPos
		);


		/// <summary>
		/// One UTF-16 string named lstyle; CadCurPriStyleW has the same parameter but is a separate
		/// export.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriLinestyleW")]
		public static extern int CadCurPriLinestyleW(
			string				lstyle
		);


		/// <summary>
		/// Single plink by value; the layer and object come from native-side state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriLink")]
		public static extern int CadCurPriLink(
			int		plink
		);


		/// <summary>
		/// Full llink, olink, plink triple by value.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPrimitive")]
		public static extern int CadCurPrimitive(
			int		llink,
			int		olink,
			int		plink
		);


		/// <summary>
		/// Same shape as CadCurObjMove: copyPri as a BOOL, two [In] ref vectors, then byScale and
		/// rotation.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriMove")]
		public static extern int CadCurPriMove(
			bool				copyPri,
			[In] ref Cad.Vector	from,
			[In] ref Cad.Vector	moveTo,
			double				byScale,
			double				rotation
		);

		
		/// <summary>
		/// Three raw pointers share one count, so each of pointArray, bulgeArray and axisArray must
		/// hold at least nPoints elements and stay fixed for the call. CadGetPolylinePts reads the
		/// same three arrays with a start index.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriPolyline")]
		public static unsafe extern int CadCurPriPolyline(
			int						nPoints,
			Cad.Vector*				pointArray,
			double*					bulgeArray,
			Cad.Vector*				axisArray
		);


		/// <summary>
		/// orient by [In] ref; only the int result returns.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriRotate")]
		public static extern int CadCurPriRotate(
			[In] ref Cad.Vector		orient
		);


		/// <summary>
		/// One double by value; CadGetCurPriSmooth reads it back through an out parameter.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriSmooth")]
		public static extern int CadCurPriSmooth(
			double					smooth
		);


		/// <summary>
		/// copyPri crosses as a four-byte BOOL before a UTF-16 options string.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriSmoothLineW")]
		public static extern int CadCurPriSmoothLineW(
			bool					copyPri,
			string					options
		);


        /// <summary>
        /// Same parameter as CadCurPriLinestyleW but bound to its own export; CadGetCurPriStyleWF
        /// is its reader.
        /// </summary>
        [DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriStyleW")]
        public static extern int CadCurPriStyleW(
            string lstyle
        );

		
		/// <summary>
		/// axes by [In] ref and yFactor by value; CadGetCurPriTextAxes returns both through out
		/// parameters.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriTextAxes")]
		public static extern int CadCurPriTextAxes(
			[In] ref Cad.Axes	axes,
			double				yFactor
		);


		/// <summary>
		/// One UTF-16 options string; CadGetCurPriTextPropertyWF reads a named setting back.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriTextPropertyW")]
		public static extern int CadCurPriTextPropertyW(
			string				options
		);


		/// <summary>
		/// Two [In] ref vectors, fromPos then toPos.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriTrim")]
		public static extern int CadCurPriTrim(
			[In] ref Cad.Vector	fromPos,
			[In] ref Cad.Vector	toPos
		);
	

		/// <summary>
		/// One double by value; CadGetCurPriWrap is its reader.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPriWrap")]
		public static extern int CadCurPriWrap(
			double				wrap
		);
	

		/// <summary>
		/// One UTF-16 label; CadGetCurPrjLabelWF reads it back.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurPrjLabelW")]
		public static extern int CadCurPrjLabelW(
			string				prjLabel
		);


		/// <summary>
		/// One UTF-16 view name; the window it comes from is native-side state.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionFromSetWndViewW")]
		public static extern int CadCurProjectionFromSetWndViewW(
			string				viewName
		);
	
	
		/// <summary>
		/// Four vectors by [In] ref; CadGetCurProjectionSectionCube returns the same four in the
		/// same order.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionSectionCube")]
		public static extern int CadCurProjectionSectionCube(
			[In] ref Cad.Vector	centre,
			[In] ref Cad.Vector	halfX,
			[In] ref Cad.Vector	halfY,
			[In] ref Cad.Vector	halfZ
		);

	
		/// <summary>
		/// Parameterless; the cube and plane calls set the other section kinds.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionSectionNone")]
		public static extern int CadCurProjectionSectionNone();
	
	
		/// <summary>
		/// iPlane selects a plane by int; CadGetCurProjectionSectionPlane takes the same index and
		/// returns the point and normal.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionSectionPlane")]
		public static extern int CadCurProjectionSectionPlane(
			int					iPlane,
			[In] ref Cad.Vector	pointInPlane,
			[In] ref Cad.Vector	normal
		);
	

		/// <summary>
		/// closeCutFaces crosses as a four-byte BOOL before two UTF-16 style names; the reader
		/// returns all three.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionSectionStyleW")]
		public static extern int CadCurProjectionSectionStyleW(
			bool				closeCutFaces,
			string				cutFaceMatstyle,
			string				cutFaceLinestyle
		);


		/// <summary>
		/// One bool as a four-byte BOOL; CadGetCurProjectionBlackAndWhite returns the state as a
		/// plain int.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionBlackAndWhite")]
		public static extern int CadCurProjectionBlackAndWhite(
			bool				enable
		);
	

		/// <summary>
		/// One int named dimension by value.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionDefault")]
		public static extern int CadCurProjectionDefault(
			int					dimension
		);
	

		/// <summary>
		/// One Detail by value; CadGetCurProjectionDetail hands it back as a plain int.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionDetail")]
		public static extern int CadCurProjectionDetail(
			Detail				cpdetail
		);
	

		/// <summary>
		/// One bool as a four-byte BOOL; the getter returns an int.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionExpandView")]
		public static extern int CadCurProjectionExpandView(
			bool				expand
		);
	

		/// <summary>
		/// lo and hi by [In] ref plus angle; CadGetCurProjectionExtent returns only lo and hi, not
		/// the angle.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionExtent")]
		public static extern int CadCurProjectionExtent(
			[In] ref Cad.Vector	lo,
			[In] ref Cad.Vector	hi,
			double				angle
		);


		/// <summary>
		/// Parameterless; takes its source from native-side state.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionFromCurPhoto")]
		public static extern int CadCurProjectionFromCurPhoto();
	
	
		/// <summary>
		/// Parameterless; the window used is native-side state.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionFromSetWnd")]
		public static extern int CadCurProjectionFromSetWnd();
	
	
		/// <summary>
		/// One ShowGraffiti by value; CadGetCurProjectionGraffiti returns it as a plain int.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionGraffiti")]
		public static extern int CadCurProjectionGraffiti(
			ShowGraffiti		flags
		);


		/// <summary>
		/// eye then look, both by [In] ref; the getter returns the same pair.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionLOS")]
		public static extern int CadCurProjectionLOS(
			[In] ref Cad.Vector	eye,
			[In] ref Cad.Vector	look
		);
	

		/// <summary>
		/// One double by value; the getter returns it through an out double.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionPerspAngle")]
		public static extern int CadCurProjectionPerspAngle(
			double				angle
		);
	

		/// <summary>
		/// Uses the same HideMode type as CadSetWndHide; the getter returns a plain int.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionRenderStyle")]
		public static extern int CadCurProjectionRenderStyle(
			HideMode			style
		);
	
	
		/// <summary>
		/// rotation then roll, both doubles; the getter returns them in that order.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionRotation")]
		public static extern int CadCurProjectionRotation(
			double				rotation,
			double				roll
		);

	
		/// <summary>
		/// One ProjDirn by value; the getter returns it as a plain int.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionStandardDirection")]
		public static extern int CadCurProjectionStandardDirection(
			ProjDirn			dirn
		);


		/// <summary>
		/// One Proj by value; the getter returns it as a plain int.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionType")]
		public static extern int CadCurProjectionType(
			Proj				projType
		);
	

		/// <summary>
		/// Parameterless; acts on the current projection held natively.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionViewAxesXY")]
		public static extern int CadCurProjectionViewAxesXY();
	

		/// <summary>
		/// lo and hi by [In] ref, then limit as a ViewFix by value.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionViewBox")]
		public static extern int CadCurProjectionViewBox(
			[In] ref Cad.Vector	lo,
			[In] ref Cad.Vector	hi,
			ViewFix				limit
		);


		/// <summary>
		/// Coordinates in xlo, ylo, xhi, yhi order, which differs from the left, top, right, bottom
		/// order of CadZoomArea and CadWindowRedraw; mixing the orders swaps axes without any
		/// error.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCurProjectionZoomExtent")]
		public static extern int CadCurProjectionZoomExtent(
			double				xlo,
			double				ylo,
			double				xhi,
			double				yhi
		);

	
		/// <summary>
		/// Parameterless; the items cut are native-side selection state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCutSelection")]
		public static extern int CadCutSelection();


		/// <summary>
		/// Distinct export from CadCutSelection with the same empty signature.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadCutSelectionNoOLE")]
		public static extern int CadCutSelectionNoOLE();



		/// <summary>
		/// llink then a Save by value; CadDisownLayer has the same shape.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDeleteLayer")]
		public static extern int CadDeleteLayer(
			int				llink,
			Save			saveFlag
		);

	
        /// <summary>
        /// Two UTF-16 strings by position; CadGetDatabaseLinkWF returns the connection for a name
        /// and CadDeleteDatabaseLinkW removes it.
        /// </summary>
        [DllImport ("mgdslink14.dll",EntryPoint="CadDatabaseLinkW",CharSet=CharSet.Unicode)]
        public static extern int CadDatabaseLinkW(
			string				nameOfLink,
			string				connection
		);


		/// <summary>
		/// aliasType and nameOfAlias are the same keys CadAliasDefinitionW takes.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDeleteAliasDefinitionW")]
		public static extern int CadDeleteAliasDefinitionW(
			AliasName	aliasType,
			string		nameOfAlias
		);


		/// <summary>
		/// One UTF-16 name; the other two link calls share it as their key.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDeleteDatabaseLinkW")]
		public static extern int CadDeleteDatabaseLinkW(
			string				nameOfLink
		);


		/// <summary>
		/// Names the object by llink and olink.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDeleteObject")]
		public static extern int CadDeleteObject(
			int		llink,
			int		olink
		);


		/// <summary>
		/// A phase number and a Save by value.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDeletePhase")]
		public static extern int CadDeletePhase(
			int		phaseNum,
			Save	saveFlag
		);


		/// <summary>
		/// Names the primitive by the full triple.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDeletePrimitive")]
		public static extern int CadDeletePrimitive(
			int		llink,
			int		olink,
			int		plink
		);


		/// <summary>
		/// Parameterless; the items deleted are the native-side selection.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDeleteSelection")]
		public static extern int CadDeleteSelection();


		/// <summary>
		/// styleType is the same Style type CadStyleScanWF and CadStyleScanNextWF take, so scanned
		/// names can be fed back here.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDeleteStyleW")]
		public static extern int CadDeleteStyleW(
			Style styleType,
			string sName
		);


		/// <summary>
		/// One UTF-16 window name.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDeleteWndNameW")]
		public static extern int CadDeleteWndNameW(
			string windowName
		);


		/// <summary>
		/// Parameterless; clears native-side selection state read by the selection getters.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDeselectAll")]
		public static extern int CadDeselectAll();


		/// <summary>
		/// Same argument shape as CadDeleteLayer; CadOwnLayer is its counterpart by name.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDisownLayer")]
		public static extern int CadDisownLayer(
			int				llink,
			Save			saveFlag
		);


		/// <summary>
		/// One Save; the layers affected come from the native-side window.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDisownSetWndLayers")]
		public static extern int CadDisownSetWndLayers(
			Save			saveFlag
		);


		/// <summary>
		/// The only argument is a buffer and its size; a StringBuilder marshals in both directions
		/// by default, so its text goes in and whatever the native side writes comes back. The size
		/// passed should not exceed the builder's capacity.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDocActivateWF")]
		public static extern int CadDocActivateWF(StringBuilder docName_sb, int docName_max);
		
		
		/// <summary>
		/// Parameterless; acts on native-side document state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDocActivatePrj")]
		public static extern int CadDocActivatePrj();
		
		
		/// <summary>
		/// One Save by value, as with the other close calls.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDocClose")]
		public static extern int CadDocClose(Save drgSave);

		
		/// <summary>
		/// byName crosses as a four-byte BOOL and acts as the switch for how the single string is
		/// read.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDocFindW")]
		public static extern int CadDocFindW(
			bool				byName,
			string				docNameOrID
		);
	
		
		/// <summary>
		/// Starts the document walk that CadDocNextWF continues; each step writes an ID into the
		/// caller's buffer and reports through the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDocFirstWF")]
		public static extern int CadDocFirstWF(StringBuilder docID_sb, int docID_max);
		
		
		/// <summary>
		/// Buffer and size only; the text written is the current document's ID.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDocGetCurIDWF")]
		public static extern int CadDocGetCurIDWF(StringBuilder docID_sb, int docID_max);
		
		
		/// <summary>
		/// Same buffer pattern as CadDocGetCurIDWF, returning a name.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDocGetCurNameWF")]
		public static extern int CadDocGetCurNameWF(StringBuilder docName_sb, int docName_max);
		
		
		/// <summary>
		/// Buffer and size with no key, so the document read is the one native state currently
		/// points at.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDocGetIDWF")]
		public static extern int CadDocGetIDWF(StringBuilder docID_sb, int docID_max);
		
		
		/// <summary>
		/// Same pattern as CadDocGetIDWF, returning a name.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDocGetNameWF")]
		public static extern int CadDocGetNameWF(StringBuilder docName_sb, int docName_max);
		
		
		/// <summary>
		/// Parameterless; the answer is only the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDocGetViewType")]
		public static extern int CadDocGetViewType();
		
		
		/// <summary>
		/// Continues the walk from CadDocFirstWF; it takes no cursor, so calls must follow that
		/// start call.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDocNextWF")]
		public static extern int CadDocNextWF(StringBuilder docID_sb, int docID_max);
		
		
		/// <summary>
		/// Parameterless; acts on native-side document state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDocResynch")]
		public static extern int CadDocResynch();
		
		
		/// <summary>
		/// Parameterless; which document is saved is native-side state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDocSave")]
		public static extern int CadDocSave();
		
		
		/// <summary>
		/// viewID comes back through an out int; CadDocViewNext continues from it.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDocViewFirst")]
		public static extern int CadDocViewFirst(out int viewID);
		
		
		/// <summary>
		/// Takes no start point, so it depends on a preceding CadDocViewFirst.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDocViewNext")]
		public static extern int CadDocViewNext(out int viewID);


		/// <summary>
		/// Mixes directions: toPos is out, snap is a buffer with its size, fromPt is [In] ref,
		/// useSelection a four-byte BOOL. The caller must supply a snap buffer even when only the
		/// position is wanted.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDragSelectionWF")]
		public static extern int CadDragSelectionWF(
			out Cad.Vector		toPos,
			StringBuilder snap_sb, int snap_max,
			string				prompt,
			Snap				snapType,
			[In] ref Cad.Vector	fromPt,
			bool				useSelection,
			DragFence			useFence,
			string				dragOptions
		);


		/// <summary>
		/// Parameterless; the window drawn is native-side state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDrawExtent")]
		public static extern int CadDrawExtent();

		/// <summary>
		/// Parameterless; pairs by name with CadSaveView and CadRecallView.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadDrawLastView")]
		public static extern int CadDrawLastView();


		/// <summary>
		/// One UTF-16 string.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadEchoW")]
		public static extern int CadEchoW(
			string				echoStr
		);

	
		/// <summary>
		/// Three vectors by [In] ref, centre then the two axes.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadEllipse")]
		public static extern int CadEllipse(
			[In] ref Cad.Vector	centre,
			[In] ref Cad.Vector	majorAxis,
			[In] ref Cad.Vector	minorAxis
		);


		/// <summary>
		/// menuName is UTF-16 and enable a four-byte BOOL.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadEnableMenuCommandW")]
		public static extern int CadEnableMenuCommandW(
			string				menuName,
			bool				enable
		);


		/// <summary>
		/// Two values by value, type first and code second.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadErrorOccurred")]
		public static extern int CadErrorOccurred(
			AppErrorType		errType,
			AppError			errCode
		);

	
		/// <summary>
		/// Two Save values of the same type; since both are Save, swapping drgSave and prefSave
		/// compiles without warning.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadExit")]
		public static extern int CadExit(
			Save				drgSave,
			Save				prefSave
		);


		/// <summary>
		/// Parameterless.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadExpandView")]
		public static extern int CadExpandView();


		/// <summary>
		/// The answer is only the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadExpandViewIsActive")]
		public static extern int CadExpandViewIsActive();


		/// <summary>
		/// fileName then formatOptions, both UTF-16.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadExportViewW")]
		public static extern int CadExportViewW(
			string				fileName,
			string				formatOptions
		);

    
		/// <summary>
		/// A file name plus the llink and olink pair.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadExtCopyObjectW")]
		public static extern int CadExtCopyObjectW(
			string				filename,
			int					llink,
			int					olink
		);

    
		/// <summary>
		/// Each target is given both by name and by link, lname with llink and oname with olink.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadExtInstanceObjectW")]
		public static extern int CadExtInstanceObjectW(
			string				filename,
			string				lname,
			int					llink,
			string				oname,
			int					olink
		);


		/// <summary>
		/// Two [In] ref vectors, fromPos then toPos.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadExtrudeSel")]
		public static extern int CadExtrudeSel(
			[In] ref Cad.Vector		fromPos,
			[In] ref Cad.Vector		toPos
		);


		/// <summary>
		/// Two vectors by [In] ref, a scale value and copy as a four-byte BOOL.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadExtrudeSelBy")]
		public static extern int CadExtrudeSelBy(
			[In] ref Cad.Vector		extruVec,
			[In] ref Cad.Vector		scalePos,
			double					scaleVal,
			bool					copy
		);
	

		/// <summary>
		/// Three vectors by [In] ref then copy as a BOOL.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadExtrudeSelToPlane")]
		public static extern int CadExtrudeSelToPlane(
			[In] ref Cad.Vector		alongVec,
			[In] ref Cad.Vector		planePos,
			[In] ref Cad.Vector		planeNormal,
			bool					copy
		);

		
		/// <summary>
		/// Same five arguments in the same order as CadExtInstanceObjectW.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadExtSplatInstanceW")]
		public static extern int CadExtSplatInstanceW(
			string					filename,
			string					lname,
			int						llink,
			string					oname,
			int						olink
		);

    
		/// <summary>
		/// Same shape as CadExtCopyObjectW: a file name and the llink, olink pair.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadExtSplatObjectW")]
		public static extern int CadExtSplatObjectW(
			string					filename,
			int						llink,
			int						olink
		);

    
		/// <summary>
		/// axes is a plain ref without [In], so the declaration does not restrict it to input and
		/// the native side may write into the caller's Cad.Axes.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadExtTransformInstanceW")]
		public static extern int CadExtTransformInstanceW(
			string							filename,
			string							lname,
			int								llink,
			string							oname,
			int								olink,
			ref Cad.Axes					axes
		);


		/// <summary>
		/// Same plain ref axes as CadExtTransformInstanceW, with only the link pair to name the
		/// object.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadExtTransformObjectW")]
		public static extern int CadExtTransformObjectW(
			string							filename,
			int								llink,
			int								olink,
			ref Cad.Axes					axes
		);


		/// <summary>
		/// Continues the loop walk that CadFaceScanLoop starts; no cursor is passed.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadFaceNextLoop")]
		public static extern int CadFaceNextLoop();
		
		
		/// <summary>
		/// Begins the walk CadFaceNextLoop advances; the face used comes from native-side state.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadFaceScanLoop")]
		public static extern int CadFaceScanLoop();


		/// <summary>
		/// Parameterless; acts on the native-side selection.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadFragmentSel")]
		public static extern int CadFragmentSel();


		/// <summary>
		/// argPos is out and snap a buffer with its size; prompt and snapType follow as inputs.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetArgWF")]
		public static extern int CadGetArgWF(
			out Cad.Vector		argPos,
			StringBuilder snap_sb, int snap_max,
			string				prompt,
			Snap				snapType
		);

	
		/// <summary>
		/// path comes back through the buffer and expandable through an out bool read as a
		/// four-byte BOOL.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetAliasDefinitionWF")]
		public static extern int CadGetAliasDefinitionWF(
			AliasName			aliasType,
			string				nameOfAlias,
			StringBuilder path_sb, int path_max,
			out bool			expandable
		);


		/// <summary>
		/// sourceAxes is [In] ref but destAxes plain ref, so only the second may be written back.
		/// itemArray must hold at least nItems Cad.PriTriple values and stay fixed for the call.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetArgDragWF")]
		public static unsafe extern int CadGetArgDragWF(
			out Cad.Vector			argPos,
			StringBuilder snap_sb, int snap_max,
			string					allowSnaps,
			string					prompt,
			Snap					snapType,
			string					options,
			[In] ref Cad.Axes			sourceAxes,
			ref Cad.Axes				destAxes,
			int						nItems,
			Cad.PriTriple*			itemArray
		);


		/// <summary>
		/// The mnemonic goes in as UTF-16 and the value returns into the buffer; CadAttValW is the
		/// writer.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetAttValWF")]
		public static extern int CadGetAttValWF(
			string mnemonic,
			StringBuilder attr_sb, int attr_max
		);


		/// <summary>
		/// The out bool comes first, before the input name, unlike most reads where outputs trail.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCheckMenuCommandW")]
		public static extern int CadGetCheckMenuCommandW(
			out bool		check,
			string			menuName
		);


		/// <summary>
		/// Both values return through out ints; CadClumpCurFace sets them.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetClumpCurFace")]
		public static extern int CadGetClumpCurFace(
			out int				faceNum,
			out int				loopNum
		);

		
		/// <summary>
		/// Buffer and size only; CadSetClumpFaceMaterialW is the writer.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetClumpFaceMaterialWF")]
		public static extern int CadGetClumpFaceMaterialWF(StringBuilder material_sb, int material_max);


		/// <summary>
		/// Buffer and size only; CadSetClumpMaterialW is the writer.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetClumpMaterialWF")]
		public static extern int CadGetClumpMaterialWF(StringBuilder material_sb, int material_max);
	

		/// <summary>
		/// Returns a count as the int result; it is a natural size for the buffer passed to
		/// CadGetClumpPts.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetClumpNP")]
		public static extern int CadGetClumpNP();
	

		/// <summary>
		/// The face count returns as the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetClumpNumFaces")]
		public static extern int CadGetClumpNumFaces();


		/// <summary>
		/// One point per call by index i into an out vector.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetClumpPt")]
		public static extern int CadGetClumpPt(
			int					i,
			out Cad.Vector		pos
		);
	
	
		/// <summary>
		/// The caller must point pointArray at room for nPoints vectors kept fixed for the call;
		/// CadGetClumpNP can give that count.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetClumpPts")]
		public static extern unsafe int CadGetClumpPts(
			int					nPoints,
			Cad.Vector*			pointArray
		);


		/// <summary>
		/// Three buffer pairs interleave with two out ints in the same name-then-link order
		/// CadSetCurInstanceW takes as inputs.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurInstanceWF")]
		public static extern int CadGetCurInstanceWF(
			StringBuilder filename_sb, int filename_max,
			StringBuilder lname_sb, int lname_max,
			out int				llink,
			StringBuilder oname_sb, int oname_max,
			out int				olink
		);


		/// <summary>
		/// Buffer and size only; the type text is written into the caller's StringBuilder.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurLayTypeWF")]
		public static extern int CadGetCurLayTypeWF(StringBuilder asyType_sb, int asyType_max);


		/// <summary>
		/// Reader for CadCurLayLabelW; the builder's capacity must cover the size passed.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurLayLabelWF")]
		public static extern int CadGetCurLayLabelWF(StringBuilder layLabel_sb, int layLabel_max);


		/// <summary>
		/// The link returns as the int result rather than through an out parameter.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurLayLink")]
		public static extern int CadGetCurLayLink();
	

		/// <summary>
		/// Reader for CadCurLayNameW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurLayNameWF")]
		public static extern int CadGetCurLayNameWF(StringBuilder layName_sb, int layName_max);


		/// <summary>
		/// Two corners return through out vectors.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurObj3DExtent")]
		public static extern int CadGetCurObj3DExtent(
			out Cad.Vector	pt1,
			out Cad.Vector	pt2
		);
	

		/// <summary>
		/// The area returns through an out double; the int result is separate.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurObjArea")]
		public static extern int CadGetCurObjArea(
			out double		area
		);
	

		/// <summary>
		/// Returns orient as an out vector; CadCurObjAxes is the writer.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurObjAxes")]
		public static extern int CadGetCurObjAxes(
			out Cad.Vector	orient
		);

	
		/// <summary>
		/// Four out doubles in xlo, ylo, xhi, yhi order.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurObjExtent")]
		public static extern int CadGetCurObjExtent(
			out double	xlo,
			out double	ylo,
			out double	xhi,
			out double	yhi
		);

	
		/// <summary>
		/// Reader for CadCurObjHook.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurObjHook")]
		public static extern int CadGetCurObjHook(
			out Cad.Vector	hook
		);


		/// <summary>
		/// The length returns through an out double.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurObjLen")]
		public static extern int CadGetCurObjLen(
			out double		objLen
		);

	
		/// <summary>
		/// Reader for CadCurObjLightW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurObjLightWF")]
		public static extern int CadGetCurObjLightWF(StringBuilder light_sb, int light_max);


		/// <summary>
		/// The link returns as the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurObjLink")]
		public static extern int CadGetCurObjLink();
	

		/// <summary>
		/// Reader for CadCurObjNameW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurObjNameWF")]
		public static extern int CadGetCurObjNameWF(StringBuilder objName_sb, int objName_max);
	

		/// <summary>
		/// The scale returns through an out double.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurObjScale")]
		public static extern int CadGetCurObjScale(
			out double	objScale
		);
	

		/// <summary>
		/// The surface area returns through an out double.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurObjSurfArea")]
		public static extern int CadGetCurObjSurfArea(
			out double	objArea
		);


		/// <summary>
		/// Buffer and size only; no writer with a matching name appears here.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurObjTypeWF")]
		public static extern int CadGetCurObjTypeWF(StringBuilder objType_sb, int objType_max);

	
		/// <summary>
		/// The volume returns through an out double.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurObjVolume")]
		public static extern int CadGetCurObjVolume(
			out double		objVolume
		);

	
		/// <summary>
		/// phaseDetail is the input key and the value returns into the buffer, the read side of
		/// CadCurPhaseW.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPhaseWF")]
		public static extern int CadGetCurPhaseWF(
			string				phaseDetail,
			StringBuilder value_sb, int value_max
		);


		/// <summary>
		/// The colour returns as the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPhaseColour")]
		public static extern int CadGetCurPhaseColour();
	

		/// <summary>
		/// Reader for CadCurPhaseCStyleW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPhaseCStyleWF")]
		public static extern int CadGetCurPhaseCStyleWF(StringBuilder cstyleName_sb, int cstyleName_max);


		/// <summary>
		/// Reader for CadCurPhaseIncW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPhaseIncWF")]
		public static extern int CadGetCurPhaseIncWF(StringBuilder incList_sb, int incList_max);	
	
	
		/// <summary>
		/// Reader for CadCurPhaseLabelW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPhaseLabelWF")]
		public static extern int CadGetCurPhaseLabelWF(StringBuilder phaseLabel_sb, int phaseLabel_max);
	
	
		/// <summary>
		/// The link returns as the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPhaseLink")]
		public static extern int CadGetCurPhaseLink();


		/// <summary>
		/// Reader for CadCurPhaseLStyleW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPhaseLStyleWF")]
		public static extern int CadGetCurPhaseLStyleWF(StringBuilder lstyleName_sb, int lstyleName_max);


		/// <summary>
		/// Buffer and size only.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPhaseNameWF")]
		public static extern int CadGetCurPhaseNameWF(StringBuilder phaseName_sb, int phaseName_max);


		/// <summary>
		/// The number returns as the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPhaseNum")]
		public static extern int CadGetCurPhaseNum();


		/// <summary>
		/// The pen returns as the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPhasePen")]
		public static extern int CadGetCurPhasePen();

	
		/// <summary>
		/// Returns the status as a plain int even though the setter takes a PhStat.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPhaseStatus")]
		public static extern int CadGetCurPhaseStatus();


		/// <summary>
		/// Same shape as CadGetCurObj3DExtent, for a primitive.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPri3DExtent")]
		public static extern int CadGetCurPri3DExtent(
			out Cad.Vector	pt1,
			out Cad.Vector	pt2
		);


		/// <summary>
		/// The area returns through an out double.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriArea")]
		public static extern int CadGetCurPriArea(
			out double		area
		);


		/// <summary>
		/// Index i in, then axis and bulge out for that one entry.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriBulge")]
		public static extern int CadGetCurPriBulge(
			int				i,
			out Cad.Vector	axis,
			out double		bulge
		);
	
	
		/// <summary>
		/// Five out ints in the same order CadCurPriColour takes them in.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriColour")]
		public static extern int CadGetCurPriColour(
			out int		index,
			out int		red,
			out int		green,
			out int		blue,
			out int		alpha
	    );


		/// <summary>
		/// Buffer and size only.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriExpandedTextWF")]
		public static extern int CadGetCurPriExpandedTextWF(StringBuilder expText_sb, int expText_max);
	
	
		/// <summary>
		/// options trails the buffer and size here, while the writer takes text first and options
		/// second.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriFormattedTextWF")]
		public static extern int CadGetCurPriFormattedTextWF(StringBuilder priText_sb, int priText_max, string options);


		/// <summary>
		/// The length returns through an out double.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriLen")]
		public static extern int CadGetCurPriLen(
			out double		priLen
		);

	
		/// <summary>
		/// Reader for CadCurPriLinestyleW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriLinestyleWF")]
		public static extern int CadGetCurPriLinestyleWF(StringBuilder style_sb, int style_max);


		/// <summary>
		/// The plink returns as the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriLink")]
		public static extern int CadGetCurPriLink();


		/// <summary>
		/// The count returns as the int result, a natural size for CadGetCurPriPts.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriNP")]
		public static extern int CadGetCurPriNP();
	

		/// <summary>
		/// statusEHVI is passed as it stands; phaseArray must have room for maxPhases ints and stay
		/// fixed for the call.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriPhasesW")]
		public static extern unsafe int CadGetCurPriPhasesW(
			string statusEHVI,
			int maxPhases,
			int* phaseArray
		);

		
		/// <summary>
		/// One point per call by index into an out vector.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriPt")]
		public static extern int CadGetCurPriPt(
			int				i,
			out Cad.Vector	vec
		);
	
	
		/// <summary>
		/// pointArray must hold nPoints vectors; CadGetCurPriNP can provide that count.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriPts")]
		public static extern unsafe int CadGetCurPriPts(
			int					nPoints,
			Cad.Vector*			pointArray
		);


		/// <summary>
		/// Reader for CadCurPriSmooth.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriSmooth")]
		public static extern int CadGetCurPriSmooth(
			out double		smooth
		);

	
		/// <summary>
		/// Reader for CadCurPriStyleW.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriStyleWF")]
		public static extern int CadGetCurPriStyleWF(StringBuilder style_sb, int style_max);


		/// <summary>
		/// Surface area through an out double.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriSurfArea")]
		public static extern int CadGetCurPriSurfArea(
			out double		priArea
		);

		
		/// <summary>
		/// Buffer and size only; the formatted and expanded forms are separate exports.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriTextWF")]
		public static extern int CadGetCurPriTextWF(StringBuilder priText_sb, int priText_max);
	

		/// <summary>
		/// Reader for CadCurPriTextAxes, returning both through out parameters.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriTextAxes")]
		public static extern int CadGetCurPriTextAxes(
			out Cad.Axes	axes,
			out double		yFactor
		);

	
		/// <summary>
		/// setting is the input key placed before the buffer pair.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriTextPropertyWF")]
		public static extern int CadGetCurPriTextPropertyWF(string setting, StringBuilder value_sb, int value_max);


		/// <summary>
		/// Buffer and size only.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriTypeWF")]
		public static extern int CadGetCurPriTypeWF(StringBuilder priType_sb, int priType_max);


		/// <summary>
		/// Volume through an out double.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriVolume")]
		public static extern int CadGetCurPriVolume(
			out double		priVolume
		);
	

		/// <summary>
		/// Reader for CadCurPriWrap.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPriWrap")]
		public static extern int CadGetCurPriWrap(
			out double		wrap
		);


		/// <summary>
		/// Reader for CadCurPrjLabelW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurPrjLabelWF")]
		public static extern int CadGetCurPrjLabelWF(StringBuilder prjLabel_sb, int prjLabel_max);

		
		/// <summary>
		/// Returns the setting as an int, though the writer takes a bool.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurProjectionBlackAndWhite")]
		public static extern int CadGetCurProjectionBlackAndWhite();

		
		/// <summary>
		/// Returns a plain int, though the writer takes a Detail.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurProjectionDetail")]
		public static extern int CadGetCurProjectionDetail();
	

		/// <summary>
		/// Returns an int, though the writer takes a bool.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurProjectionExpandView")]
		public static extern int CadGetCurProjectionExpandView();


		/// <summary>
		/// Returns lo and hi only; the writer's angle has no counterpart here.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurProjectionExtent")]
		public static extern int CadGetCurProjectionExtent(
			out Cad.Vector		lo,
			out Cad.Vector		hi
		);


		/// <summary>
		/// Returns a plain int, though the writer takes ShowGraffiti.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurProjectionGraffiti")]
		public static extern int CadGetCurProjectionGraffiti();
	
	
		/// <summary>
		/// eye and look come back through out vectors.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurProjectionLOS")]
		public static extern int CadGetCurProjectionLOS(
			out Cad.Vector		eye,
			out Cad.Vector		look
		);
	

		/// <summary>
		/// Angle through an out double.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurProjectionPerspAngle")]
		public static extern int CadGetCurProjectionPerspAngle(
			out double		angle
		);
	

		/// <summary>
		/// Returns an int, though the writer takes a HideMode.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurProjectionRenderStyle")]
		public static extern int CadGetCurProjectionRenderStyle();
	
	
		/// <summary>
		/// rotation and roll through out doubles in the writer's order.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurProjectionRotation")]
		public static extern int CadGetCurProjectionRotation(
			out double		rotation
		,
			out double		roll
		);
	
	
		/// <summary>
		/// Four out vectors in the order the cube writer takes them.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurProjectionSectionCube")]
		public static extern int CadGetCurProjectionSectionCube(
			out Cad.Vector	centre,
			out Cad.Vector	halfX,
			out Cad.Vector	halfY,
			out Cad.Vector	halfZ
		);
	
	
		/// <summary>
		/// iPlane in, the point and normal out.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurProjectionSectionPlane")]
		public static extern int CadGetCurProjectionSectionPlane(
			int				iPlane,
			out Cad.Vector	pointInPlane,
			out Cad.Vector	normal
		);
	

		/// <summary>
		/// closeCutFaces comes back through an out bool and the two style names through separate
		/// buffer pairs, each with its own size.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurProjectionSectionStyleWF")]
		public static extern int CadGetCurProjectionSectionStyleWF(
			out bool		closeCutFaces,
			StringBuilder cutFaceMatstyle_sb, int cutFaceMatstyle_max,
			StringBuilder cutFaceLinestyle_sb, int cutFaceLinestyle_max
		);


		/// <summary>
		/// The link name goes in and the connection string returns into the buffer.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetDatabaseLinkWF")]
		public static extern int CadGetDatabaseLinkWF(
			string nameOfLink, 
			StringBuilder connection_sb, int connection_max
		);


		/// <summary>
		/// numPlanes returns through an out int; valid iPlane values for the plane reader depend on
		/// it.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurProjectionSectionType")]
		public static extern int CadGetCurProjectionSectionType(
			out int		numPlanes
		);

	
		/// <summary>
		/// Returns a plain int, though the writer takes ProjDirn.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurProjectionStandardDirection")]
		public static extern int CadGetCurProjectionStandardDirection();

		/// <summary>
		/// Returns a plain int, though the writer takes Proj.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurProjectionType")]
		public static extern int CadGetCurProjectionType();

		/// <summary>
		/// Four out doubles in xlo, ylo, xhi, yhi order.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetCurProjectionZoomExtent")]
		public static extern int CadGetCurProjectionZoomExtent(
			out double		xlo,
			out double		ylo,
			out double		xhi,
			out double		yhi
		);


		/// <summary>
		/// Buffer and size only.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetEntityMapNameWF")]
		public static extern int CadGetEntityMapNameWF(StringBuilder filename_sb, int filename_max);
	
	
		/// <summary>
		/// errorList must hold maxErrorList ints and stay fixed; CadGetNumErrorsOccurred can size
		/// it.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetErrorsOccurred")]
		public static unsafe extern int CadGetErrorsOccurred(
			int		*errorList,
			int		maxErrorList
		);


		/// <summary>
		/// The count returns as the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetNumErrorsOccurred")]
		public static extern int CadGetNumErrorsOccurred();


		/// <summary>
		/// Buffer and size only, with no error code passed.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetErrorTextWF")]
		public static extern int CadGetErrorTextWF(StringBuilder msgstring_sb, int msgstring_max);
		
		
		/// <summary>
		/// The origin returns through an out vector.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetExtentOrigin")]
		public static extern int CadGetExtentOrigin(
			out Cad.Vector		org
		);


		/// <summary>
		/// The size returns through an out double.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetExtentSize")]
		public static extern int CadGetExtentSize(
			out double			extSize
		);


		/// <summary>
		/// The count returns as the int result, a natural size for CadGetFaceLoopPts.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetFaceLoopNP")]
		public static extern int CadGetFaceLoopNP();			

		/// <summary>
		/// pointArray must hold nPoints vectors and stay fixed for the call.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetFaceLoopPts")]
		public static unsafe extern int CadGetFaceLoopPts(
			int					nPoints,
			Cad.Vector			*pointArray
		);
	

		/// <summary>
		/// vertexArray must hold nVertices ints.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetFaceLoopVertices")]
		public static extern unsafe int CadGetFaceLoopVertices(
			int						nVertices,
			int						*vertexArray
		);


		/// <summary>
		/// The loop count returns as the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetFaceNumLoops")]
		public static extern int CadGetFaceNumLoops();

    
		/// <summary>
		/// One int in, result out.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetFreeMenuEvent")]
		public static extern int CadGetFreeMenuEvent(
			int nEvent
		);

    
		/// <summary>
		/// Same shape as CadGetFreeMenuEvent, for toolbars.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetFreeToolbarEvent")]
		public static extern int CadGetFreeToolbarEvent(
			int nEvent
		);


		/// <summary>
		/// One InfoBar in; CadInfoBarButton writes the setting.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetInfoBarButton")]
		public static extern int CadGetInfoBarButton( 
			InfoBar			button
		);


 		/// <summary>
 		/// No count is passed, so the native side alone decides how many vectors it writes; the
 		/// caller's buffer must hold all of them or memory past it is overwritten.
 		/// </summary>
 		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetJustPts")]
		public static unsafe extern int CadGetJustPts(
			Cad.Vector			*pointArray9
		);


		/// <summary>
		/// Two ints in, with the answer as the result.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetLayerOfChild")]
		public static extern int CadGetLayerOfChild(
			int						llink,
			int						olink
		);


		/// <summary>
		/// llink in, olink out, and the layer as the int result.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetLayerOfParent")]
		public static extern int CadGetLayerOfParent(
			int						llink,
			out int					olink
		);


		/// <summary>
		/// Returns the setting as a plain int; CadMaterialSubs writes it as MatSubs.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetMaterialSubs")]
		public static extern int CadGetMaterialSubs();
	

		/// <summary>
		/// width and height through out ints.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetMDISize")]
		public static extern int CadGetMDISize(
			out int		width,
			out int		height
		);


		/// <summary>
		/// Returns three ints and an AttributeType through out parameters and two strings through
		/// separate buffer pairs; CadMnemDefLVW writes the same fields in the same order.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetMnemDefLVWF")]
		public static extern int CadGetMnemDefLVWF(
			string		mnem,
			out AttributeType	attType,
			out int		maxNumList,
			out int		min,
			out int		max,
			StringBuilder prompt_sb, int prompt_max,
			StringBuilder wordlist_sb, int wordlist_max
		);


		/// <summary>
		/// Buffer and size only.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetMnemonicsWF")]
		public static extern int CadGetMnemonicsWF(StringBuilder mnem_sb, int mnem_max);


		/// <summary>
		/// The count returns as the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetNumMnemDefs")]
		public static extern int CadGetNumMnemDefs();

    
		/// <summary>
		/// The count returns as the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetNumSelObj")]
		public static extern int CadGetNumSelObj();
	

		/// <summary>
		/// Same pattern as CadGetNumSelObj, for primitives.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetNumSelPrim")]
		public static extern int CadGetNumSelPrim();


		/// <summary>
		/// Count as the int result; CadGetSnapHit takes an index below it.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetNumSnapHits")]
		public static extern int CadGetNumSnapHits();


		/// <summary>
		/// Five out ints, one per style kind, in the order written.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetNumStyles")]
		public static extern int CadGetNumStyles(
			out int nAtt,
			out int nChar,
			out int nLine,
			out int nLight,
			out int nMat
		);
	

		/// <summary>
		/// Axes through an out parameter; CadObjectAxes is the writer.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetObjectAxes")]
		public static extern int CadGetObjectAxes(
			out Cad.Axes	axes
		);
	

		/// <summary>
		/// The wildcard goes in and the count returns as the int result.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetObjectCountW")]
		public static extern int CadGetObjectCountW(string wildcard);


		/// <summary>
		/// left, top, right, bottom order after the two strings.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetObjectCountAreaW")]
		public static extern int CadGetObjectCountAreaW(
			string				scanEH,
			string				wildcard,
			double				left,
			double				top,
			double				right,
			double				bottom
		);


		/// <summary>
		/// A ScanPoly then two strings.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetObjectCountPolyW")]
		public static extern int CadGetObjectCountPolyW(
			ScanPoly			scan,
			string				scanEH,
			string				wildcard
		);


		/// <summary>
		/// Adds the primitive triple after the CadGetObjectCountPolyW arguments.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetObjectCountPrimPolyW")]
		public static extern int CadGetObjectCountPrimPolyW(
			ScanPoly			scan,
			string				scanEH,
			string				wildcard,
			int					llink,
			int					olink,
			int					plink
		);


		/// <summary>
		/// Two strings and two corners by [In] ref.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetObjectCountVolumeW")]
		public static extern int CadGetObjectCountVolumeW(
			string				scanEH,
			string				wildcard,
			[In] ref Cad.Vector	pt1,
			[In] ref Cad.Vector	pt2
		);


		/// <summary>
		/// The buffer comes first and maxLinks last, with wildcard between; linkArray must hold
		/// maxLinks ints and stay fixed for the call.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetObjectLinksW")]
		public static extern unsafe int CadGetObjectLinksW(
			int					*linkArray,
			string				wildcard,
			int					maxLinks
		);
	

		/// <summary>
		/// Buffer first, then scanEH, wildcard and maxLinks, then the rectangle in left, top,
		/// right, bottom order.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetObjectLinksAreaW")]
		public static extern unsafe int CadGetObjectLinksAreaW(
			int					*linkArray,
			string				scanEH,
			string				wildcard,
			int					maxLinks,
			double				left,
			double				top,
			double				right,
			double				bottom
		);


		/// <summary>
		/// Same buffer-first layout, with scan and maxLinks split by the strings.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetObjectLinksPolyW")]
		public static extern unsafe int CadGetObjectLinksPolyW(
			int					*linkArray,
			ScanPoly			scan,
			string				scanEH,
			string				wildcard,
			int					maxLinks
		);


		/// <summary>
		/// Adds the primitive triple after maxLinks.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetObjectLinksPrimPolyW")]
		public static extern unsafe int CadGetObjectLinksPrimPolyW(
			int					*linkArray,
			ScanPoly			scan,
			string				scanEH,
			string				wildcard,
			int					maxLinks,
			int					llink,
			int					olink,
			int					plink
		);


		/// <summary>
		/// Buffer first, maxLinks fourth, then two corners by [In] ref.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetObjectLinksVolumeW")]
		public static extern unsafe int CadGetObjectLinksVolumeW(
			int					*linkArray,
			string				scanEH,
			string				wildcard,
			int					maxLinks,
			[In] ref Cad.Vector	pt1,
			[In] ref Cad.Vector	pt2
		);



        /// <summary>
        /// objArray must hold nObjs Cad.ObjPair values; CadGetNumSelObj can size it.
        /// </summary>
        [DllImport ("mgdslink14.dll",CharSet=CharSet.Unicode,EntryPoint="CadGetObjSelections")]
        public static unsafe extern int CadGetObjSelections (
			int					nObjs,
			Cad.ObjPair			*objArray
        );


		/// <summary>
		/// Returns the setting as an int; CadOptWindowStatus writes it as OptWindow.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetOptWindowStatus")]
		public static extern int CadGetOptWindowStatus();
	

		/// <summary>
		/// No count passed; the caller must size the buffer to whatever the native side writes.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPhotoCorners")]
		public static unsafe extern int CadGetPhotoCorners(
			Cad.Vector	*pointArray4
		);


		/// <summary>
		/// Four out doubles in xlo, ylo, xhi, yhi order.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPhotoExtent")]
		public static extern int CadGetPhotoExtent(
			out double				xlo,
			out double				ylo,
			out double				xhi,
			out double				yhi
		);
	

		/// <summary>
		/// The eye returns through an out vector.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPhotoEye")]
		public static extern int CadGetPhotoEye(
			out Cad.Vector			eye
		);


		/// <summary>
		/// The look point returns through an out vector.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPhotoLook")]
		public static extern int CadGetPhotoLook(
			out Cad.Vector			look
		);


		/// <summary>
		/// Quality plus two doubles out, matching CadSetPhotoQuality's order.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPhotoQuality")]
		public static extern int CadGetPhotoQuality(
			out Quality				quality,
			out double				angle,
			out double				rotation
		);
		
		
		/// <summary>
		/// Reader for CadSetPhotoSourceW.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPhotoSourceWF")]
		public static extern int CadGetPhotoSourceWF(StringBuilder photoSource_sb, int photoSource_max);


		/// <summary>
		/// width and height through out doubles.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPlotPaperSize")]
		public static extern int CadGetPlotPaperSize(
			out double					width,
			out double					height
		);


		/// <summary>
		/// Returns plotColour as an out bool, while CadPlotOverrides takes plotColour as an int;
		/// the orient, length and width fields line up between the two.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPlotSettings")]
		public static extern int CadGetPlotSettings(
			out PaperOrient				plotOrient,
			out int						plotLength,
			out int						plotWidth,
			out int						plotDPI,
			out bool						plotColour
		);


		/// <summary>
		/// start selects where reading begins; all three arrays must hold nPoints elements.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPolylinePts")]
		public static extern unsafe int CadGetPolylinePts(
			int							start,
			int							nPoints,
			Cad.Vector					*pointArray,
			double						*bulgeArray,
			Cad.Vector					*axisArray
		);


		/// <summary>
		/// name in, value into the buffer; CadPrefWF takes expressions.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefWF")]
		public static extern int CadGetPrefWF(
			string name,
			StringBuilder value_sb, int value_max
		);


		/// <summary>
		/// Returns the colour as int; the writer takes an int too.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefBackgroundCol")]
		public static extern int CadGetPrefBackgroundCol();


		/// <summary>
		/// Returns an int, though the writer takes a Backup.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefBackup")]
		public static extern int CadGetPrefBackup();


		/// <summary>
		/// Returns an int, though the writer takes a BifFormat.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefBIFFormat")]
		public static extern int CadGetPrefBIFFormat();


		/// <summary>
		/// Returns an int, though the writer takes a bool.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefBIFRetainItems")]
		public static extern int CadGetPrefBIFRetainItems();


		/// <summary>
		/// Reader for CadPrefBlankManFileW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefBlankManFileWF")]
		public static extern int CadGetPrefBlankManFileWF(StringBuilder path_sb, int path_max);


		/// <summary>
		/// Reader for CadPrefBmpDibEditorW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefBmpDibEditorWF")]
		public static extern int CadGetPrefBmpDibEditorWF(StringBuilder fileName_sb, int fileName_max);


		/// <summary>
		/// Returns an int, though the writer takes a bool.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefCheckOnOpen")]
		public static extern int CadGetPrefCheckOnOpen();


		/// <summary>
		/// One index in and three colour ints out; the Ex form adds alpha.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefColour")]
		public static extern int CadGetPrefColour(
			int colourIndex,
			out int red,
			out int green,
			out int blue
	    );


		/// <summary>
		/// Adds alpha as a fifth out int.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefColourEx")]
		public static extern int CadGetPrefColourEx(
			int colourIndex,
			out int red,
			out int green,
			out int blue,
			out int alpha
		);


		/// <summary>
		/// Reader for CadPrefCVFFilesW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefCVFFilesWF")]
		public static extern int CadGetPrefCVFFilesWF(StringBuilder directory_sb, int directory_max);


		/// <summary>
		/// Reader for CadPrefDefLayNameW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDefLayNameWF")]
		public static extern int CadGetPrefDefLayNameWF(StringBuilder layName_sb, int layName_max);


		/// <summary>
		/// Returns an int, though the writer takes a bool.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDefLight")]
		public static extern int CadGetPrefDefLight();


		/// <summary>
		/// Reader for CadPrefDefObjNameW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDefObjNameWF")]
		public static extern int CadGetPrefDefObjNameWF(StringBuilder objName_sb, int objName_max);


		/// <summary>
		/// Same buffer-and-size shape as each dimension style reader that follows, each tied to a
		/// writer with the matching name.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimAngleCstyleWF")]
		public static extern int CadGetPrefDimAngleCstyleWF(StringBuilder style_sb, int style_max);
	
	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimAngleLstyleWF")]
		public static extern int CadGetPrefDimAngleLstyleWF(StringBuilder style_sb, int style_max);
	
	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimArcLenCstyleWF")]
		public static extern int CadGetPrefDimArcLenCstyleWF(StringBuilder style_sb, int style_max);
	
	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimArcLenLstyleWF")]
		public static extern int CadGetPrefDimArcLenLstyleWF(StringBuilder style_sb, int style_max);
	
	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimChainCstyleWF")]
		public static extern int CadGetPrefDimChainCstyleWF(StringBuilder style_sb, int style_max);
	
	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimChainLstyleWF")]
		public static extern int CadGetPrefDimChainLstyleWF(StringBuilder style_sb, int style_max);
	
	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimDatumCstyleWF")]
		public static extern int CadGetPrefDimDatumCstyleWF(StringBuilder style_sb, int style_max);
	
	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimDatumLstyleWF")]
		public static extern int CadGetPrefDimDatumLstyleWF(StringBuilder style_sb, int style_max);
	
	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimDistCstyleWF")]
		public static extern int CadGetPrefDimDistCstyleWF(StringBuilder style_sb, int style_max);
	
	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimDistLstyleWF")]
		public static extern int CadGetPrefDimDistLstyleWF(StringBuilder style_sb, int style_max);


		/// <summary>
		/// Returns an int, though the writer takes a bool.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimFixedLeaders")]
		public static extern int CadGetPrefDimFixedLeaders();


		/// <summary>
		/// Returns an int, though the writer takes a bool.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimObjScale")]
		public static extern int CadGetPrefDimObjScale();


		/// <summary>
		/// Overshoot through an out double.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimOvershoot")]
		public static extern int CadGetPrefDimOvershoot(
			out double				overshoot
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimRadiusCstyleWF")]
		public static extern int CadGetPrefDimRadiusCstyleWF(StringBuilder style_sb, int style_max);
	
	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimRadiusLstyleWF")]
		public static extern int CadGetPrefDimRadiusLstyleWF(StringBuilder style_sb, int style_max);
	
	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimRunCstyleWF")]
		public static extern int CadGetPrefDimRunCstyleWF(StringBuilder style_sb, int style_max);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimRunLstyleWF")]
		public static extern int CadGetPrefDimRunLstyleWF(StringBuilder style_sb, int style_max);
	
	
		/// <summary>
		/// Returns an int, though the writer takes a bool.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimThousands")]
		public static extern int CadGetPrefDimThousands();
	
	
		/// <summary>
		/// Undershoot through an out double.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDimUndershoot")]
		public static extern int CadGetPrefDimUndershoot(
			out double				undershoot
		);
	
	
		/// <summary>
		/// Returns an int, though the writer takes a bool.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDWFCompress")]
		public static extern int CadGetPrefDWFCompress();


		/// <summary>
		/// Returns an int, though the writer takes a bool.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDXFBinary")]
		public static extern int CadGetPrefDXFBinary();


		/// <summary>
		/// Reader for CadPrefDXFExplodeW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDXFExplodeWF")]
		public static extern int CadGetPrefDXFExplodeWF(StringBuilder wildcard_sb, int wildcard_max);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDXFLineTypeFileWF")]
		public static extern int CadGetPrefDXFLineTypeFileWF(StringBuilder fileName_sb, int fileName_max);
	
	
		/// <summary>
		/// Returns the places count as an int.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDXFPlaces")]
		public static extern int CadGetPrefDXFPlaces();
	
	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDXFTextStyleFileWF")]
		public static extern int CadGetPrefDXFTextStyleFileWF(StringBuilder fileName_sb, int fileName_max);
	


		/// <summary>
		/// Returns an int, though the writer takes a DXFVersion.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDXFVersion")]
		public static extern int CadGetPrefDXFVersion();
	
	
		/// <summary>
		/// Returns an int, though the writer takes a bool.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefDynamicPointerPos")]
		public static extern int CadGetPrefDynamicPointerPos();
	
	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefEpixEditorWF")]
		public static extern int CadGetPrefEpixEditorWF(StringBuilder fileName_sb, int fileName_max);
	

		/// <summary>
		/// Starts a walk with two buffer pairs, name then file; CadGetPrefNextTemplateWF continues
		/// it.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefFirstTemplateWF")]
		public static extern int CadGetPrefFirstTemplateWF(StringBuilder name_sb, int name_max, StringBuilder file_sb, int file_max);


		/// <summary>
		/// Returns an int, though the writer takes a bool.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefFloatingPromptBar")]
		public static extern int CadGetPrefFloatingPromptBar();


		/// <summary>
		/// Returns the greeking setting as int.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefGreeking")]
		public static extern int CadGetPrefGreeking();


		/// <summary>
		/// Seven out values in the order CadPrefGuideStyle takes them.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefGuideStyle")]
		public static extern int CadGetPrefGuideStyle(
			out GuideStyle		pattern,
			out int				width,
			out int				colourIndex,
			out int				red,
			out int				green,
			out int				blue,
			out int				alpha
		);


		/// <summary>
		/// angles must hold numberOfAngles vectors.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefGuides")]
		public static extern unsafe int CadGetPrefGuides(
			int					numberOfAngles,
			Cad.Vector			*angles
		);


		/// <summary>
		/// Four outs in the order CadPrefHitRadius takes them.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefHitRadius")]
		public static extern int CadGetPrefHitRadius(
			out HitRadius		method,
			out int				normalHitRadius,
			out int				bHitGeneral,
			out int				bHitTextOnly
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefImagesDirWF")]
		public static extern int CadGetPrefImagesDirWF(StringBuilder imgDir_sb, int imgDir_max);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefJpegEditorWF")]
		public static extern int CadGetPrefJpegEditorWF(StringBuilder fileName_sb, int fileName_max);
	

		/// <summary>
		/// Returns an int, though the writer takes a NameAssist.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefLayAssistApplic")]
		public static extern int CadGetPrefLayAssistApplic();

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefLayAssistCfgWF")]
		public static extern int CadGetPrefLayAssistCfgWF(StringBuilder fileName_sb, int fileName_max);


		/// <summary>
		/// Returns an int, though the writer takes a NameAssist.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefLayNamesUnique")]
		public static extern int CadGetPrefLayNamesUnique();
	

		/// <summary>
		/// Returns an int, though the writer takes a bool.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefMeasureDialogues")]
		public static extern int CadGetPrefMeasureDialogues();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefMenuCfgWF")]
		public static extern int CadGetPrefMenuCfgWF(StringBuilder fileName_sb, int fileName_max);


		/// <summary>
		/// Continues the template walk; it takes no cursor, so it must follow the first-template
		/// call.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefNextTemplateWF")]
		public static extern int CadGetPrefNextTemplateWF(StringBuilder name_sb, int name_max, StringBuilder file_sb, int file_max);


		/// <summary>
		/// Two out doubles, move then shiftMove.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefNudgeMoveBy")]
		public static extern int CadGetPrefNudgeMoveBy(
			out double move,
			out double shiftMove
		);


		/// <summary>
		/// Returns an int, though the writer takes a NudgeParam.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefNudgeMoveMode")]
		public static extern int CadGetPrefNudgeMoveMode();


		/// <summary>
		/// Same pair as CadGetPrefNudgeMoveBy, read through the percent export.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefNudgeMovePercent")]
		public static extern int CadGetPrefNudgeMovePercent(
			out double move,
			out double shiftMove
		);


		/// <summary>
		/// ang then shiftAng.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefNudgeSwing")]
		public static extern int CadGetPrefNudgeSwing(
			out double ang,
			out double shiftAng
		);


		/// <summary>
		/// zoom then shiftZoom.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefNudgeZoom")]
		public static extern int CadGetPrefNudgeZoom(
			out double zoom,
			out double shiftZoom
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefObjAssistApplic")]
		public static extern int CadGetPrefObjAssistApplic();
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefObjAssistCfgWF")]
		public static extern int CadGetPrefObjAssistCfgWF(StringBuilder fileName_sb, int fileName_max);


		/// <summary>
		/// Returns an int, though the writer takes a bool.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefOpenAs")]
		public static extern int CadGetPrefOpenAs();


		/// <summary>
		/// Spacing through an out double.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefPLOHatchSpacing")]
		public static extern int CadGetPrefPLOHatchSpacing(
			out double				spacing
		);


		/// <summary>
		/// Returns the pen count as int.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefPLOPens")]
		public static extern int CadGetPrefPLOPens();
	

		/// <summary>
		/// width and height as out doubles.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefPLOSize")]
		public static extern int CadGetPrefPLOSize(
			out double				width,
			out double				height
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefProjectDefaultWF")]
		public static extern int CadGetPrefProjectDefaultWF(StringBuilder directory_sb, int directory_max);


		/// <summary>
		/// Returns the cache setting as int.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefRasterCache")]
		public static extern int CadGetPrefRasterCache();
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefRasterOpt1")]
		public static extern int CadGetPrefRasterOpt1();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefRasterOpt2")]
		public static extern int CadGetPrefRasterOpt2();


		/// <summary>
		/// Returns an int, though the writer takes RenderConversion.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefRenderConversion")]
		public static extern int CadGetPrefRenderConversion();


		/// <summary>
		/// Four outs in the writer's order, with fixAspect as a four-byte BOOL.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefRenderImageSize")]
		public static extern int CadGetPrefRenderImageSize(
			out RenderSize			imgSize,
			out bool					fixAspect,
			out int					imgW,
			out int					imgH
		);


		/// <summary>
		/// Returns an int, though the writer takes RightButton.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefRightBtn")]
		public static extern int CadGetPrefRightBtn();
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefSelectCol")]
		public static extern int CadGetPrefSelectCol();


		/// <summary>
		/// One SetNameType in; the value returns as int though the writer takes SetNameFacet.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefSetName")]
		public static extern int CadGetPrefSetName(
			SetNameType			sn_type
		);
			
		
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefShowSnapErrors")]
		public static extern int CadGetPrefShowSnapErrors();
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefShowTextFormulas")]
		public static extern int CadGetPrefShowTextFormulas();
	
	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefShowZeroInches")]
		public static extern int CadGetPrefShowZeroInches();


		/// <summary>
		/// Returns an int, though the writer takes SnapCycle.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefSnapCycle")]
		public static extern int CadGetPrefSnapCycle();
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefSnapHiddenLine")]
		public static extern int CadGetPrefSnapHiddenLine();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefSnapsAsWords")]
		public static extern int CadGetPrefSnapsAsWords();
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefStarAttrib")]
		public static extern int CadGetPrefStarAttrib();
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefTemplatesWF")]
		public static extern int CadGetPrefTemplatesWF(StringBuilder directory_sb, int directory_max);

	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefTextDirWF")]
		public static extern int CadGetPrefTextDirWF(StringBuilder txtDir_sb, int txtDir_max);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefTiffEditorWF")]
		public static extern int CadGetPrefTiffEditorWF(StringBuilder fileName_sb, int fileName_max);


		/// <summary>
		/// Each view-control reader from here returns a plain int while its writer takes a bool.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewC2D3D")]
		public static extern int CadGetPrefViewC2D3D();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewC3dHoriz")]
		public static extern int CadGetPrefViewC3dHoriz();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewC3dVert")]
		public static extern int CadGetPrefViewC3dVert();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewCChgCentre")]
		public static extern int CadGetPrefViewCChgCentre();
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewCExpanded")]
		public static extern int CadGetPrefViewCExpanded();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewCNew")]
		public static extern int CadGetPrefViewCNew();


		/// <summary>
		/// Takes a PrefViewControl; the writer adds a ButtonVis.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewControl")]
		public static extern int CadGetPrefViewControl(
			PrefViewControl		buttonID
		);

		/// <summary>
		/// Returns an int, though the writer takes ViewControlOrient.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewCOrient")]
		public static extern int CadGetPrefViewCOrient();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewCPrevious")]
		public static extern int CadGetPrefViewCPrevious();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewCToBack")]
		public static extern int CadGetPrefViewCToBack();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewCZoomBar")]
		public static extern int CadGetPrefViewCZoomBar();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewCZoomExtents")]
		public static extern int CadGetPrefViewCZoomExtents();

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewCZoomIn")]
		public static extern int CadGetPrefViewCZoomIn();

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewCZoomOut")]
		public static extern int CadGetPrefViewCZoomOut();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewCZoomPopup")]
		public static extern int CadGetPrefViewCZoomPopup();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewCZoomRect")]
		public static extern int CadGetPrefViewCZoomRect();
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrefViewCZoomSel")]
		public static extern int CadGetPrefViewCZoomSel();
	
	
		/// <summary>
		/// The count returns as the int result, a natural size for CadGetPriLinks.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPriCount")]
		public static extern int CadGetPriCount();


		/// <summary>
		/// linkArray must hold maxLinks ints; the buffer comes before the count.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPriLinks")]
		public static unsafe extern int CadGetPriLinks(
			int		*linkArray,
			int		maxLinks
        );

    
		/// <summary>
		/// Reader for CadPrincipalWndNameW.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrincipalWndNameWF")]
		public static extern int CadGetPrincipalWndNameWF(StringBuilder wndName_sb, int wndName_max);


		/// <summary>
		/// printOption is the key before the buffer pair.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPrinterSetupWF")]
		public static extern int CadGetPrinterSetupWF(string printOption, StringBuilder value_sb, int value_max);


		/// <summary>
		/// primArray must hold nPrims values; CadGetNumSelPrim can size it.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetPriSelections")]
		public static unsafe extern int CadGetPriSelections (
			int					nPrims,
			Cad.PriTriple		*primArray
		);


 		/// <summary>
 		/// One UTF-16 name in; the answer is only the int result.
 		/// </summary>
 		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetProfileW")]
		public static extern int CadGetProfileW(
			string name
		);


		/// <summary>
		/// width and height through out ints.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetRenderFileSize")]
		public static extern int CadGetRenderFileSize(
			out int					width,
			out int					height
		);


		/// <summary>
		/// Returns an int, though the writer takes RenderOrient.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetRenderOrientation")]
		public static extern int CadGetRenderOrientation();
			

		/// <summary>
		/// Returns an int, though the writer takes RenderQuality.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetRenderQuality")]
		public static extern int CadGetRenderQuality();


		/// <summary>
		/// The pointer comes before nPoints here, the reverse of CadGetSelPoly and CadSetScanPoly,
		/// so positional calls must follow this order.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetScanPoly")]
		public static unsafe extern int CadGetScanPoly(Cad.Vector *pointArray, int nPoints);

	
		/// <summary>
		/// Mode returns as the int result.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSelectMode")]
		public static extern int CadGetSelectMode();


		/// <summary>
		/// Count before pointer; pointArray must hold nPoints vectors.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSelPoly")]
		public static unsafe extern int CadGetSelPoly(
			int nPoints,
			Cad.Vector *pointArray
		);

    
		/// <summary>
		/// Count as the int result.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSelPolyNP")]
		public static extern int CadGetSelPolyNP();
	
	
		/// <summary>
		/// Count as the int result, a natural size for CadGetSessionIDs.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSessionCount")]
		public static extern int CadGetSessionCount();

	
		/// <summary>
		/// Pointer before the count; the buffer must hold maxSessionIDs ints.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSessionIDs")]
		public static unsafe extern int CadGetSessionIDs(int *sessionIDArray, int maxSessionIDs);
	
	
		/// <summary>
		/// aliasType in, name into the buffer.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetAliasWF")]
		public static extern int CadGetSetAliasWF(AliasName aliasType, StringBuilder nameOfAlias_sb, int nameOfAlias_max);


		/// <summary>
		/// Reader for CadSetAngleW's units; the dp argument has no out here.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetAngleWF")]
		public static extern int CadGetSetAngleWF(StringBuilder units_sb, int units_max);
			

		/// <summary>
		/// Axes through an out parameter.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetAxes")]
		public static extern int CadGetSetAxes(
			out Cad.Axes		axes
		);
	
		
		/// <summary>
		/// Reader for CadSetAxesAngle.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetAxesAngle")]
		public static extern int CadGetSetAxesAngle(
			out Cad.Vector		orient
		);


		/// <summary>
		/// Reader for CadSetAxesOrg.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetAxesOrg")]
		public static extern int CadGetSetAxesOrg(
			out Cad.Vector		org
		);


		/// <summary>
		/// Reader for CadSetAxesScale.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetAxesScale")]
		public static extern int CadGetSetAxesScale(
			out double			axesScale
		);


		/// <summary>
		/// Returns an int, though the writer takes a bool.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetAxesShow")]
		public static extern int CadGetSetAxesShow();


		/// <summary>
		/// Reader for CadSetCharStyleW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetCharStyleWF")]
		public static extern int CadGetSetCharStyleWF(StringBuilder cstyle_sb, int cstyle_max);


		/// <summary>
		/// Colour as the int result; the Ex form adds RGBA outs.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetColour")]
		public static extern int CadGetSetColour();


		/// <summary>
		/// Five out ints in the order CadSetColourEx takes them.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetColourEx")]
		public static extern int CadGetSetColourEx(
			out int colourIndex,
			out int red,
			out int green,
			out int blue,
			out int alpha
	    );


		/// <summary>
		/// Buffer and size only.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetDataWF")]
		public static extern int CadGetSetDataWF(StringBuilder project_sb, int project_max);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetEditLineStyleWF")]
		public static extern int CadGetSetEditLineStyleWF(StringBuilder lstyle_sb, int lstyle_max);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetEditMaterialWF")]
		public static extern int CadGetSetEditMaterialWF(StringBuilder material_sb, int material_max);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetEditColourWF")]
		public static extern int CadGetSetEditColourWF(StringBuilder colour_sb, int colour_max);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetEditObjWF")]
		public static extern int CadGetSetEditObjWF(StringBuilder objName_sb, int objName_max);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetEditTextWF")]
		public static extern int CadGetSetEditTextWF(StringBuilder cstyle_sb, int cstyle_max);


		/// <summary>
		/// Facet count as int.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetFacet")]
		public static extern int CadGetSetFacet();


		/// <summary>
		/// xgrid and ygrid through out doubles.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetGrid")]
		public static extern int CadGetSetGrid(
			out double xgrid,
			out double ygrid
		);


		/// <summary>
		/// Adds an options buffer after the two doubles.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetGridExWF")]
		public static extern int CadGetSetGridExWF(
			out double xgrid,
			out double ygrid,
			StringBuilder options_sb, int options_max
		);


		/// <summary>
		/// Reader for CadSetJustW.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetJustWF")]
		public static extern int CadGetSetJustWF(StringBuilder just_sb, int just_max);


		/// <summary>
		/// Link as the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetLayLink")]
		public static extern int CadGetSetLayLink();
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetLightWF")]
		public static extern int CadGetSetLightWF(StringBuilder light_sb, int light_max);

    
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetLineStyleWF")]
		public static extern int CadGetSetLineStyleWF(StringBuilder lstyle_sb, int lstyle_max);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetMaterialWF")]
		public static extern int CadGetSetMaterialWF(StringBuilder material_sb, int material_max);


		/// <summary>
		/// Link as the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetObjLink")]
		public static extern int CadGetSetObjLink();
		

		/// <summary>
		/// Reader for CadSetUnitsW; no dp out.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetUnitsWF")]
		public static extern int CadGetSetUnitsWF(StringBuilder units_sb, int units_max);
	

		/// <summary>
		/// Angle through an out double.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndAngle")]
		public static extern int CadGetSetWndAngle(
			out double wndAngle
		);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndDefaultViewNameWF")]
		public static extern int CadGetSetWndDefaultViewNameWF(StringBuilder viewName_sb, int viewName_max);


		/// <summary>
		/// Returns an int, though the writer takes WndDimension.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndDimension")]
		public static extern int CadGetSetWndDimension();
	
	
		/// <summary>
		/// Four out doubles in xlo, ylo, xhi, yhi order.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndExtent")]
		public static extern int CadGetSetWndExtent(
			out double xlo,
			out double ylo,
			out double xhi,
			out double yhi
		);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndEye")]
		public static extern int CadGetSetWndEye(
			out Cad.Vector eyePos
	    );
	

		/// <summary>
		/// Handle returned as a plain int, matching CadSetWndHandle.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndHandle")]
		public static extern int CadGetSetWndHandle();


		/// <summary>
		/// Returns an int, though the writer takes HideMode.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndHide")]
		public static extern int CadGetSetWndHide();
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndLabelWF")]
		public static extern int CadGetSetWndLabelWF(StringBuilder wndLabel_sb, int wndLabel_max);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndLook")]
		public static extern int CadGetSetWndLook(
			out Cad.Vector lookAt
		);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndNameWF")]
		public static extern int CadGetSetWndNameWF(StringBuilder wndName_sb, int wndName_max);
	

		/// <summary>
		/// arg is the key before the buffer pair.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndPaperWF")]
		public static extern int CadGetSetWndPaperWF(string arg, StringBuilder value_sb, int value_max);


		/// <summary>
		/// Four out ints, left, top, right, bottom.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndPos")]
		public static extern int CadGetSetWndPos(
			out int left,
			out int top,
			out int right,
			out int bottom
		);


		/// <summary>
		/// nViews and iPrev through out ints; CadSetWndPreviousView takes an index.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndPreviousViews")]
		public static extern int CadGetSetWndPreviousViews(
			out int nViews,
			out int iPrev
		);


		/// <summary>
		/// Returns an int, though the writer takes WndProjection.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndProjection")]
		public static extern int CadGetSetWndProjection();


		/// <summary>
		/// Returns an int, though the writer takes Quality.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndQuality")]
		public static extern int CadGetSetWndQuality();


		/// <summary>
		/// Returns an int, though the writer takes a bool.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndShowIntersect")]
		public static extern int CadGetSetWndShowIntersect();


		/// <summary>
		/// Returns an int, though the writer takes SmoothFade.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSetWndShowSmooth")]
		public static extern int CadGetSetWndShowSmooth();


		/// <summary>
		/// hitNumber should lie within the count from CadGetNumSnapHits.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSnapHit")]
		public static extern int CadGetSnapHit(
			int						hitNumber,
			out Cad.Hit				hit
		);

	
		/// <summary>
		/// Position through an out vector.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSnapPos")]
		public static extern int CadGetSnapPos(
			out Cad.Vector			pos
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetStyleMapNameWF")]
		public static extern int CadGetStyleMapNameWF(StringBuilder filename_sb, int filename_max);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetStylePathWF")]
		public static extern int CadGetStylePathWF(StringBuilder path_sb, int path_max);


		/// <summary>
		/// Two version ints through out parameters.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetSystemType")]
		public static extern int CadGetSystemType(
			out int majVer,
			out int minVer
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetTitleWF")]
		public static extern int CadGetTitleWF(StringBuilder cadTitle_sb, int cadTitle_max);


		/// <summary>
		/// Returns an int, though the writer takes ViewNudge.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetViewNudgeMode")]
		public static extern int CadGetViewNudgeMode();


		/// <summary>
		/// width and height as out doubles.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetViewPaperSize")]
		public static extern int CadGetViewPaperSize(
			out double				width,
			out double				height
		);


		/// <summary>
		/// The name key trails the buffer pair in each XML reader.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetXMLAttrstyleWF")]
		public static extern int CadGetXMLAttrstyleWF(StringBuilder defn_sb, int defn_max, string name);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetXMLCharstyleWF")]
		public static extern int CadGetXMLCharstyleWF(StringBuilder defn_sb, int defn_max, string name);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetXMLCurProjectionWF")]
		public static extern int CadGetXMLCurProjectionWF(StringBuilder xml_sb, int xml_max);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetXMLDoctypeWF")]
		public static extern int CadGetXMLDoctypeWF(StringBuilder doctype_sb, int doctype_max, string element);
	
	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetXMLLightstyleWF")]
		public static extern int CadGetXMLLightstyleWF(StringBuilder defn_sb, int defn_max, string name);
		
		
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetXMLLinestyleWF")]
		public static extern int CadGetXMLLinestyleWF(StringBuilder defn_sb, int defn_max, string name);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetXMLMatstyleWF")]
		public static extern int CadGetXMLMatstyleWF(StringBuilder defn_sb, int defn_max, string name);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetXMLSchemaWF")]
		public static extern int CadGetXMLSchemaWF(StringBuilder defn_sb, int defn_max, string name);


		/// <summary>
		/// Four out doubles, left, top, right, bottom.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadGetZoomArea")]
		public static extern int CadGetZoomArea(
			out double left,
			out double top,
			out double right,
			out double bottom
		);

	
		/// <summary>
		/// One spacing double.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadHatchSel")]
		public static extern int CadHatchSel(
			double				spacing
		);


		/// <summary>
		/// fileName then a ConfirmFileImport.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadImportFileW")]
		public static extern int CadImportFileW(
			string				fileName,
			ConfirmFileImport	prompt
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadImportThingW")]
		public static extern int CadImportThingW(
			string				fileName
		);


		/// <summary>
		/// Boolean is the same type as bool, so setting crosses as a four-byte BOOL.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadInfoBarButton")]
		public static extern int CadInfoBarButton( 
			InfoBar		button,
			Boolean		setting
		);


		/// <summary>
		/// Three UTF-16 strings by position.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadInsertMenuCommandW")]
		public static extern int CadInsertMenuCommandW(
			string				InsBefore,		
			string				NewItem,		
			string				cmdline			
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadIsCurLayOwned")]
		public static extern int CadIsCurLayOwned();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadIsCurLayTemp")]
		public static extern int CadIsCurLayTemp();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadIsCurObjSelected")]
		public static extern int CadIsCurObjSelected();
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadIsCurPriMirrored")]
		public static extern int CadIsCurPriMirrored();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadIsCurPrimReadonly")]
		public static extern int CadIsCurPrimReadonly();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadIsCurPriSelected")]
		public static extern int CadIsCurPriSelected();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadIsEntityTableLoaded")]
		public static extern int CadIsEntityTableLoaded();


		/// <summary>
		/// Two UTF-16 strings in; the answer is the int result.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadIsObjectIncludedW")]
		public static extern int CadIsObjectIncludedW(
			string				objname,
			string				inclusionlist
		);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadIsStyleTableLoaded")]
		public static extern int CadIsStyleTableLoaded();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadKillInteractiveCmd")]
		public static extern int CadKillInteractiveCmd();


		/// <summary>
		/// llink in, path into the buffer; CadLayerLinkFromPathW is the inverse.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadLayerPathFromLinkWF")]
		public static extern int CadLayerPathFromLinkWF(int llink, StringBuilder layPath_sb, int layPath_max);


		/// <summary>
		/// Returns the link as the int result.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadLayerLinkFromPathW")]
		public static extern int CadLayerLinkFromPathW(
			string				layPath
		);


		/// <summary>
		/// Continues the scan from CadLayerScanStartWF; it takes no wildcard, so it relies on that
		/// start.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadLayerNextWF")]
		public static extern int CadLayerNextWF(StringBuilder layername_sb, int layername_max, out int llink);


		/// <summary>
		/// Starts a layer scan by wildcard; each step fills the buffer and llink.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadLayerScanStartWF")]
		public static extern int CadLayerScanStartWF(
			string				scanWild,
			StringBuilder layername_sb, int layername_max,
			out int					llink
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadLinesFromCurPhoto")]
		public static extern int CadLinesFromCurPhoto();
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadLinesFromCurText")]
		public static extern int CadLinesFromCurText();
	

		/// <summary>
		/// pos by [In] ref.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadLineTo")]
		public static extern int CadLineTo(
			[In] ref Cad.Vector		pos
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadLoadEntityTableW")]
		public static extern int CadLoadEntityTableW(
			string filename
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadLoadFormatFileW")]
		public static extern int CadLoadFormatFileW(
			string					filename
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadLoadMenuW")]
		public static extern int CadLoadMenuW(
			string filename,
			string section
		);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadLoadStyleTableW")]
		public static extern int CadLoadStyleTableW(
			string filename
		);


		/// <summary>
		/// pos is plain ref, so the native side may update it.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadLocateHitW")]
		public static extern int CadLocateHitW(
			ref Cad.Vector			pos,
			string					hitcode,
			bool					editflag
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadMaterialSubs")]
		public static extern int CadMaterialSubs(
			MatSubs					matSubs
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadMnemDefDelW")]
		public static extern int CadMnemDefDelW(string mnem);


		/// <summary>
		/// The writer for CadGetMnemDefLVWF's fields.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadMnemDefLVW")]
		public static extern int CadMnemDefLVW(
			string		mnem,
			AttributeType	attType,
			int		maxNumList,
			int		min,
			int		max,
			string		prompt,
			string		wordlist
		);

	
		/// <summary>
		/// pos by [In] ref.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadMoveTo")]
		public static extern int CadMoveTo(
			[In] ref Cad.Vector		pos
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadNameSetWndW")]
		public static extern int CadNameSetWndW(string newname);


		/// <summary>
		/// axes is plain ref, not [In].
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadObjectAxes")]
		public static extern int CadObjectAxes(
			ref Cad.Axes			axes
		);


		/// <summary>
		/// copy crosses as a four-byte BOOL.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadObjectGet")]
		public static extern int CadObjectGet(
			int		llink,
			int		olink,
			bool	copy
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadObjectList")]
		public static extern int CadObjectList();


		/// <summary>
		/// Advances a native-side scan; no cursor.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadObjectNext")]
		public static extern int CadObjectNext();


		/// <summary>
		/// Starts a scan by scanEH.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadObjectScanW")]
		public static extern int CadObjectScanW(string scanEH);


		/// <summary>
		/// left, top, right, bottom after two strings.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadObjectScanAreaW")]
		public static extern int CadObjectScanAreaW(
			string scanEH,
			string wild,
			double left,
			double top,
			double right,
			double bottom
		);


		/// <summary>
		/// Mixes a link, two strings, a ScanMode and two [In] ref corners.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadObjectScanLayerW")]
		public static extern int CadObjectScanLayerW(
			int						llink,
			string					scanE, 
			string					wild,
			ScanMode				extentType,
			[In] ref Cad.Vector		lo,
			[In] ref Cad.Vector		hi
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadObjectScanPolyW")]
		public static extern int CadObjectScanPolyW(
			ScanPoly	scan,
			string		scanEH,
			string     wild
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadObjectScanPrimPolyW")]
		public static extern int CadObjectScanPrimPolyW(
			ScanPoly		scan,
			string			scanEH,
			string			wild,
			int				llink,
			int				olink,
			int				plink
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadObjectScanVolumeW")]
		public static extern int CadObjectScanVolumeW(
			string					scanEH,
			string					wild,
			[In] ref Cad.Vector		pt1,
			[In] ref Cad.Vector		pt2
		);


		/// <summary>
		/// replaceFlag is a four-byte BOOL.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadOpenBifInLayerW")]
		public static extern int CadOpenBifInLayerW(
			string fileName,
			int llink,
			bool replaceFlag
		);
	    

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadOpenFileW")]
		public static extern int CadOpenFileW(
			string fileName
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadOpenMANFileW")]
		public static extern int CadOpenMANFileW(
			string			manFile,
			bool			isReadOnly
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadOpenProjectW")]
		public static extern int CadOpenProjectW(
			string				prjName
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadOpenWndNamedViewW")]
		public static extern int CadOpenWndNamedViewW(
			string				wndFile,
			bool				isReadOnly,
			string				viewName
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadOpenWndW")]
		public static extern int CadOpenWndW(
			string				wndFile,
			bool				isReadOnly
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadOpenWndFromCurProjectionW")]
		public static extern int CadOpenWndFromCurProjectionW(
			string				wndFile,
			bool				isReadOnly
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadOptWindowStatus")]
		public static extern int CadOptWindowStatus(
			OptWindow			options
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadOwnLayer")]
		public static extern int CadOwnLayer( 
			int		llink
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPaste")]
		public static extern int CadPaste();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPasteSpecial")]
		public static extern int CadPasteSpecial(
			PasteFormat		desiredFormat
		);


		/// <summary>
		/// plotColour is an int here, unlike the bool reader.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPlotOverrides")]
		public static extern int CadPlotOverrides(
			PrintFlag		plotBits,
			PaperOrient		plot_Orient,
			int				plotLength,
			int				plotWidth,
			int				plotQuality,
			int				plotColour
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPlotResetToDefault")]
		public static extern int CadPlotResetToDefault();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPlotSetup")]
		public static extern int CadPlotSetup();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPlotView")]
		public static extern int CadPlotView(
			double		scaleFactor
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPlotViewExW")]
		public static extern int CadPlotViewExW(
			string		options
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPlotWnd")]
		public static extern int CadPlotWnd();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPointInPoly")]
		public static extern int CadPointInPoly(
			[In] ref Cad.Vector		pos
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPointInPrimPoly")]
		public static extern int CadPointInPrimPoly(
			[In] ref Cad.Vector		pos,
			int		llink,
			int		olink,
			int		plink
		);


		/// <summary>
		/// All three arrays must hold nPoints elements.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPolyline")]
		public static unsafe extern int CadPolyline (
			int						nPoints,
			Cad.Vector				*pointArray,
			double					*bulgeArray,
			Cad.Vector				*axisArray
		);


		/// <summary>
		/// expressions in, setback into the buffer.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefWF")]
		public static extern int CadPrefWF(
			string expressions,
			StringBuilder setback_sb, int setback_max
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefAddTemplateW")]
		public static extern int CadPrefAddTemplateW(string name, string file);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefBackgroundCol")]
		public static extern int CadPrefBackgroundCol(int colour);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefBackup")]
		public static extern int CadPrefBackup(
			Backup		setting
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefBIFFormat")]
		public static extern int CadPrefBIFFormat(
			BifFormat		format
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefBIFRetainItems")]
		public static extern int CadPrefBIFRetainItems(
			bool			retain
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefBlankManFileW")]
		public static extern int CadPrefBlankManFileW(string path);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefBmpDibEditorW")]
		public static extern int CadPrefBmpDibEditorW(string fileName);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefCheckOnOpen")]
		public static extern int CadPrefCheckOnOpen(
			bool		check
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefColour")]
		public static extern int CadPrefColour(
			int			colour,
			int			red,
			int			green,
			int			blue
	    );


		/// <summary>
		/// Five ints by position.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefColourEx")]
		public static extern int CadPrefColourEx(int colourIndex, int red, int green, int blue, int index);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefCopyProjectColours")]
		public static extern int CadPrefCopyProjectColours(bool toDefault);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefCVFFilesW")]
		public static extern int CadPrefCVFFilesW(string directory);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDefLayNameW")]
		public static extern int CadPrefDefLayNameW(
			string				layName
		);
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDefLight")]
		public static extern int CadPrefDefLight(
			bool				defLight
		);
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDefObjNameW")]
		public static extern int CadPrefDefObjNameW(
			string				objName
		);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimAngleCstyleW")]
		public static extern int CadPrefDimAngleCstyleW(string style);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimAngleLstyleW")]
		public static extern int CadPrefDimAngleLstyleW(string style);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimArcLenCstyleW")]
		public static extern int CadPrefDimArcLenCstyleW(string style);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimArcLenLstyleW")]
		public static extern int CadPrefDimArcLenLstyleW(string style);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimChainCstyleW")]
		public static extern int CadPrefDimChainCstyleW(string style);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimChainLstyleW")]
		public static extern int CadPrefDimChainLstyleW(string style);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimDatumCstyleW")]
		public static extern int CadPrefDimDatumCstyleW(string style);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimDatumLstyleW")]
		public static extern int CadPrefDimDatumLstyleW(string style);

	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimDistCstyleW")]
		public static extern int CadPrefDimDistCstyleW(string style);

	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimDistLstyleW")]
		public static extern int CadPrefDimDistLstyleW(string style);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimFixedLeaders")]
		public static extern int CadPrefDimFixedLeaders(bool setting);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimObjScale")]
		public static extern int CadPrefDimObjScale(bool setting);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimOvershoot")]
		public static extern int CadPrefDimOvershoot(
			double		overshoot
		);

	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimRadiusCstyleW")]
		public static extern int CadPrefDimRadiusCstyleW(string style);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimRadiusLstyleW")]
		public static extern int CadPrefDimRadiusLstyleW(string style);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimRunCstyleW")]
		public static extern int CadPrefDimRunCstyleW(string style);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimRunLstyleW")]
		public static extern int CadPrefDimRunLstyleW(string style);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimThousands")]
		public static extern int CadPrefDimThousands(
			bool		useThousandSeparator
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDimUndershoot")]
		public static extern int CadPrefDimUndershoot(
			double		undershoot
		);

		
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDWFCompress")]
		public static extern int CadPrefDWFCompress(bool compress);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDXFBinary")]
		public static extern int CadPrefDXFBinary(bool binary);

	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDXFExplodeW")]
		public static extern int CadPrefDXFExplodeW(string wildcard);

	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDXFLineTypeFileW")]
		public static extern int CadPrefDXFLineTypeFileW(string fileName);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDXFPlaces")]
		public static extern int CadPrefDXFPlaces(int places);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDXFTextStyleFileW")]
		public static extern int CadPrefDXFTextStyleFileW(string fileName);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDXFVersion")]
		public static extern int CadPrefDXFVersion(
			DXFVersion		version
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefDynamicPointerPos")]
		public static extern int CadPrefDynamicPointerPos(
			bool		dynamic
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefEpixEditorW")]
		public static extern int CadPrefEpixEditorW(string fileName);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefFloatingPromptBar")]
		public static extern int CadPrefFloatingPromptBar(bool floating);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefGreeking")]
		public static extern int CadPrefGreeking(
			int greeking
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefGuideStyle")]
		public static extern int CadPrefGuideStyle(
			GuideStyle	pattern,
			int width,
			int colourIndex,
			int red,
			int green,
			int blue,
			int alpha
			);


		/// <summary>
		/// angles must hold numberOfAngles vectors.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefGuides")]
		public static unsafe extern int CadPrefGuides(
			int numberOfAngles,
			Cad.Vector *angles
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefHitRadius")]
		public static extern int CadPrefHitRadius(
			HitRadius	method,
			int normalHitRadius,
			int bHitGeneral,
			int bHitTextOnly
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefImagesDirW")]
		public static extern int CadPrefImagesDirW(string imgDir);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefJpegEditorW")]
		public static extern int CadPrefJpegEditorW(string fileName);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefLayAssistApplic")]
		public static extern int CadPrefLayAssistApplic(NameAssist applic);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefLayAssistCfgW")]
		public static extern int CadPrefLayAssistCfgW(string fileName);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefLayNamesUnique")]
		public static extern int CadPrefLayNamesUnique(NameAssist setting);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefMeasureDialogues")]
		public static extern int CadPrefMeasureDialogues(
			bool dialogue
		);

	
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefMenuCfgW")]
		public static extern int CadPrefMenuCfgW(string fileName);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefNudgeMoveBy")]
		public static extern int CadPrefNudgeMoveBy(
			double move,
			double shiftMove
		);

    
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefNudgeMoveMode")]
		public static extern int CadPrefNudgeMoveMode(
			NudgeParam mode
		);

    
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefNudgeMovePercent")]
		public static extern int CadPrefNudgeMovePercent(
			double move,
			double shiftMove
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefNudgeSwing")]
		public static extern int CadPrefNudgeSwing(
			double ang,
			double shiftAng
		);

    
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefNudgeZoom")]
		public static extern int CadPrefNudgeZoom(
			double zoom,
			double shiftZoom
		);

        
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefObjAssistApplic")]
		public static extern int CadPrefObjAssistApplic(NameAssist applic);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefObjAssistCfgW")]
		public static extern int CadPrefObjAssistCfgW(string fileName);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefOpenAs")]
		public static extern int CadPrefOpenAs(
			bool openAsIcons
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefPLOHatchSpacing")]
		public static extern int CadPrefPLOHatchSpacing(
			double spacing
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefPLOPens")]
		public static extern int CadPrefPLOPens(
			int nPens
		);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefPLOSize")]
		public static extern int CadPrefPLOSize(
			double width,
			double height
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefProjectDefaultW")]
		public static extern int CadPrefProjectDefaultW(string directory);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefRasterCache")]
		public static extern int CadPrefRasterCache(
			int		percentage
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefRasterOpt1")]
		public static extern int CadPrefRasterOpt1(
			bool		useOpt
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefRasterOpt2")]
		public static extern int CadPrefRasterOpt2(
			bool		useOpt
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefRemoveTemplateW")]
		public static extern int CadPrefRemoveTemplateW(string name);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefRenderConversion")]
		public static extern int CadPrefRenderConversion( 
			RenderConversion	conversion		
		);


		/// <summary>
		/// fixAspect is a four-byte BOOL.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefRenderImageSize")]
		public static extern int CadPrefRenderImageSize(
			RenderSize			imgSize,
			bool fixAspect,
			int imgW,
			int imgH
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefRightBtn")]
		public static extern int CadPrefRightBtn(
			RightButton	rightBtn
		);
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefSelectCol")]
		public static extern int CadPrefSelectCol(
			int colour
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefSetName")]
		public static extern int CadPrefSetName(
			SetNameType		sn_type,
			SetNameFacet		sn_value
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefShowSnapErrors")]
		public static extern int CadPrefShowSnapErrors(bool show);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefShowTextFormulas")]
		public static extern int CadPrefShowTextFormulas(bool show);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefShowZeroInches")]
		public static extern int CadPrefShowZeroInches(bool show);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefSnapCycle")]
		public static extern int CadPrefSnapCycle( 
			SnapCycle	key		
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefSnapHiddenLine")]
		public static extern int CadPrefSnapHiddenLine(bool respect);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefSnapsAsWords")]
		public static extern int CadPrefSnapsAsWords(bool snapAsWord);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefStarAttrib")]
		public static extern int CadPrefStarAttrib(bool showStarAttrib);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefTemplatesW")]
		public static extern int CadPrefTemplatesW(string directory);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefTextDirW")]
		public static extern int CadPrefTextDirW(string txtDir);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefTiffEditorW")]
		public static extern int CadPrefTiffEditorW(string fileName);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewC2D3D")]
		public static extern int CadPrefViewC2D3D( bool setting );


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewC3dHoriz")]
		public static extern int CadPrefViewC3dHoriz( bool setting );


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewC3dVert")]
		public static extern int CadPrefViewC3dVert( bool setting );
		

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewCChgCentre")]
		public static extern int CadPrefViewCChgCentre(bool setting);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewCExpanded")]
		public static extern int CadPrefViewCExpanded(bool setting);

		
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewCNew")]
		public static extern int CadPrefViewCNew( bool setting );


		/// <summary>
		/// Pairs a PrefViewControl with a ButtonVis.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewControl")]
		public static extern int CadPrefViewControl( 
			PrefViewControl		buttonID,
			ButtonVis    buttonVisib
		);

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewCOrient")]
		public static extern int CadPrefViewCOrient( 
			ViewControlOrient setting 
		);

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewCPrevious")]
		public static extern int CadPrefViewCPrevious( bool setting );


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewCToBack")]
		public static extern int CadPrefViewCToBack( bool setting );


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewCZoomBar")]
		public static extern int CadPrefViewCZoomBar(bool setting);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewCZoomExtents")]
		public static extern int CadPrefViewCZoomExtents(bool setting);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewCZoomIn")]
		public static extern int CadPrefViewCZoomIn( bool setting );


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewCZoomOut")]
		public static extern int CadPrefViewCZoomOut( bool setting );
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewCZoomPopup")]
		public static extern int CadPrefViewCZoomPopup( bool setting );
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewCZoomRect")]
		public static extern int CadPrefViewCZoomRect( bool setting );
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrefViewCZoomSel")]
		public static extern int CadPrefViewCZoomSel( bool setting );
	

		/// <summary>
		/// copy as a four-byte BOOL after the triple.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrimitiveGet")]
		public static extern int CadPrimitiveGet(
			int		llink,
			int		olink,
			int		plink,
			bool	copy
		);


		/// <summary>
		/// Advances a native-side primitive scan.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrimNext")]
		public static extern int CadPrimNext();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrimScanW")]
		public static extern int CadPrimScanW(string scanEH);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrimScanAreaW")]
		public static extern int CadPrimScanAreaW(
			string scanEH,
			double left,
			double top,
			double right,
			double bottom
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrimScanPolyW")]
		public static extern int CadPrimScanPolyW(
			ScanPoly		scan,
			string			scanEH
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrimScanPrimPolyW")]
		public static extern int CadPrimScanPrimPolyW(
			ScanPoly		scan,
			string			scanEH,
			int				llink,
			int				olink,
			int				plink
		);


		/// <summary>
		/// Snap, then two [In] ref corners.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrimScanVolume")]
		public static extern int CadPrimScanVolume(
			Snap					typeCode,
			[In] ref Cad.Vector		pt1,
			[In] ref Cad.Vector		pt2
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrincipalWndNameW")]
		public static extern int CadPrincipalWndNameW(string windowName);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPrinterSetupW")]
		public static extern int CadPrinterSetupW(string printOption, string value);
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadPromptW")]
		public static extern int CadPromptW(string promptStr);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadQuadFaces")]
		public static extern int CadQuadFaces();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRecallProfileW")]
		public static extern int CadRecallProfileW(
			string				fileName
		);
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRecallView")]
		public static extern int CadRecallView();
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRedo")]
		public static extern int CadRedo();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRefreshInstances")]
		public static extern int CadRefreshInstances();

	
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRegenText")]
		public static extern int CadRegenText();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRemoveHoles")]
		public static extern int CadRemoveHoles();
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRemoveMenuCommandW")]
		public static extern int CadRemoveMenuCommandW(string menuName);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRenderFileSize")]
		public static extern int CadRenderFileSize(
			int					imageWidth,
			int					imageHeight
		);
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRenderOrientation")]
		public static extern int CadRenderOrientation( 
			RenderOrient		orient		
		);
		

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRenderQuality")]
		public static extern int CadRenderQuality( 
			RenderQuality		quality		
		);
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRenderRefresh")]
		public static extern int CadRenderRefresh();
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRenderToFileW")]
		public static extern int CadRenderToFileW(
			string				filename,
			int					width,
			int					height,
			int					depth
		);

	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRenderUpdateAll")]
		public static extern int CadRenderUpdateAll();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRenderUpdateEnv")]
		public static extern int CadRenderUpdateEnv();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRenderUpdateGeometry")]
		public static extern int CadRenderUpdateGeometry();
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRenderUpdateLights")]
		public static extern int CadRenderUpdateLights();
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRenderUpdateView")]
		public static extern int CadRenderUpdateView();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRenderViewSaveW")]
		public static extern int CadRenderViewSaveW(
			string				filename,
			int					depth
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRenSelectionW")]
		public static extern int CadRenSelectionW(
			string				objName
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadResetAlias")]
		public static extern int CadResetAlias(
			AliasName	aliasType
		);
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadResetLayer")]
		public static extern int CadResetLayer();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadResetObject")]
		public static extern int CadResetObject();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadResetPrim")]
		public static extern int CadResetPrim();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRestoreMenuState")]
		public static extern int CadRestoreMenuState();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadReverseSel")]
		public static extern int CadReverseSel();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRevolveSel")]
		public static extern int CadRevolveSel();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRevolveSelAngle")]
		public static extern int CadRevolveSelAngle(
			double					startAngle,
			double					endAngle
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRevolveSelPos")]
		public static extern int CadRevolveSelPos(
			[In] ref Cad.Vector		pos,
			double					angle
		);


		/// <summary>
		/// Buffer pair after the out vector.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRubberBandArcWF")]
		public static extern int CadRubberBandArcWF(
			out Cad.Vector			argPos,
			StringBuilder snap_sb, int snap_max,
			string					prompt,
			Snap					snapType,
			[In] ref Cad.Vector		startPt,
			RBandArc				arcMode,
			[In] ref Cad.Vector		extraPt,
			double					bulge
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRubberBandCircleWF")]
		public static extern int CadRubberBandCircleWF(
			out Cad.Vector			argPos,
			StringBuilder snap_sb, int snap_max,
			string					prompt,
			Snap					snapType,
			[In] ref Cad.Vector		centre
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRubberBandLineWF")]
		public static extern int CadRubberBandLineWF(
			out Cad.Vector			argPos,
			StringBuilder snap_sb, int snap_max,
			string					prompt,
			Snap					snapType,
			[In] ref Cad.Vector		startPt,
			string					lineOptions
		);


		/// <summary>
		/// startPtGiven as a BOOL; startPt is still required.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRubberBandNP")]
		public static extern int CadRubberBandNP(
			int						nPoints,
			bool					startPtGiven,
			[In] ref Cad.Vector		startPt
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRubberBandRect")]
		public static extern int CadRubberBandRect();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRubberBandRectangleWF")]
		public static extern int CadRubberBandRectangleWF(
			out Cad.Vector			argPos,
			StringBuilder snap_sb, int snap_max,
			string					prompt,
			Snap					snapType,
			[In] ref Cad.Vector		startPt,
			string					rectOptions
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadRubberFence")]
		public static extern int CadRubberFence();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSaveAsW")]
		public static extern int CadSaveAsW(
			string				fileName
		);
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSaveAsBmpW")]
		public static extern int CadSaveAsBmpW(
			string				fileName,
			int					width,
			int					height
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSaveAsEpixW")]
		public static extern int CadSaveAsEpixW(
			string				fileName,
			int					width,
			int					height
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSaveAsWRLW")]
		public static extern int CadSaveAsWRLW(
			string				fileName,
			bool				selectionOnlyFlag
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSaveLayer")]
		public static extern int CadSaveLayer(
			int		llink
		);

	
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSavePreferences")]
		public static extern int CadSavePreferences();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSaveProfileW")]
		public static extern int CadSaveProfileW(
			string				fileName
		);
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSaveSetWndLayers")]
		public static extern int CadSaveSetWndLayers();
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSaveSetWndOnly")]
		public static extern int CadSaveSetWndOnly();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSaveView")]
		public static extern int CadSaveView();
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSchedule")]
		public static extern int CadSchedule( 
			Schedule selectOption		
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSelectAdd")]
		public static extern int CadSelectAdd();
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSelectAll")]
		public static extern int CadSelectAll();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSelectionGet")]
		public static extern int CadSelectionGet(
			bool	copy
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSelectObject")]
		public static extern int CadSelectObject();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSelectPoly")]
		public static extern int CadSelectPoly(
			SelectionPoly	selMode
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSelectPrim")]
		public static extern int CadSelectPrim();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSelectPrimPoly")]
		public static extern int CadSelectPrimPoly(
			SelectionPoly	selMode,
			int				llink,
			int				olink,
			int				plink
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSelectRemove")]
		public static extern int CadSelectRemove();
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSendToBack")]
		public static extern int CadSendToBack();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetAliasW")]
		public static extern int CadSetAliasW(
			AliasName	aliasType,
			string		nameOfAlias
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetAngleW")]
		public static extern int CadSetAngleW(
			string units,
			int dp
		);


		/// <summary>
		/// axes is plain ref; wrt an AxesRelative.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetAxes")]
		public static extern int CadSetAxes( 
			ref Cad.Axes				axes,
			AxesRelative				wrt		
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetAxesAngle")]
		public static extern int CadSetAxesAngle(
			[In] ref Cad.Vector		orient
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetAxesOrg")]
		public static extern int CadSetAxesOrg(
			[In] ref Cad.Vector		org
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetAxesScale")]
		public static extern int CadSetAxesScale(
			double					axesScale
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetAxesShow")]
		public static extern int CadSetAxesShow(
			bool	show
		);
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetCharStyleW")]
		public static extern int CadSetCharStyleW(
			string cstyle
		);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetCheckMenuCommandW")]
		public static extern int CadSetCheckMenuCommandW(
			string		menuName,
			bool		check
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetClumpFaceMaterialW")]
		public static extern int CadSetClumpFaceMaterialW(
			string						material
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetClumpMaterialW")]
		public static extern int CadSetClumpMaterialW(
			string material
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetClumpPt")]
		public static extern int CadSetClumpPt(
			int						i,
			[In] ref Cad.Vector		pos
		);
	
	
		/// <summary>
		/// pointArray must hold nPoints vectors.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetClumpPts")]
		public static unsafe extern int CadSetClumpPts(
			int					nPoints,
			Cad.Vector*			pointArray
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetColour")]
		public static extern int CadSetColour(
			int colour
		);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetColourEx")]
		public static extern int CadSetColourEx(int colourIndex, int red, int green, int blue, int alpha);


		/// <summary>
		/// Writer for CadGetCurInstanceWF's fields.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetCurInstanceW")]
		public static extern int CadSetCurInstanceW(
			string					filename,
			string					lname,
			int						llink,
			string					oname,
			int						olink
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetCursorFromFileW")]
		public static extern int CadSetCursorFromFileW(string filename);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetEditLineStyleW")]
		public static extern int CadSetEditLineStyleW(string lstyle);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetEditMaterialW")]
		public static extern int CadSetEditMaterialW(string material);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetEditColourW")]
		public static extern int CadSetEditColourW(string colour);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetEditObjW")]
		public static extern int CadSetEditObjW(string objName);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetEditTextW")]
		public static extern int CadSetEditTextW(string cstyle);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetFaceMaterialW")]
		public static extern int CadSetFaceMaterialW(
			string	material
		);
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetFacet")]
		public static extern int CadSetFacet(
			int	n
		);


		/// <summary>
		/// GridStatus then two doubles.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetGrid")]
		public static extern int CadSetGrid( 
			GridStatus	gridState,
			double		xgrid,
			double		ygrid		
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetGridExW")]
		public static extern int CadSetGridExW(double xgrid, double ygrid, string options);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetJustW")]
		public static extern int CadSetJustW(
			string just
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetLayer")]
		public static extern int CadSetLayer(
			int		llink
		);
	
    
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetLightW")]
		public static extern int CadSetLightW(
			string						light
		);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetLineStyleW")]
		public static extern int CadSetLineStyleW(string lstyle);
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetMousePos")]
		public static extern int CadSetMousePos(
			[In] ref Cad.Vector		pos
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetObject")]
		public static extern int CadSetObject( 
			int		llink,
			int		olink		
		);


		/// <summary>
		/// No count; the buffer must match the native expectation.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetPhotoCorners")]
		public static unsafe extern int CadSetPhotoCorners(
			Cad.Vector	*pointArray4
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetPhotoExtent")]
		public static extern int CadSetPhotoExtent(
			double						xlo,
			double						ylo,
			double						xhi,
			double						yhi
		);

	
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetPhotoEye")]
		public static extern int CadSetPhotoEye(
			[In] ref Cad.Vector			eyePos
		);

	
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetPhotoFromCurProjection")]
		public static extern int CadSetPhotoFromCurProjection(
			PhotoKeep					constrain
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetPhotoLook")]
		public static extern int CadSetPhotoLook(
			[In] ref Cad.Vector			lookPos
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetPhotoQuality")]
		public static extern int CadSetPhotoQuality(
			Quality						quality,
			double						angle,
			double						rotation
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetPhotoSourceW")]
		public static extern int CadSetPhotoSourceW(
			string						photoSource
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetPrimitive")]
		public static extern int CadSetPrimitive( 
			int		llink,
			int		olink,
			int		plink		
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetProfileW")]
		public static extern int CadSetProfileW(
			string name
		);


        /// <summary>
        /// Count before pointer.
        /// </summary>
        [DllImport ("mgdslink14.dll",CharSet=CharSet.Unicode,EntryPoint="CadSetScanPoly")]
        public static unsafe extern int CadSetScanPoly (
			int nPoints,
			Cad.Vector *pointArray
		);

    
        /// <summary>
        /// Count before pointer.
        /// </summary>
        [DllImport ("mgdslink14.dll",CharSet=CharSet.Unicode,EntryPoint="CadSetSelPoly")]
        public static unsafe extern int CadSetSelPoly (
			int nPoints,
			Cad.Vector *pointArray
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetSnapBitmapW")]
		public static extern int CadSetSnapBitmapW(
			string	options
		);

		
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetSnapPos")]
		public static extern int CadSetSnapPos(
			[In] ref Cad.Vector	pos
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetSolidMaterialW")]
		public static extern int CadSetSolidMaterialW(
			string	material
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetUnitsW")]
		public static extern int CadSetUnitsW(
			string units,
			int dp
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetViewNudgeMode")]
		public static extern int CadSetViewNudgeMode( 
			 ViewNudge		mode		
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndAngle")]
		public static extern int CadSetWndAngle(
			double viewAngle);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndDefaultViewW")]
		public static extern int CadSetWndDefaultViewW(
			string				viewName
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndDeleteNamedViewW")]
		public static extern int CadSetWndDeleteNamedViewW(
			string				viewName
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndDimension")]
		public static extern int CadSetWndDimension( 
			WndDimension		dimWnd		
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndExtent")]
		public static extern int CadSetWndExtent( 
			double		xlo,
			double		ylo,
			double		xhi,
			double		yhi		
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndEye")]
		public static extern int CadSetWndEye(
			[In] ref Cad.Vector	eyePos
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndFromCurProjection")]
		public static extern int CadSetWndFromCurProjection();


		/// <summary>
		/// Handle passed as a plain int.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndHandle")]
		public static extern int CadSetWndHandle(
			int cadHwnd
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndHide")]
		public static extern int CadSetWndHide( 
			HideMode		hidden		
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndLabelW")]
		public static extern int CadSetWndLabelW(
			string					wndLabel
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndLook")]
		public static extern int CadSetWndLook(
			[In] ref Cad.Vector	lookAt
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndNameW")]
		public static extern int CadSetWndNameW(
			string					wndName
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndPaperW")]
		public static extern int CadSetWndPaperW(string args);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndPos")]
		public static extern int CadSetWndPos( 
			int		left,
			int		top,
			int		right,
			int		bottom		
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndPreviousView")]
		public static extern int CadSetWndPreviousView(
			int prev
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndProjection")]
		public static extern int CadSetWndProjection( 
			WndProjection			prjWnd		
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndQuality")]
		public static extern int CadSetWndQuality( 
			Quality			wndQual		
		);

	
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndRenameViewW")]
		public static extern int CadSetWndRenameViewW(
			string oldName,
			string newName
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndRestoreNamedViewW")]
		public static extern int CadSetWndRestoreNamedViewW(
			string viewName
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndRestoreAxes")]
		public static extern int CadSetWndRestoreAxes();
	

		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndShowIntersect")]
		public static extern int CadSetWndShowIntersect( 
			bool	show		
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndSaveAxes")]
		public static extern int CadSetWndSaveAxes();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndShowSmooth")]
		public static extern int CadSetWndShowSmooth( 
			SmoothFade	fade		
		);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndViewFromCurProjectionW")]
		public static extern int CadSetWndViewFromCurProjectionW(
			string viewName
		);


		/// <summary>
		/// Starts a view scan by wildcard.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndViewScanStartWF")]
		public static extern int CadSetWndViewScanStartWF(
			string wildcard,
			StringBuilder viewName_sb, int viewName_max
		);


		/// <summary>
		/// Continues the view scan.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetWndViewNextWF")]
		public static extern int CadSetWndViewNextWF(StringBuilder viewName_sb, int viewName_max);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetXMLAttrstyleW")]
		public static extern int CadSetXMLAttrstyleW(
			string				defn
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetXMLCharstyleW")]
		public static extern int CadSetXMLCharstyleW(
			string				defn
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetXMLCurProjectionW")]
		public static extern int CadSetXMLCurProjectionW(
			string				xml
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetXMLLightstyleW")]
		public static extern int CadSetXMLLightstyleW(
			string				defn
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetXMLLinestyleW")]
		public static extern int CadSetXMLLinestyleW(
			string				defn
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetXMLMatstyleW")]
		public static extern int CadSetXMLMatstyleW(
			string				defn
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSetXMLSchemaW")]
		public static extern int CadSetXMLSchemaW(
			string				defn
		);
	

        /// <summary>
        /// One Slice by value.
        /// </summary>
        [DllImport ("mgdslink14.dll",CharSet=CharSet.Unicode,EntryPoint="CadSliceSel")]
        public static extern int CadSliceSel (
			Slice		delFlag	    
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSnipSel")]
		public static extern int CadSnipSel( 
			Snip	delFlag);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSolidAdd")]
		public static extern int CadSolidAdd( 
			int		llink,
			int		olink,
			int		plink		
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSolidAddWorkpiece")]
		public static extern int CadSolidAddWorkpiece( 
			int		llink,
			int		olink,
			int		plink,
			bool	copy
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSolidCheckClash")]
		public static extern int CadSolidCheckClash( 
			int		llink,
			int		olink,
			int		plink		
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSolidIntersect")]
		public static extern int CadSolidIntersect( 
			int		llink,
			int		olink,
			int		plink		
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSolidIntersectSelection")]
		public static extern int CadSolidIntersectSelection( 
			int		llink,
			int		olink,
			int		plink,
			bool	copy
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSolidSubtract")]
		public static extern int CadSolidSubtract( 
			int		llink,
			int		olink,
			int		plink		
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSolidSubtractSelection")]
		public static extern int CadSolidSubtractSelection( 
			int		llink,
			int		olink,
			int		plink,
			bool	copy
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSolidSubtractWorkpiece")]
		public static extern int CadSolidSubtractWorkpiece( 
			int		llink,
			int		olink,
			int		plink,
			bool	copy
		);


		/// <summary>
		/// A StartFileType and an int timeout whose unit is not fixed here.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadStartMicroGDS")]
		public static extern int CadStartMicroGDS(
			StartFileType	fileType,
			int				timeout
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadStylePathW")]
		public static extern int CadStylePathW(
			string path
		);
	

		/// <summary>
		/// Starts a style scan for styleType.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadStyleScanWF")]
		public static extern int CadStyleScanWF(
			Style		styleType,
			StringBuilder sName_sb, int sName_max
		);


		/// <summary>
		/// Continues it for the same styleType.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadStyleScanNextWF")]
		public static extern int CadStyleScanNextWF(
			Style		styleType,
			StringBuilder sName_sb, int sName_max
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadSweepSel")]
		public static extern int CadSweepSel(
			[In] ref Cad.Vector	pathStart,
			[In] ref Cad.Vector	pathEnd,
			bool				wholePri
		);
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarCustomCreateW")]
		public static extern int CadTBarCustomCreateW(
			string				tbName,
			Docking				dock,
			string				tbNameBeside,
			int					xpos,
			int					ypos
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarDeleteW")]
		public static extern int CadTBarDeleteW(string tbName);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarEnableItemW")]
		public static extern int CadTBarEnableItemW(
			string	tbName,
			string	tagName,
			bool	enable
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarGetCheckButtonW")]
		public static extern int CadTBarGetCheckButtonW(
			out bool			check,
			string				tbName,
			string				tagName
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarGetEditItemTextWF")]
		public static extern int CadTBarGetEditItemTextWF(
			StringBuilder editText_sb, int editText_max,
			string					tbName,
			string					tagName
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarGetItemCountW")]
		public static extern int CadTBarGetItemCountW(
			out int					count,
			string					tbName
		);


		/// <summary>
		/// Buffer pair then four outs, then two inputs.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarGetItemInfoWF")]
		public static extern int CadTBarGetItemInfoWF(
			StringBuilder cmdLine_sb, int cmdLine_max,
			out int					index,
			out TBar				controlType,
			out int					menuItem,
			out int					userData,
			string					tbName,
			string					tagName
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarGetListCountW")]
		public static extern int CadTBarGetListCountW(
			out int					count,
			string					tbName,
			string					tagName	
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarGetListCurSelW")]
		public static extern int CadTBarGetListCurSelW(
			out int					selct,
			string					tbName,
			string					tagName	
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarInsertButtonW")]
		public static extern int CadTBarInsertButtonW(
			string					tbName,
			int						insertBefore,
			string					tagName,
			int						resourceId
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarInsertButtonFromFileW")]
		public static extern int CadTBarInsertButtonFromFileW(
			string					tbName,
			int						insertBefore,
			string					tagName,
			string					cmdLine,
			TBarButton				buttonType,
			string					toolTip,
			int						userData,
			string					bitmapFilename
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarInsertButtonFromResourceW")]
		public static extern int CadTBarInsertButtonFromResourceW(
			string					tbName,
			int						insertBefore,
			string					tagName,
			string					cmdLine,
			TBarButton				buttonType,
			string					toolTip,
			int						userData,
			string					exeFilename,
			int						resourceId,
			int						buttonWidth,
			int						bitmapIndex
		);


		/// <summary>
		/// Eleven arguments by position.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarInsertControlW")]
		public static extern int CadTBarInsertControlW(
			string					tbName,
			int						insertBefore,
			string					tagName,
			TBar					controlType,
			int						width,
			int						height,
			string					contents,
			int						unusedZero,
			int						eventId,
			string					toolTip,
			int						userData
		);

		
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarInsertFlyoutW")]
		public static extern int CadTBarInsertFlyoutW(
			string					tbName,
			int						insertBefore,
			string					tagName,
			string					flyoutName
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarInsertStatusW")]
		public static extern int CadTBarInsertStatusW(
			string					tbName,
			int						insertBefore,
			string					tagName,
			TBar					controlType,
			int						width,
			int						height
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarIsVisibleW")]
		public static extern int CadTBarIsVisibleW(
			string					tbName,
			out bool				visibleFlag
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarItemNextWF")]
		public static extern int CadTBarItemNextWF(StringBuilder tagName_sb, int tagName_max);


		/// <summary>
		/// Buffer pair then tbName.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarItemScanWF")]
		public static extern int CadTBarItemScanWF(StringBuilder tagName_sb, int tagName_max, string tbName);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarNextWF")]
		public static extern int CadTBarNextWF(StringBuilder tbName_sb, int tbName_max);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarRemoveItemW")]
		public static extern int CadTBarRemoveItemW(
			string					tbName,
			string					tagName
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarScanWF")]
		public static extern int CadTBarScanWF(StringBuilder tbName_sb, int tbName_max);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarSetCheckButtonW")]
		public static extern int CadTBarSetCheckButtonW(
			string					tbName,
			string					tagName,
			bool					check
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarSetItemTextW")]
		public static extern int CadTBarSetItemTextW(
			string					tbName,
			string					tagName,
			string					contents
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarSetListCurSelW")]
		public static extern int CadTBarSetListCurSelW(
			string					tbName,
			string					tagName,
			int						selct
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTBarVisibleW")]
		public static extern int CadTBarVisibleW(
			string					tbName,
			bool					visibleFlag
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTraceAreaW")]
		public static extern int CadTraceAreaW(
			[In] ref Cad.Vector			pos,
			string						offsets,
			int							timeout,
			string						inc,
			string             options
		);


		/// <summary>
		/// from and moveTo are plain ref Cad.Axes.
		/// </summary>
		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTransformCurObject")]
		public static extern int CadTransformCurObject( 
			bool		copy,
			ref Cad.Axes		from,
			ref Cad.Axes		moveTo		
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTransformCurPrimitive")]
		public static extern int CadTransformCurPrimitive( 
			bool		copy,
			ref Cad.Axes		from,
			ref Cad.Axes		moveTo		
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTransformSelection")]
		public static extern int CadTransformSelection( 
			bool		copy,
			ref Cad.Axes		from,
			ref Cad.Axes		moveTo		
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadTriangulate")]
		public static extern int CadTriangulate();
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadUnclumpSelection")]
		public static extern int CadUnclumpSelection();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadUndo")]
		public static extern int CadUndo();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadUndoDisable")]
		public static extern int CadUndoDisable();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadUndoEnable")]
		public static extern int CadUndoEnable();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadUndoSetMarker")]
		public static extern int CadUndoSetMarker();
	

		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadUnloadEntityTable")]
		public static extern int CadUnloadEntityTable();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadUnloadStyleTable")]
		public static extern int CadUnloadStyleTable();


		/// <summary>
		/// redraw is a four-byte BOOL.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadVertexAdd")]
		public static extern int CadVertexAdd(
			int							whereAdd,
			[In] ref Cad.Vector			pos,
			bool						redraw
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadVertexDelete")]
		public static extern int CadVertexDelete(
			int							vertex,
			bool						redraw
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadVertexMove")]
		public static extern int CadVertexMove(
			int							vertex,
			[In] ref Cad.Vector			pos,
			bool						redraw
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadWindowArrange")]
		public static extern int CadWindowArrange(
			Arrange					arrangement
		);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadWindowRedraw")]
		public static extern int CadWindowRedraw(
			double					left,
			double					top,
			double					right,
			double					bottom
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadWndNextWF")]
		public static extern int CadWndNextWF(StringBuilder wndname_sb, int wndname_max);


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadWndScanStartWF")]
		public static extern int CadWndScanStartWF(
			string					wildName,
			StringBuilder wndname_sb, int wndname_max
		);


		/// <summary>
		/// padding is an int after the rectangle.
		/// </summary>
		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadZoomArea")]
		public static extern int CadZoomArea(
			double		left,
			double		top,
			double		right,
			double		bottom,
			int			padding
		);


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadZoomExtents")]
		public static extern int CadZoomExtents();


		[DllImport ("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadZoomSelection")]
		public static extern int CadZoomSelection();


		[DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadUpdateViewThumbnail")]
		public static extern int CadUpdateViewThumbnail();


        /// <summary>
        /// One ScreenUpdate by value.
        /// </summary>
        [DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadScreenUpdateMode")]
        public static extern int CadScreenUpdateMode(
            ScreenUpdate updateMode
        );


        /// <summary>
        /// Parameterless.
        /// </summary>
        [DllImport("mgdslink14.dll", CharSet = CharSet.Unicode, EntryPoint = "CadScreenDrawing")]
        public static extern int CadScreenDrawing();
	}
}
