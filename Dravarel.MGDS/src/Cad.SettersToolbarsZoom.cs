using System;
using System.Text;
using System.Globalization;
using System.Windows.Forms;

namespace Dravarel.MGDS {
/// <summary>
/// The Cad class contains methods and structures that control the MGDS editor.
/// </summary>
public partial class Cad {

/// <summary>
/// Raised by Cad methods when the application reports failure. It carries the message, the function
/// name and the error list.
/// </summary>
public class CadException : ApiException {
	// Constructor
	internal CadException(string msg, string fn, int[] elist) : base(msg, fn, elist) {}
}

/// Internal for ErrorCheck only
internal class FN {
	/// <summary>
	/// Maps the application's negative dialog codes onto DialogResult. For example, -1 gives OK and
	/// -7 gives No.
	/// </summary>
	public static DialogResult DialogResult(int rv, String cadName) {
		switch (rv) {
			case -1	: return System.Windows.Forms.DialogResult.OK;
			case -2	: return System.Windows.Forms.DialogResult.Cancel;
			case -3	: return System.Windows.Forms.DialogResult.Abort;
			case -4	: return System.Windows.Forms.DialogResult.Retry;
			case -5	: return System.Windows.Forms.DialogResult.Ignore;
			case -6	: return System.Windows.Forms.DialogResult.Yes;
			case -7	: return System.Windows.Forms.DialogResult.No;
			// Any code outside -1 to -7 is reported as error 215 against cadName.
			// ApiErrorException always throws on this path.
			default	: ApiErrorException(cadName, IsiMessage.IDS_ISI_CADLINK_APP_ERROR);
					  // This value only satisfies the compiler, since the call above throws.
					  return System.Windows.Forms.DialogResult.Ignore;	// Unreachable code
		}
	}
}

/// <summary>
/// The Vector structure contains a 3D point or vector.  The x, y and z
/// elements are of type double.  In a vector used as an xAxis, yAxis or
/// zAxis element of an Axes structure, the length of the vector is not
/// important--only the direction is used.
/// </summary>
[Serializable]
public struct Vector {
	/// <summary>
	/// The x component of the 3D vector.
	/// </summary>
	public double x;

	/// <summary>
	/// The y component of the 3D vector.
	/// </summary>
	public double y;

	/// <summary>
	/// The z component of the 3D vector.
	/// </summary>
	public double z;

	/// Creates a string representation of this object.
	public override string ToString() {
		// Values use the current culture's number format, so on some systems the decimal separator
		// is a comma. The "/" separator still keeps the components apart.
		return( x.ToString() + "/" + y.ToString() + "/" + z.ToString() );
	}

	// User-defined constructor
	public Vector(double xCoord, double yCoord, double zCoord) {
		x = xCoord;
		y = yCoord;
		z = zCoord;
	}

	// Unary operators
	public static Vector operator+(Vector r) { return new Vector(r.x, r.y, r.z); }
	/// <summary>
	/// Negation returns a new vector, so the operand is left unchanged.
	/// </summary>
	public static Vector operator-(Vector r) { return new Vector(-r.x, -r.y, -r.z); }

	// Binary operators
	public static Vector operator-(Vector l, Vector r) { return new Vector(l.x - r.x, l.y - r.y, l.z - r.z); }
	/// <summary>
	/// Addition and subtraction work component by component. For example, (1,2,3) + (4,5,6) =
	/// (5,7,9).
	/// </summary>
	public static Vector operator+(Vector l, Vector r) { return new Vector(l.x + r.x, l.y + r.y, l.z + r.z); }
/// <summary>
/// Creates a new vector in which the x, y and z elements are the left operand
/// multiplied by the corresponding element of the right operand.
/// </summary>
	public static Vector operator*(double l, Vector r) { return new Vector(l * r.x, l * r.y, l * r.z); }
/// <summary>
/// Creates a new vector in which the x, y and z elements are the right operand
/// multiplied by the corresponding element of the right operand.
/// </summary>
	public static Vector operator*(Vector l, double r) { return new Vector(l.x * r, l.y * r, l.z * r); }
/// <summary>
/// Creates a new vector in which the x, y and z elements are the left operand
/// divided by the corresponding element of the right operand.
/// </summary>
	public static Vector operator/(Vector l, double r) { return new Vector(l.x / r, l.y / r, l.z / r); }

/// True iff the x, y and z elements are the same in both vectors.
	public static bool operator==(Vector l, Vector r) { return (l.x == r.x) && (l.y == r.y) && (l.z == r.z); }

/// True iff the x, y or z elements are different in the two vectors.
	public static bool operator!=(Vector l, Vector r) { return (l.x != r.x) || (l.y != r.y) || (l.z != r.z); }

/// The dot product of two vectors.
	public double Dot(Vector r) { return (x*r.x + y*r.y + z*r.z); }

/// The cross product of two vectors.
	public Vector Cross(Vector r) { return new Vector(y*r.z - z*r.y, z*r.x - x*r.z, x*r.y - y*r.x); }

/// The mathematical length of the vector--always a positive value.
	public double Length { get { return Math.Sqrt(x*x + y*y + z*z); } }

/// A unit-length vector in the direction of the original.
	public Vector Unit { get { return this / Length; } }

/// Compares an object to the vector.
	public override bool Equals(Object r) { return (r is Vector) && (this == (Vector)r); }

/// Calculates a number for this vector.
	public override int GetHashCode() { return x.GetHashCode() ^ y.GetHashCode() ^ z.GetHashCode(); }
}


/// <summary>
/// The DblExtent structure contains an area on the work plane.
/// </summary>
[Serializable]
public struct DblExtent {
	/// <summary>
	/// The x position of either the upper-left or the lower-right corner of the
	/// area, in the current reference plane's units.
	/// </summary>
	public double x1;

	/// <summary>
	/// The y position of either the upper-left or the lower-right corner of the
	/// area, in the current reference plane's units.
	/// </summary>
	public double y1;

	/// <summary>
	/// The x position of the other one of the upper-left and lower-right
	/// corners of the area, in the current reference plane's units.
	/// </summary>
	public double x2;

	/// <summary>
	/// The y position of the other one of the upper-left and lower-right
	/// corners of the area, in the current reference plane's units.
	/// </summary>
	public double y2;
	/// <summary>
	/// Corners are printed as given. The pair is not put into left/right order.
	/// </summary>
	public override string ToString() {
		// The list separator follows the current culture, so the text should not be parsed as if
		// it were fixed.
		return( "[" + x1.ToString() +
			"/" + y1.ToString() +
			CultureInfo.CurrentCulture.TextInfo.ListSeparator + x2.ToString() +
			"/" + y2.ToString() + "]"
		);
	}

	// User-defined constructor
	public DblExtent(double ax, double ay, double bx, double by) {
		x1 = ax;
		y1 = ay;
		x2 = bx;
		y2 = by;
	}
}

/// <summary>
/// The ObjPair structure contains link numbers to an object and one of its views.
/// </summary>
[Serializable]
public struct ObjPair {
	/// <summary>
	/// Logical link number of an object.
	/// </summary>
	public int llink;

	/// <summary>
	/// View link number of an object.
	/// </summary>
	public int vlink;
	public override string ToString() {
		// The output is shown as "(llink<sep>vlink)", where sep is the culture's list separator,
		// for example "(12,3)".
		return( "(" + llink.ToString() + CultureInfo.CurrentCulture.TextInfo.ListSeparator + vlink.ToString() + ")" );
	}

	// User-defined constructor
	public ObjPair(int ll, int vl) { llink = ll; vlink = vl; }
}

/// <summary>
/// The PriTriple structure contains link numbers that identify a primitive
/// uniquely in the database.
/// </summary>
[Serializable]
public struct PriTriple {
/// Logical link number of an object.
	public int llink;

/// View link number of an object.
	public int vlink;

/// Primitive link number of an object.
	public int plink;
	public override string ToString() {
		// The triple prints in llink, vlink, plink order, with the culture's list separator
		// between values.
		return( "(" + llink.ToString() + CultureInfo.CurrentCulture.TextInfo.ListSeparator + vlink.ToString() +
			CultureInfo.CurrentCulture.TextInfo.ListSeparator + plink.ToString() + ")"
		);
	}

	// User-defined constructor
	public PriTriple(int ll, int vl, int pl) { llink = ll; vlink = vl; plink = pl; }
}


/// <summary>
/// The Axes structure describes a work plane (and, in the process, a local
/// coordinate system.)
/// </summary>
[Serializable]
public struct Axes {
	// Origin of the work plane.
	public Vector	origin;

	// X axis of the work plane. Primarily used only with hand coding.
	public Vector	xAxis;

	// Y axis of the work plane. Primarily used only with hand coding.
	public Vector	yAxis;

	// Normal to the work plane...positive away from the floor.
	public Vector	zAxis;

	// Size of the work plane pane. This is used only for the 2.5D Graphic
	// Work Plane Display (FFFD), which is obsolete.
	public double	axesScale;
/// <summary>
/// Enumerated value indicating whether the xAxis should be set using the normal
/// xAxis direction or the negated xAxis direction.  Ignored when the mask word
/// is 0x08FD.
/// </summary>
	public AxesHand	handedness;
	public override string ToString() {
		// The axes are printed as origin, then the three axis vectors, then scale and handedness.
		return( "[" + origin.ToString() +
			" " + xAxis.ToString() + CultureInfo.CurrentCulture.TextInfo.ListSeparator +
				yAxis.ToString() + CultureInfo.CurrentCulture.TextInfo.ListSeparator +
				zAxis.ToString() +
			" " + axesScale.ToString() + " " + handedness.ToString() + "]"
		);
	}

	// User-defined constructor
	public Axes(Vector originPoint, Vector xDirection, Vector yDirection, Vector zDirection, double scaling, AxesHand handness) {
		origin		= originPoint;
		xAxis		= xDirection;
		yAxis		= yDirection;
		zAxis		= zDirection;
		axesScale	= scaling;
		handedness	= handness;
	}
}

/// <summary>
/// The Hit structure contains position and primitive information after a hit
/// test on the MicroGDS screen.  The type of primitive is given an enumerated
/// value.
/// </summary>
[Serializable]
public struct Hit {
	// Position is the work plane position of the mouse at the time of the hit.
	public Vector	Position;
/// <summary>
/// Describes the primitive type geometry.
/// </summary>
	public HitGeometry Geometry;

/// <summary>
/// Identifies a primitive uniquely.
/// </summary>
	public PriTriple Links;
/// <summary>
/// When Geometry is HitGeometry.LoopArea, SubPrimitive indicates which area in
/// the loop was struck by the mouse.  For example, if the loop geometry forms
/// a region in the shape of a donut, one strike will be sent to all listeners
/// for each of the areas.  SubPrimitive will be 1 for the "donut hole", and it
/// will be 2 for the "donut itself". If Geometry is not HitGeometry.LoopArea,
/// SubPrimitive is undefined.
/// </summary>
	public int SubPrimitive;
	/// <summary>
	/// The fields are joined by the culture's list separator. SubPrimitive is printed even when
	/// Geometry is not LoopArea, and then its value has no meaning.
	/// </summary>
	public override string ToString() {
		return( Position.ToString() +
			CultureInfo.CurrentCulture.TextInfo.ListSeparator + Geometry.ToString() +
			CultureInfo.CurrentCulture.TextInfo.ListSeparator + Links.ToString() +
			CultureInfo.CurrentCulture.TextInfo.ListSeparator + SubPrimitive.ToString()
		);
	}
}

///////////////////////////////////////////////////////////////////////////////
// public methods

/// <summary>
/// Sets the active XMLMatstyle variable definitions.
/// </summary>
	public static void SetXMLMatstyle(String defn) {
		// Errors are cleared before every native call, so an exception reports only the failure of
		// this call and not a leftover one.
		MCad.CadClearErrors();
		if (MCad.CadSetXMLMatstyleW(defn) == MCad.FALSE) ApiErrorException("Cad.SetXMLMatstyle");
	}

/// <summary>
/// Sets the active XMLMatschema variable definitions that are used to draw the
/// slabs in the Slab View.
/// </summary>
	public static void SetXMLSchema(String defn) {
		MCad.CadClearErrors();
		if (MCad.CadSetXMLSchemaW(defn) == MCad.FALSE) ApiErrorException("Cad.SetXMLSchema");
	}

/// <summary>
/// Equivalent to clicking a sliced layer button in the packet slicing list
/// window.
/// </summary>
	public static void SliceSel(Slice delFlag) {
		MCad.CadClearErrors();
		if (MCad.CadSliceSel(delFlag) == MCad.FALSE) ApiErrorException("Cad.SliceSel");
	}

/// <summary>
/// Invokes the layer masking dialog so that a command file may mask layers on
/// a packet for slicing.
/// </summary>
	public static void SnipSel(Snip delFlag) {
		MCad.CadClearErrors();
		if (MCad.CadSnipSel(delFlag) == MCad.FALSE) ApiErrorException("Cad.SnipSel");
	}

/// <summary>
/// Takes an object that was placed in the clipboard using the
/// SolidAdd-with-copy command and places it in the current view.  All links
/// are specified as zero for the first view of a style. Set an argument to -1
/// if it does not matter which object is added.
/// </summary>
	public static void SolidAdd(int llink, int olink, int plink) {
		// Passing -1 for any link lets the application pick which object to add.
		MCad.CadClearErrors();
		if (MCad.CadSolidAdd(llink, olink, plink) == MCad.FALSE) ApiErrorException("Cad.SolidAdd");
	}
	
/// <summary>
/// Adds the topmost-layer contour from the identified workpiece to the current
/// contour.
/// </summary>
	public static void SolidAddWorkpiece(int llink, int olink, int plink, bool copy) {
		MCad.CadClearErrors();
		if (MCad.CadSolidAddWorkpiece(llink, olink, plink, copy) == MCad.FALSE) ApiErrorException("Cad.SolidAddWorkpiece");
	}

/// <summary>
/// Determines if a contour rectangle, specified in the parameters, clashes
/// with any other contour.
/// </summary>
	public static Clash SolidCheckClash(int llink, int olink, int plink) {
		MCad.CadClearErrors();
		int rV = MCad.CadSolidCheckClash(llink, olink, plink);
		if (rV == MCad.FALSE) ApiErrorException("Cad.SolidCheckClash");
		// FALSE is treated as failure and raises an exception, so the Clash value returned is
		// never the one numerically equal to FALSE.
		return (Clash)rV;
	}
	
/// <summary>
/// Performs the intersect operator with the contour drawn on the screen (POS
/// mode must be ON) and the identified object view.  All links are specified as
/// zero for the first view of a style.
/// </summary>
	public static void SolidIntersect(int llink, int olink, int plink) {
		MCad.CadClearErrors();
		if (MCad.CadSolidIntersect(llink, olink, plink) == MCad.FALSE) ApiErrorException("Cad.SolidIntersect");
	}

/// <summary>
/// Intersects the selected contour in the current view with the identified
/// object view. If no contour is selected in the current view, all contours
/// within the current plane of work are used. All links are specified as zero
/// for the first view of a style.
/// </summary>
	public static void SolidIntersectSelection(int llink, int olink, int plink, bool copy) {
		MCad.CadClearErrors();
		if (MCad.CadSolidIntersectSelection(llink, olink, plink, copy) == MCad.FALSE) ApiErrorException("Cad.SolidIntersectSelection");
	}
	
/// <summary>
/// Performs the subtract operator with the contour drawn on the screen (POS
/// mode must be ON) and the identified object view.  All links are specified
/// as zero for the first view of a style.
/// </summary>
	public static void SolidSubtract(int llink, int olink, int plink) {
		MCad.CadClearErrors();
		if (MCad.CadSolidSubtract(llink, olink, plink) == MCad.FALSE) ApiErrorException("Cad.SolidSubtract");
	}

/// <summary>
/// Subtracts the selected contour in the current view with the identified
/// contour. All links are specified as zero for the first view of a style.
/// If no contour is selected in the current view, all contours within the
/// current plane of work are used.
/// </summary>
	public static void SolidSubtractSelection(int llink, int olink, int plink, bool copy) {
		MCad.CadClearErrors();
		if (MCad.CadSolidSubtractSelection(llink, olink, plink, copy) == MCad.FALSE) ApiErrorException("Cad.SolidSubtractSelection");
	}

/// <summary>
/// Subtracts the topmost-layer contour from the identified workpiece to the
/// current contour.
/// </summary>
	public static void SolidSubtractWorkpiece(int llink, int olink, int plink, bool copy) {
		MCad.CadClearErrors();
		if (MCad.CadSolidSubtractWorkpiece(llink, olink, plink, copy) == MCad.FALSE) ApiErrorException("Cad.SolidSubtractWorkpiece");
	}
	
/// <summary>
/// Starts a MicroGDS session.
/// </summary>
	public static int StartMicroGDS(StartFileType fileType, int timeout) {
		MCad.CadClearErrors();
		int rV = MCad.CadStartMicroGDS(fileType, timeout);
		// The returned session value is passed through unchanged. FALSE never reaches the caller,
		// because it raises an exception.
		if (rV == MCad.FALSE) ApiErrorException("Cad.StartMicroGDS");
		return rV;
	}

/// <summary>
/// Used to set the path(s) to the styles referenced for processing.  The argument
/// can have a single path ("c:\\imx.sys\\styles") or multiple paths separated by
/// semicolons ("c:\\imx.sys\\text;M:\\imx.sys\\styles").
/// </summary>
	public static void StylePath(String path) {
		MCad.CadClearErrors();
		if (MCad.CadStylePathW(path) == MCad.FALSE) ApiErrorException("Cad.StylePath");
	}

/// <summary>
/// Searches for a packet or a master style whose file type matches the styleType
/// flag, and returns a true value and the outline of the located packet or
/// master style in the string parameter sName.  Returns a false if none qualify.
/// Use in a while loop to scan the styles referenced by the STYLEPATH variable.
/// Hidden XMLMatstyle definitions in the style file are skipped over.
/// </summary>
	public static bool StyleScan(Style styleType, out String sName) {
	// The buffer starts at 256 characters and doubles whenever the returned name fills it, so a
	// long name is fetched again in full rather than cut short.
	StringBuilder buffer = new StringBuilder(STYLE_NAME_BUFSIZE);
	int rV;
	bool done;
		do {
			done	= true;
			MCad.CadClearErrors();
			// Each retry clears errors first, so only the latest attempt's error can raise an
			// exception.
			rV = MCad.CadStyleScanWF(styleType, buffer, buffer.Capacity);
			// FALSE here is also the normal end of the scan, so an exception is raised only when
			// the application has recorded an error. Otherwise the method returns false.
			if (rV == MCad.FALSE) ApiErrorExceptionIfAny("Cad.StyleScan");
			// A name that reaches Capacity - 1 characters may have been truncated to fit the
			// terminator, so the call is repeated with twice the room. For example, 255 characters
			// in a 256 buffer retries with 512.
			if (buffer.Length >= buffer.Capacity -1) {
				buffer.Capacity = buffer.Capacity*2;
				done = false;
			}
		} while (!done);
		// The scan name comes from the last attempt, which had enough room. After a false return
		// it holds whatever the application left in the buffer.
		sName = buffer.ToString();
		return (rV != MCad.FALSE);
	}

/// <summary>
/// Continues searching, starting with the file located by StyleScan().  Returns
/// a false value after reaching the end of the STYLEPATH list of directories
/// and their files.  Returns a true value and the style name parameter when a
/// packet or a master style is found to qualify, and a false value when none
/// qualify.  Hidden XMLMatstyle definitions in the style file are skipped over.
/// </summary>
	public static bool StyleScanNext(Style styleType, out String sName) {
	StringBuilder buffer = new StringBuilder(STYLE_NAME_BUFSIZE);
	int rV;
	bool done;
		do {
			done = true;
			MCad.CadClearErrors();
			rV = MCad.CadStyleScanNextWF(styleType,buffer,buffer.Capacity);
			// FALSE marks the end of the scan as well as failure, so only a recorded error raises
			// an exception.
			if (rV == MCad.FALSE) ApiErrorExceptionIfAny("Cad.StyleScanNext");
			// Retrying re-issues the "next" call. A caller that depends on the scan position
			// should keep names below the starting capacity of 256.
			if (buffer.Length >= buffer.Capacity - 1) {
				buffer.Capacity = buffer.Capacity*2;
				done = false;
			}
		} while (!done);
		sName = buffer.ToString();
		return (rV != MCad.FALSE);
	}

/// <summary>
/// Sweeps the contour of one style into a 3D master view.  If the master_view
/// is not empty, the new sweep is added to it.  The surface_vertex specifies
/// where on the 3D surface the contour is to be placed.  If path_layer 1 has
/// any skeletons, the skeletons are used as path_layer 1 for the sweep, and the
/// originally created path is not drawn.  This function can provide some of the
/// capability of the MGDS sweep operation.
/// </summary>
	public static void SweepSel(Vector pathStart, Vector pathEnd, bool wholePri) {
		MCad.CadClearErrors();
		// The vectors are passed by ref because the native call takes pointers. Only the local
		// copies are exposed to it, and the caller's values stay untouched.
		if (MCad.CadSweepSel(ref pathStart, ref pathEnd, wholePri) == MCad.FALSE) ApiErrorException("Cad.SweepSel");
	}

/// <summary>
/// Insert a new custom toolbar, icon or text button, control or menu group sensitive
/// to a mouse-up event.  Call this once for each Tag name. The default toolbar
/// MGDSToolBar will have a name adopted for the TBarName call. All created toolbars
/// will be "Custom".
/// </summary>
	public static void TBarCustomCreate(String tbName, Docking dock, String tbNameBeside, int xpos, int ypos) {
		MCad.CadClearErrors();
		if (MCad.CadTBarCustomCreateW(tbName,dock,tbNameBeside,xpos,ypos) == MCad.FALSE) ApiErrorException("Cad.TBarCustomCreate");
	}

/// <summary>
/// Delete a custom MGDS toolbar group, with all its contents.
/// </summary>
	public static void TBarDelete(String tbName) {
		MCad.CadClearErrors();
		if (MCad.CadTBarDeleteW(tbName) == MCad.FALSE) ApiErrorException("Cad.TBarDelete");
	}

/// <summary>
/// Enables or disables individual button or control tags.
/// </summary>
	public static void TBarEnableItem(String tbName, String tagName, bool enable) {
		MCad.CadClearErrors();
		if (MCad.CadTBarEnableItemW(tbName,tagName,enable) == MCad.FALSE) ApiErrorException("Cad.TBarEnableItem");
	}

/// <summary>
/// Determine if the current state of a check button.
/// </summary>
	public static void TBarGetCheckButton(out bool check, String tbName, String tagName) {
		MCad.CadClearErrors();
		// When the call fails, an exception is raised after check has been assigned, so callers
		// must not use check on that path.
		if (MCad.CadTBarGetCheckButtonW(out check, tbName, tagName) == MCad.FALSE) ApiErrorException("Cad.TBarGetCheckButton");
	}

/// <summary>
/// Get an edit control's text.
/// </summary>
	public static void TBarGetEditItemText(out String editText, String tbName, String tagName) {
	StringBuilder buffer = new StringBuilder(1024);
	bool done;
		do {
			done = true;
			MCad.CadClearErrors();
			// Unlike the scan methods, any FALSE result here raises an exception. An empty edit
			// text is still returned normally.
			if (MCad.CadTBarGetEditItemTextWF(buffer,buffer.Capacity,tbName,tagName) == MCad.FALSE) ApiErrorException("Cad.TBarGetEditItemText");
			// A text of 1023 or more characters may have been cut to the 1024 buffer, so the call
			// is repeated with 2048, 4096 and so on until the text fits.
			if (buffer.Length >= buffer.Capacity-1) {
				buffer.Capacity = buffer.Capacity*2;
				done = false;
			}
		} while (!done);
		editText = buffer.ToString();
	}

/// <summary>
/// Get the number of tagged items currently in a toolbar.
/// </summary>
	public static void TBarGetItemCount(out int count, String tbName) {
		MCad.CadClearErrors();
		if (MCad.CadTBarGetItemCountW(out count, tbName) == MCad.FALSE) ApiErrorException("Cad.TBarGetItemCount");
	}

/// <summary>
/// Return information about a tagged toolbar item.
/// </summary>
	public static void TBarGetItemInfo(out String cmdLine, out int index, out TBar controlType, out int menuItem, out int userData, String tbName, String tagName) {
	StringBuilder buffer = new StringBuilder(1024);
	bool done;
		do {
			done = true;
			MCad.CadClearErrors();
			// The out values are overwritten on every retry, so the ones returned come from the
			// same call as cmdLine.
			if (MCad.CadTBarGetItemInfoWF(buffer,buffer.Capacity,out index, out controlType, out menuItem, out userData, tbName, tagName) == MCad.FALSE) ApiErrorException("Cad.TBarGetItemInfo");
			// The doubling loop only guards the command line text. The other outputs are
			// fixed-size values.
			if (buffer.Length >= buffer.Capacity-1) {
				buffer.Capacity = buffer.Capacity*2;
				done = false;
			}
		} while (!done);
		cmdLine = buffer.ToString();
	}

/// <summary>
/// Get the number of items in a list currently.
/// </summary>
	public static void TBarGetListCount(out int count, String tbName, String tagName) {
		MCad.CadClearErrors();
		if (MCad.CadTBarGetListCountW(out count, tbName, tagName) == MCad.FALSE) ApiErrorException("Cad.TBarGetListCount");
	}

/// <summary>
/// Set the currently selected text in a list control.
/// </summary>
	public static void TBarGetListCurSel(out int selct, String tbName, String tagName) {
		MCad.CadClearErrors();
		if (MCad.CadTBarGetListCurSelW(out selct, tbName, tagName) == MCad.FALSE) ApiErrorException("Cad.TBarGetListCurSel");
	}

/// <summary>
/// Insert an internal MicroGDS tool button into a toolbar.
/// </summary>
	public static void TBarInsertButton(String tbName, int insertBefore, String tagName, int resourceId) {
		MCad.CadClearErrors();
		if (MCad.CadTBarInsertButtonW(tbName, insertBefore, tagName, resourceId) == MCad.FALSE) ApiErrorException("Cad.TBarInsertButton");
	}

/// <summary>
/// Insert a BMP format file icon as a bitmap, toggle, checkbox or radio button
/// into a toolbar. The bitmap is 28 x 28 pixels in size. This method allows
/// starting a new MicroGDS session in command line external program for this
/// button.
/// </summary>
	public static void TBarInsertButtonFromFile(String tbName, int insertBefore, String tagName, String cmdLine, TBarButton buttonType, String toolTip, int userData, String bitmapFilename) {
		MCad.CadClearErrors();
		if (MCad.CadTBarInsertButtonFromFileW(tbName, insertBefore, tagName, cmdLine, buttonType, toolTip, userData, bitmapFilename) == MCad.FALSE) ApiErrorException("Cad.TBarInsertButtonFromFile");
	}

/// <summary>
/// Insert a BMP format resource 28 x 28 bitmap as the icon into a toolbar.
/// The types of buttons for the icon include bitmap, toggle, checkbox or
/// radio buttons.  This method allows starting a new MicroGDS session in
/// command-line external program for this button.
/// </summary>
	public static void TBarInsertButtonFromResource(String tbName, int insertBefore, String tagName, String cmdLine, TBarButton buttonType, String toolTip, int userData, String exeFilename, int resourceId, int buttonWidth, int bitmapIndex) {
		MCad.CadClearErrors();
		if (MCad.CadTBarInsertButtonFromResourceW(tbName, insertBefore, tagName, cmdLine, buttonType, toolTip, userData, exeFilename, resourceId, buttonWidth, bitmapIndex) == MCad.FALSE) ApiErrorException("Cad.TBarInsertButtonFromResource");
	}

/// <summary>
/// Insert a control into a toolbar. There are no internally defined controls.
/// </summary>
	public static void TBarInsertControl(String tbName, int insertBefore, String tagName, TBar controlType, int width, int height, String contents, int unusedZero, int eventId, String toolTip, int userData) {
		MCad.CadClearErrors();
		if (MCad.CadTBarInsertControlW(tbName, insertBefore, tagName, controlType, width, height, contents, unusedZero, eventId, toolTip, userData) == MCad.FALSE) ApiErrorException("Cad.TBarInsertControl");
	}

/// <summary>
/// Insert a flyout menu into a toolbar.
/// </summary>
	public static void TBarInsertFlyout(String tbName, int insertBefore, String tagName, String flyoutName) {
		MCad.CadClearErrors();
		if (MCad.CadTBarInsertFlyoutW(tbName, insertBefore, tagName, flyoutName) == MCad.FALSE) ApiErrorException("Cad.TBarInsertFlyout");
	}

/// <summary>
/// Insert a status control message or progress bar into a toolbar.
/// </summary>
	public static void TBarInsertStatus(String tbName, int insertBefore, String tagName, TBar controlType, int width, int height) {
		MCad.CadClearErrors();
		if (MCad.CadTBarInsertStatusW(tbName, insertBefore, tagName, controlType, width, height) == MCad.FALSE) ApiErrorException("Cad.TBarInsertStatus");
	}

/// <summary>
/// Returns the visible flag for a toolbar group. TRUE if the bar is visible.
/// FALSE if it is not.
/// </summary>
	public static void TBarIsVisible(String tbName, out bool visibleFlag) {
		MCad.CadClearErrors();
		if (MCad.CadTBarIsVisibleW(tbName, out visibleFlag) == MCad.FALSE) ApiErrorException("Cad.TBarIsVisible");
	}

/// <summary>
/// Continue a scan of items in a toolbar. Start the process with TBarItemScan().
/// Returns FALSE at the end of the scan.
/// </summary>
	public static bool TBarItemNext(out String tagName) {
	StringBuilder buffer = new StringBuilder(1024);
	int rV;
	bool done;
		do {
			done	= true;
			MCad.CadClearErrors();
			rV = MCad.CadTBarItemNextWF(buffer,buffer.Capacity);
			// FALSE is the normal end of the item scan, so an exception is raised only when an
			// error was recorded.
			if (rV == MCad.FALSE) ApiErrorExceptionIfAny("Cad.TBarItemNext");
			// A retry after a full buffer calls the "next" function again, which may move the scan
			// on.
			if (buffer.Length >= buffer.Capacity -1) {
				buffer.Capacity = buffer.Capacity*2;
				done = false;
			}
		} while (!done);
		tagName = buffer.ToString();
		return (rV != MCad.FALSE);
	}

/// <summary>
/// Scan the tagged items in a toolbar. Returns FALSE if there are no items.
/// </summary>
	public static bool TBarItemScan(out String tagName, String tbName) {
	StringBuilder buffer = new StringBuilder(1024);
	int rV;
	bool done;
		do {
			done	= true;
			MCad.CadClearErrors();
			rV = MCad.CadTBarItemScanWF(buffer,buffer.Capacity,tbName);
			// An empty toolbar returns FALSE with no recorded error, so it gives false rather than
			// an exception.
			if (rV == MCad.FALSE) ApiErrorExceptionIfAny("Cad.TBarItemScan");
			if (buffer.Length >= buffer.Capacity -1) {
				buffer.Capacity = buffer.Capacity*2;
				done = false;
			}
		} while (!done);
		tagName = buffer.ToString();
		return (rV != MCad.FALSE);
	}

/// <summary>
/// Continue a scan of toolbars. Start the process with TBarScan(). Returns FALSE
/// at the end of the scan.
/// </summary>
	public static bool TBarNext(out String tbName) {
	StringBuilder buffer = new StringBuilder(1024);
	int rV;
	bool done;
		do {
			done	= true;
			MCad.CadClearErrors();
			rV = MCad.CadTBarNextWF(buffer,buffer.Capacity);
			// FALSE ends the toolbar scan normally. Only a recorded error raises an exception.
			if (rV == MCad.FALSE) ApiErrorExceptionIfAny("Cad.TBarNext");
			if (buffer.Length >= buffer.Capacity -1) {
				buffer.Capacity = buffer.Capacity*2;
				done = false;
			}
		} while (!done);
		tbName = buffer.ToString();
		return (rV != MCad.FALSE);
	}

/// <summary>
/// Delete a tagged item from a toolbar. This does not apply to the default toolbar,
/// which cannot be deleted or removed from the screen.
/// </summary>
	public static void TBarRemoveItem(String tbName, String tagName) {
		MCad.CadClearErrors();
		if (MCad.CadTBarRemoveItemW(tbName, tagName) == MCad.FALSE) ApiErrorException("Cad.TBarRemoveItem");
	}

/// <summary>
/// Scan MGDS session toolbars. Returns FALSE if no toolbar is found.
/// </summary>
	public static bool TBarScan(out String tbName) {
	StringBuilder buffer = new StringBuilder(1024);
	int rV;
	bool done;
		do {
			done	= true;
			MCad.CadClearErrors();
			rV = MCad.CadTBarScanWF(buffer,buffer.Capacity);
			// FALSE means no toolbar was found. Only a recorded error turns this into an
			// exception.
			if (rV == MCad.FALSE) ApiErrorExceptionIfAny("Cad.TBarScan");
			if (buffer.Length >= buffer.Capacity -1) {
				buffer.Capacity = buffer.Capacity*2;
				done = false;
			}
		} while (!done);
		tbName = buffer.ToString();
		return (rV != MCad.FALSE);
	}

/// <summary>
/// Changes the current state of a button to or from a checked state.
/// </summary>
	public static void TBarSetCheckButton(String tbName,String tagName,bool check) {
		MCad.CadClearErrors();
		if (MCad.CadTBarSetCheckButtonW(tbName, tagName, check) == MCad.FALSE) ApiErrorException("Cad.TBarSetCheckButton");
	}

/// <summary>
/// Changes the text for label controls. The text can be empty.
/// </summary>
	public static void TBarSetItemText(String tbName, String tagName, String contents) {
		MCad.CadClearErrors();
		if (MCad.CadTBarSetItemTextW(tbName, tagName, contents) == MCad.FALSE) ApiErrorException("Cad.TBarSetItemText");
	}

/// <summary>
/// Set the currently selected text in a list control. Use -1 to deselect the
/// current selection.
/// </summary>
	public static void TBarSetListCurSel(String tbName, String tagName, int selct) {
		MCad.CadClearErrors();
		if (MCad.CadTBarSetListCurSelW(tbName, tagName, selct) == MCad.FALSE) ApiErrorException("Cad.TBarSetListCurSel");
	}

/// <summary>
/// Sets the visible flag for the toolbar group. Use true for visible. false
/// hides the toolbar from view. Even when the toolbar is visible it can still
/// be disabled using TBarSetMode().
/// </summary>
	public static void TBarVisible(String tbName, bool visibleFlag) {
		MCad.CadClearErrors();
		if (MCad.CadTBarVisibleW(tbName,visibleFlag) == MCad.FALSE) ApiErrorException("Cad.TBarVisible");
	}

/// <summary>
/// Traces along the area outline using a hand cursor.
/// </summary>
	public static void TraceArea(Vector pos, String offsets, int timeout, String inc, String options) {
		MCad.CadClearErrors();
		// pos is passed by ref to the native call, but only the local copy is exposed, so the
		// caller's Vector never changes.
		if (MCad.CadTraceAreaW(ref pos, offsets, timeout, inc, options) == MCad.FALSE) ApiErrorException("Cad.TraceArea");
	}
	
/// <summary>
/// Moves or copies the current object from one view to another. Use 0 for
/// copy, 1 for move.
/// </summary>
	public static void TransformCurObject(bool copy, ref Axes from, ref Axes moveTo) {
		MCad.CadClearErrors();
		// Axes are passed by ref, so any change the application makes to from or moveTo is seen by
		// the caller.
		if (MCad.CadTransformCurObject(copy, ref from, ref moveTo) == MCad.FALSE) ApiErrorException("Cad.TransformCurObject");
	}
	
/// <summary>
/// Moves or copies the current primitive from one view to another. The current
/// work plane is always used. Use mask bit 5 of binaryFlags to selec the copy
/// option. Use 0 for copy, 1 for move.
/// </summary>
	public static void TransformCurPrimitive(bool copy, ref Axes from, ref Axes moveTo) {
		MCad.CadClearErrors();
		if (MCad.CadTransformCurPrimitive(copy, ref from, ref moveTo) == MCad.FALSE) ApiErrorException("Cad.TransformCurPrimitive");
	}

/// <summary>
/// Transforms the selected objects from one work plane to another. One object
/// must be selected.
/// </summary>
	public static void TransformSelection(bool copy, ref Axes from, ref Axes moveTo) {
		MCad.CadClearErrors();
		if (MCad.CadTransformSelection(copy, ref from, ref moveTo) == MCad.FALSE) ApiErrorException("Cad.TransformSelection");
	}

/// <summary>
/// Triangulates all skeletons in all layers in the current master view. First
/// triangle fills from the first vertex to the second at the start skeleton and
/// then from the second to the last vertex in the other. The third is added to
/// the surface at the quad.
/// </summary>
	public static void Triangulate() {
		MCad.CadClearErrors();
		if (MCad.CadTriangulate() == MCad.FALSE) ApiErrorException("Cad.Triangulate");
	}

/// <summary>
/// Restores all goupped objects back to their original state.
/// </summary>
	public static void UnclumpSelection() {
		MCad.CadClearErrors();
		if (MCad.CadUnclumpSelection() == MCad.FALSE) ApiErrorException("Cad.UnclumpSelection");
	}
	
/// <summary>
/// Undoes the previous MicroGDS command(s).  Only certain commands are
/// undoable: Bool extrude, Bitmap edit and Machine edit are not. See
/// CadUndoSetMarker(). This combination provides the ability to perform
/// repeated commands, and to undo the result of the entire command chain.
/// </summary>
	public static void Undo() {
		MCad.CadClearErrors();
		if (MCad.CadUndo() == MCad.FALSE) ApiErrorException("Cad.Undo");
	}

/// <summary>
/// Turns off undo features within MicroGDS API command. This does not
/// deactivate the Undo menu item in the MicroGDS interface. Command files run
/// from File > Command File are run without the undo recording active. This
/// allows a command file to prevent this file from over-writing internal undo
/// information that may be recalled from within the MicroGDS pHost Session
/// system.
/// </summary>
	public static void UndoDisable() {
		MCad.CadClearErrors();
		if (MCad.CadUndoDisable() == MCad.FALSE) ApiErrorException("Cad.UndoDisable");
	}
	
/// <summary>
/// Turns on undo features within MicroGDS API command. This does not affect
/// the state of undo within the the MicroGDS interface. See CadUndoDisable for
/// more information.
/// </summary>
	public static void UndoEnable() {
		MCad.CadClearErrors();
		if (MCad.CadUndoEnable() == MCad.FALSE) ApiErrorException("Cad.UndoEnable");
	}
	
/// <summary>
/// Sets the marker used by the Undo/Undo routines in MicroGDS. This lets the
/// programmer artificially undo several command off the command stack with a
/// single call to Undo(). All commands since the last marker is undone by a
/// MicroGDS undo operation.
/// </summary>
	public static void UndoSetMarker() {
		MCad.CadClearErrors();
		if (MCad.CadUndoSetMarker() == MCad.FALSE) ApiErrorException("Cad.UndoSetMarker");
	}
	
/// <summary>
/// Use MCad.FreeDLL instead.
/// </summary>
[ System.Obsolete ]
	public static void UnloadEntityTable() {
		MCad.CadClearErrors();
		// This method remains only for older callers. It still clears errors and throws on failure
		// like the rest.
		if (MCad.CadUnloadEntityTable() == MCad.FALSE) ApiErrorException("Cad.UnloadEntityTable");
	}

/// <summary>
/// Use MCad.FreeDLL instead
/// </summary>
[ System.Obsolete ]
	public static void UnloadStyleTable() {
		MCad.CadClearErrors();
		if (MCad.CadUnloadStyleTable() == MCad.FALSE) ApiErrorException("Cad.UnloadStyleTable");
	}

/// <summary>
/// Inserts a knot into a Bspline curve.
/// </summary>
	public static void VertexAdd(int whereAdd, Vector pos, bool redraw) {
		MCad.CadClearErrors();
		// whereAdd and pos are passed straight through. No range check is done here.
		if (MCad.CadVertexAdd(whereAdd, ref pos, redraw) == MCad.FALSE) ApiErrorException("Cad.VertexAdd");
	}

/// <summary>
/// Deletes a knot from a B-spline curve.
/// </summary>
	public static void VertexDelete(int vertex, bool redraw) {
		MCad.CadClearErrors();
		if (MCad.CadVertexDelete(vertex, redraw) == MCad.FALSE) ApiErrorException("Cad.VertexDelete");
	}

/// <summary>
/// Moves a Bspline curve knot and re-interpolates the Bspline chord.
/// </summary>
/// <summary>
/// Selects the vertex VertexMove moves by the end of the line rather than by its index.
/// </summary>
public enum MoveType {
	/// <summary>
	/// The nearest end: the line's first vertex.
	/// </summary>
	e_Nearest = -1,
	/// <summary>
	/// The farthest end: the line's last vertex.
	/// </summary>
	e_Farthest = -2
}

	public static void VertexMove(int vertex, Vector pos, bool redraw) {
		MCad.CadClearErrors();
		if (MCad.CadVertexMove(vertex, ref pos, redraw) == MCad.FALSE) ApiErrorException("Cad.VertexMove");
	}

/// <summary>
/// Rearrange the MGDS session main window and all other sub-windows that are
/// displayed in TILE format.
/// </summary>
	public static void WindowArrange(Arrange arrangement) {
		MCad.CadClearErrors();
		if (MCad.CadWindowArrange(arrangement) == MCad.FALSE) ApiErrorException("Cad.WindowArrange");
	}

/// <summary>
/// Directs a region of the MGDS graphics to be redrawn, relative to the current
/// reference window.
/// </summary>
	public static void WindowRedraw(double left, double top, double right, double bottom) {
		MCad.CadClearErrors();
		if (MCad.CadWindowRedraw(left, top, right, bottom) == MCad.FALSE) ApiErrorException("Cad.WindowRedraw");
	}

/// <summary>
/// Continues a scan of open windows started over with CadWndScanStart call. The
/// method is TRUE if a window is found, or FALSE when no more windows can be
/// scanned. The name returned is the ordinal number of the window name in the
/// MDI window list.
/// </summary>
	public static bool WndNext(out String wndname) {
	// The window name buffer starts at WIN_MAX_PATH and grows by doubling, in the same way as the
	// other scan methods.
	StringBuilder buffer = new StringBuilder(WIN_MAX_PATH);
	int rV;
	bool done;
		do {
			done = true;
			MCad.CadClearErrors();
			rV = MCad.CadWndNextWF(buffer,buffer.Capacity);
			// FALSE is the normal end of the window scan, so only a recorded error raises an
			// exception.
			if (rV == MCad.FALSE) ApiErrorExceptionIfAny("Cad.WndNext");
			// A retry re-issues the "next" call after a full buffer, and this can step past a
			// window.
			if (buffer.Length >= buffer.Capacity - 1) {
				buffer.Capacity = buffer.Capacity*2;
				done = false;
			}
		} while (!done);
		wndname = buffer.ToString();
		return (rV != MCad.FALSE);
	}
	
/// <summary>
/// Begins or restarts a scan over the MGDS windows list. Up to 100 names are
/// allowed. The cadscan.exe utility makes repeated calls to CadWndNext until
/// this function returns FALSE. Returns TRUE if there are windows to scan, and
/// FALSE if there are no windows to scan.
/// </summary>
	public static bool WndScanStart(String wildName, out String wndname) {
	StringBuilder buffer = new StringBuilder(WIN_MAX_PATH);
	int rV;
	bool done;
		do {
			done = true;
			MCad.CadClearErrors();
			// A restart on retry runs the scan again from the start with the same wildName, so the
			// first name is fetched once more rather than skipped.
			rV = MCad.CadWndScanStartWF(wildName,buffer,buffer.Capacity);
			if (rV == MCad.FALSE) ApiErrorExceptionIfAny("Cad.WndScanStart");
			if (buffer.Length >= buffer.Capacity - 1) {
				buffer.Capacity = buffer.Capacity*2;
			// Marks that the restart must be repeated with the larger buffer.
			done = false;
			}
		} while (!done);
		wndname = buffer.ToString();
		return (rV != MCad.FALSE);
	}
	
/// <summary>
/// Fill the window with a specified extent. The padding defines a percentage
/// value to increase each edge of the selection by.
/// </summary>
	public static void ZoomArea(double left, double top, double right, double bottom, int padding) {
		MCad.CadClearErrors();
		// padding is a percentage added to each edge, so 10 widens a 100-unit span to 120.
		if (MCad.CadZoomArea(left, top, right, bottom, padding) == MCad.FALSE) ApiErrorException("Cad.ZoomArea");
	}
	
/// <summary>
/// Reconfigure the display to show all objects in the current master view from
/// left to right and top to bottom.
/// </summary>
	public static void ZoomExtents() {
		MCad.CadClearErrors();
		if (MCad.CadZoomExtents() == MCad.FALSE) ApiErrorException("Cad.ZoomExtents");
	}

/// <summary>
/// Reconfigure the display to show the selection (one or more objects) from
/// edge to edge in each direction.
/// </summary>
	public static void ZoomSelection() {
		MCad.CadClearErrors();
		if (MCad.CadZoomSelection() == MCad.FALSE) ApiErrorException("Cad.ZoomSelection");
	}

/// <summary>
/// Explicitly calls the MicroGDS update view thumbnail code.
/// </summary>
	public static void UpdateViewThumbnail() {
		MCad.CadClearErrors();
		if (MCad.CadUpdateViewThumbnail() == MCad.FALSE) ApiErrorException("Cad.UpdateViewThumbnail");
	}

/// <summary>
/// Sets the screen update mode.
/// </summary>
	public static void ScreenUpdateMode(ScreenUpdate updateMode) {
		MCad.CadClearErrors();
		if (MCad.CadScreenUpdateMode(updateMode) == MCad.FALSE) ApiErrorException("Cad.ScreenUpdateMode");
	}

/// <summary>
/// Returns whether one or more views in any window are in the middle of a
/// draw operation. (Invalid parameters returns an ApiException)
/// </summary>
	public static bool ScreenDrawing() {
		MCad.CadClearErrors();
		int rV = MCad.CadScreenDrawing();
		// This call reports failure as -1 rather than FALSE, because FALSE here means "not
		// drawing".
		if (rV == -1) ApiErrorException("Cad.ScreenDrawing");
		// Any value other than FALSE and -1 counts as drawing.
		return (rV != MCad.FALSE);
	}
}
}
