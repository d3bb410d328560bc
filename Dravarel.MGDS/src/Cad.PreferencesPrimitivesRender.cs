/*
 * Wraps native MCad functions as static Cad methods: polyline drawing, many preference setters,
 * primitive scanning, printing, prompting and several view and edit commands. Every method first
 * calls MCad.CadClearErrors, then makes its native call and treats a zero return as failure. Most
 * failures go to ApiErrorException, tagged with the public method name. The Prim scan methods
 * instead pass a zero result to ApiErrorExceptionIfAny and return the native result as a bool.
 * Methods that take arrays check the lengths against the given counts, then pin the arrays with
 * fixed for the call, and Pref retries with a larger buffer until its output fits.
 */
using System;
using System.Text;

namespace Dravarel.MGDS
{
	/// <summary>
	/// MGDS drawing exchange class.
	/// </summary>
	public partial class Cad
	{
		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static unsafe void Polyline ( int nPoints, Vector[] pointArray,  double[] bulgeArray, Vector[] axisArray ) 
		{
			// The lengths are checked only from below, so an array longer than nPoints is accepted
			// and only the count nPoints is passed on. A null array fails here with a
			// NullReferenceException from Length, before any native call is made.
			if ( pointArray.Length < nPoints ) 
			{
				ApiArraySizeError ( "Cad.Polyline", "pointArray" );
			};
			// bulgeArray and axisArray need nPoints-1 entries each, one per gap between
			// consecutive points. For nPoints = 4 that is 4 points, 3 bulges and 3 axes. For
			// nPoints = 1 the requirement is 0, so empty bulge and axis arrays pass.
			if ( bulgeArray.Length < ( nPoints-1 ) ) 
			{
				ApiArraySizeError ( "Cad.Polyline", "bulgeArray" );
			};
			// This is checked separately from bulgeArray so that ApiArraySizeError is given the
			// name of the array that is actually short.
			if ( axisArray.Length < ( nPoints-1 ) ) 
			{
				ApiArraySizeError ( "Cad.Polyline", "axisArray" );
			};
			// Errors are cleared after the size checks and directly before the native call, so the
			// result check below reflects this polyline call.
			MCad.CadClearErrors();

			// fixed pins each array so the garbage collector cannot move it while native code
			// reads through the pointer, and the pointers are valid only inside these nested
			// blocks. Vector must be an unmanaged struct for Vector* to compile. An empty array
			// gives a null pointer, which is possible for the bulge and axis arrays when nPoints
			// is 0 or 1.
			fixed ( Vector *firstPoint = pointArray ) {
				fixed ( double *firstBulge = bulgeArray) {
					fixed ( Vector *firstAxis = axisArray ) {
						// The native side receives only first-element pointers and nPoints, with
						// no array lengths. It therefore depends on the length checks above to
						// stay inside the arrays.
						if ( MCad.CadPolyline ( nPoints, firstPoint, firstBulge, firstAxis ) == 0 ) 
						{
							ApiErrorException ( "Cad.Polyline" );
						};
					}
				}
			}
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void Pref ( string expressions, out string setback )
		{
			// The buffer starts at 1024 characters and doubles on each retry: 1024, 2048, 4096 and
			// so on.
			System.Text.StringBuilder result_sb = new System.Text.StringBuilder(1024);
			bool done;
			// Each pass sends the same expressions to the native call again. The output of a short
			// pass is discarded rather than joined to the next one.
			do {
				done = true;
				// Errors are cleared on every pass, so a failure check on a retry sees only that
				// retry's errors.
				MCad.CadClearErrors();
				if (MCad.CadPrefWF(expressions, result_sb, result_sb.Capacity) == 0)
					ApiErrorException("Cad.Pref");
				// A result that reaches capacity-1 is treated as possibly cut off and triggers a
				// retry. For example, with capacity 1024 a length of 1023 leads to a second call
				// at 2048. A result of exactly 1023 characters therefore costs one extra call even
				// if it was complete.
				if (result_sb.Length >= result_sb.Capacity - 1) {
					// Raising Capacity keeps the current contents, and the loop runs again because
					// done is false.
					result_sb.Capacity = result_sb.Capacity * 2;
					done = false;
				}	
			} while (!done);

			// setback gets the text from the last pass, the first one whose length stayed below
			// capacity-1.
			setback = result_sb.ToString();

		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefAddTemplate(String name,  String file )
		{
			// name and file are forwarded as given, with no null or empty check here.
			// PrefRemoveTemplate later takes the same name alone.
			MCad.CadClearErrors();
			if ( MCad.CadPrefAddTemplateW ( name,  file ) == 0)
			{
				ApiErrorException ( "Cad.PrefAddTemplate" );
			};
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefBackgroundCol(int colour)
		{
			// colour is forwarded untouched, with no range check on this side. Only a zero native
			// return is reported, through ApiErrorException.
			MCad.CadClearErrors();
			if (MCad.CadPrefBackgroundCol(colour) == 0) 
			{
				ApiErrorException("Cad.PrefBackgroundCol");
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefBackup(Backup setting)
		{
			// An enum parameter can carry any value of its underlying type, including one cast
			// from an int with no named member. Nothing here restricts setting to the declared
			// members.
			MCad.CadClearErrors();
			if (MCad.CadPrefBackup(setting) == 0) 
			{
				ApiErrorException("Cad.PrefBackup" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		[Obsolete()]
		public static void PrefBIFFormat(BifFormat format)
		{
			// This method is marked Obsolete, but it still forwards format to the native call and
			// reports a failure in the same way. The other Obsolete wrappers in this class do the
			// same.
			MCad.CadClearErrors();
			if (MCad.CadPrefBIFFormat(format) == 0) 
			{
				ApiErrorException("Cad.PrefBIFFormat" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		[Obsolete()]
		public static void PrefBIFRetainItems(bool retain)
		{
			// retain is passed as a bool, with no conversion on this side.
			MCad.CadClearErrors();
			if (MCad.CadPrefBIFRetainItems(retain) == 0) 
			{
				ApiErrorException("Cad.PrefBIFRetainItems" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefBlankManFile ( String path )
		{
			// The path is forwarded as given. Whether it must exist is up to the native call, and
			// a rejection shows up only as a zero return.
			MCad.CadClearErrors();
			if (MCad.CadPrefBlankManFileW(path) == 0) 
			{
				ApiErrorException("Cad.PrefBlankManFile" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefBmpDibEditor(String fileName)
		{
			// fileName is sent as one string. An empty string is passed through and not filtered
			// here.
			MCad.CadClearErrors();
			if (MCad.CadPrefBmpDibEditorW(fileName) == 0) 
			{
				ApiErrorException("Cad.PrefBmpDibEditor" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefCheckOnOpen(bool check)
		{
			// check is forwarded as a bool.
			MCad.CadClearErrors();
			if (MCad.CadPrefCheckOnOpen(check) == 0) 
			{
				ApiErrorException("Cad.PrefCheckOnOpen" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefColour(int colour, int red, int green, int blue)
		{
			// colour and the three channel values are passed in the order colour, red, green,
			// blue. They are not clamped or validated here.
			MCad.CadClearErrors();
			if (MCad.CadPrefColour(colour, red, green, blue) == 0) 
			{
				ApiErrorException("Cad.PrefColour" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefColourEx(int colourIndex, int red, int green, int blue ,int index)
		{
			MCad.CadClearErrors();
			// This takes the same four leading arguments as PrefColour plus a trailing index,
			// passed last. Swapping colourIndex and index would still compile, since both are
			// ints.
			if (MCad.CadPrefColourEx(colourIndex, red, green, blue, index) == 0 ) 
			{
				ApiErrorException("Cad.PrefColourEx");
			};
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefCopyProjectColours(bool toDefault)
		{
			MCad.CadClearErrors();
			// toDefault is a plain bool forwarded to the native call.
			if (MCad.CadPrefCopyProjectColours(toDefault) == 0) 
			{
				ApiErrorException("Cad.PrefCopyProjectColours" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefCVFFiles(String directory)
		{
			MCad.CadClearErrors();
			// directory is forwarded as a string, with no check on this side that it exists.
			if (MCad.CadPrefCVFFilesW(directory) == 0) 
			{
				ApiErrorException("Cad.PrefCVFFiles" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDefLayName(String layName)
		{
			MCad.CadClearErrors();
			// An empty or null layName is not rejected here.
			if (MCad.CadPrefDefLayNameW(layName) == 0) 
			{
				ApiErrorException("Cad.PrefDefLayName" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		[Obsolete("No longer a default light")]
		public static void PrefDefLight(bool defLight)
		{
			MCad.CadClearErrors();
			// This is marked Obsolete with a message, but it still calls the native setter with
			// defLight.
			if (MCad.CadPrefDefLight(defLight) == 0) 
			{
				ApiErrorException("Cad.PrefDefLight" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDefObjName(String objName)
		{
			MCad.CadClearErrors();
			// objName is forwarded unchanged, in the same way as PrefDefLayName.
			if (MCad.CadPrefDefObjNameW(objName) == 0) 
			{
				ApiErrorException("Cad.PrefDefObjName" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimAngleCstyle(String style)
		{
			MCad.CadClearErrors();
			// This is one of fourteen dimension style setters: Cstyle and Lstyle for each of
			// angle, arc length, chain, datum, distance, radius and run. Each sends one style name
			// to its own native entry, so setting both styles of one kind takes two calls.
			if (MCad.CadPrefDimAngleCstyleW(style) == 0) 
			{
				ApiErrorException("Cad.PrefDimAngleCstyle" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimAngleLstyle(String style)
		{
			MCad.CadClearErrors();
			// This is the Lstyle partner of PrefDimAngleCstyle and uses a separate native entry
			// and error tag.
			if (MCad.CadPrefDimAngleLstyleW(style) == 0) 
			{
				ApiErrorException("Cad.PrefDimAngleLstyle" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimArcLenCstyle(String style)
		{
			MCad.CadClearErrors();
			// The style string is passed through untouched.
			if (MCad.CadPrefDimArcLenCstyleW(style) == 0) 
			{
				ApiErrorException("Cad.PrefDimArcLenCstyle" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimArcLenLstyle(String style)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefDimArcLenLstyleW(style) == 0) 
			{
				ApiErrorException("Cad.PrefDimArcLenLstyle" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimChainCstyle(String style)
		{
			MCad.CadClearErrors();
			// Only the native function and the error tag differ from the other dimension style
			// setters.
			if (MCad.CadPrefDimChainCstyleW(style) == 0) 
			{
				ApiErrorException("Cad.PrefDimChainCstyle" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimChainLstyle(String style)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefDimChainLstyleW(style) == 0) 
			{
				ApiErrorException("Cad.PrefDimChainLstyle" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimDatumCstyle(String style)
		{
			MCad.CadClearErrors();
			// A datum style change goes through its own native function.
			if (MCad.CadPrefDimDatumCstyleW(style) == 0) 
			{
				ApiErrorException("Cad.PrefDimDatumCstyle" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimDatumLstyle(String style)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefDimDatumLstyleW(style) == 0) 
			{
				ApiErrorException("Cad.PrefDimDatumLstyle" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimDistCstyle(String style)
		{
			MCad.CadClearErrors();
			// The distance style follows the same single-string pattern.
			if (MCad.CadPrefDimDistCstyleW(style) == 0) 
			{
				ApiErrorException("Cad.PrefDimDistCstyle" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimDistLstyle(String style)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefDimDistLstyleW(style) == 0) 
			{
				ApiErrorException("Cad.PrefDimDistLstyle" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimFixedLeaders(bool setting)
		{
			MCad.CadClearErrors();
			// setting is a bool, so this can only switch the option on or off.
			if (MCad.CadPrefDimFixedLeaders(setting) == 0) 
			{
				ApiErrorException("Cad.PrefDimFixedLeaders" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimObjScale(bool setting)
		{
			MCad.CadClearErrors();
			// setting is forwarded as a bool.
			if (MCad.CadPrefDimObjScale(setting) == 0) 
			{
				ApiErrorException("Cad.PrefDimObjScale" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimOvershoot(double overshoot)
		{
			MCad.CadClearErrors();
			// overshoot is a double passed as is. NaN, infinities and negative values are not
			// filtered here.
			if (MCad.CadPrefDimOvershoot(overshoot) == 0) 
			{
				ApiErrorException("Cad.PrefDimOvershoot" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimRadiusCstyle(String style)
		{
			MCad.CadClearErrors();
			// The radius style is set with one native call.
			if (MCad.CadPrefDimRadiusCstyleW(style) == 0) 
			{
				ApiErrorException("Cad.PrefDimRadiusCstyle" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimRadiusLstyle(String style)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefDimRadiusLstyleW(style) == 0) 
			{
				ApiErrorException("Cad.PrefDimRadiusLstyle" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimRunCstyle(String style)
		{
			MCad.CadClearErrors();
			// The run style is set with one native call.
			if (MCad.CadPrefDimRunCstyleW(style) == 0) 
			{
				ApiErrorException("Cad.PrefDimRunCstyle" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimRunLstyle(String style)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefDimRunLstyleW(style) == 0) 
			{
				ApiErrorException("Cad.PrefDimRunLstyle" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimThousands(bool useThousandSeparator)
		{
			MCad.CadClearErrors();
			// useThousandSeparator is forwarded as given.
			if (MCad.CadPrefDimThousands(useThousandSeparator) == 0) 
			{
				ApiErrorException("Cad.PrefDimThousands" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefDimUndershoot(double undershoot)
		{
			MCad.CadClearErrors();
			// undershoot is forwarded without range checks, mirroring PrefDimOvershoot.
			if (MCad.CadPrefDimUndershoot(undershoot) == 0) 
			{
				ApiErrorException("Cad.PrefDimUndershoot" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		[Obsolete("Setting removed")]
		public static void PrefDWFCompress(bool compress)
		{
			MCad.CadClearErrors();
			// This is marked Obsolete with the message "Setting removed", yet it still makes the
			// native call, so a zero return is still reported.
			if (MCad.CadPrefDWFCompress(compress) == 0) 
			{
				ApiErrorException("Cad.PrefDWFCompress" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		[Obsolete()]
		public static void PrefDXFBinary(bool binary)
		{
			MCad.CadClearErrors();
			// The DXF wrappers from here through PrefDXFVersion are all marked Obsolete and keep
			// the same clear, call and report sequence.
			if (MCad.CadPrefDXFBinary(binary) == 0) 
			{
				ApiErrorException("Cad.PrefDXFBinary" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		[Obsolete()]
		public static void PrefDXFExplode(String wildcard)
		{
			MCad.CadClearErrors();
			// wildcard is sent as a plain string. No pattern syntax is checked here.
			if (MCad.CadPrefDXFExplodeW(wildcard) == 0) 
			{
				ApiErrorException("Cad.PrefDXFExplode" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		[Obsolete()]
		public static void PrefDXFLineTypeFile(String fileName)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefDXFLineTypeFileW(fileName) == 0) 
			{
				ApiErrorException("Cad.PrefDXFLineTypeFile" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		[Obsolete()]
		public static void PrefDXFPlaces(int places)
		{
			MCad.CadClearErrors();
			// places is an int with no lower or upper bound applied here.
			if (MCad.CadPrefDXFPlaces(places) == 0) 
			{
				ApiErrorException("Cad.PrefDXFPlaces" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		[Obsolete()]
		public static void PrefDXFTextStyleFile(String fileName)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefDXFTextStyleFileW(fileName) == 0) 
			{
				ApiErrorException("Cad.PrefDXFTextStyleFile" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		[Obsolete()]
		public static void PrefDXFVersion(DXFVersion version)
		{
			MCad.CadClearErrors();
			// version is an enum and is forwarded with its numeric value unchanged.
			if (MCad.CadPrefDXFVersion(version) == 0) 
			{
				ApiErrorException("Cad.PrefDXFVersion" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' /> 
		public static void PrefDynamicPointerPos(bool dynamic) 
		{
			MCad.CadClearErrors();
			// dynamic is used here only as a parameter name of type bool.
			if (MCad.CadPrefDynamicPointerPos(dynamic) == 0) 
			{
				ApiErrorException("Cad.PrefDynamicPointerPos" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefEpixEditor(String fileName)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefEpixEditorW(fileName) == 0) 
			{
				ApiErrorException("Cad.PrefEpixEditor" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefFloatingPromptBar(bool floating)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefFloatingPromptBar(floating) == 0) 
			{
				ApiErrorException("Cad.PrefFloatingPromptBar" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefGreeking(int greeking)
		{
			MCad.CadClearErrors();
			// greeking is an int passed straight to the native setter.
			if (MCad.CadPrefGreeking(greeking)  == 0) 
			{
				ApiErrorException("Cad.PrefGreeking" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefGuideStyle(GuideStyle pattern,int width,int colourIndex,int red,int green,int blue,int alpha)
		{
			MCad.CadClearErrors();
			// All seven values are forwarded in declaration order: pattern, width, colourIndex,
			// red, green, blue, alpha. Because the last six are ints, a misordered call still
			// compiles.
			if (MCad.CadPrefGuideStyle  ( pattern,  width,  colourIndex,  red,  green,  blue,  alpha)  == 0) 
			{
				ApiErrorException("Cad.PrefGuideStyle" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static unsafe void PrefGuides(int numberOfAngles, Vector[] angles)
		{
			// Only a lower bound is checked, so a longer angles array is accepted and only
			// numberOfAngles entries are announced to the native call. With numberOfAngles 0, an
			// empty array passes and is pinned as a null pointer.
			if ( angles.Length < numberOfAngles ) {
				ApiArraySizeError ( "Cad.PrefGuides", "angles" );
			};
			MCad.CadClearErrors();
			// The array is pinned only for the duration of the native call, and the pointer is not
			// kept afterward.
			fixed ( Vector *vectorPtr = angles ) {
				if ( MCad.CadPrefGuides ( numberOfAngles, vectorPtr ) == 0) {
					ApiErrorException("Cad.PrefGuides" );
				};	
			}
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefHitRadius ( HitRadius method, int normalHitRadius, int bHitGeneral, int bHitTextOnly )
		{
			MCad.CadClearErrors();
			// normalHitRadius, bHitGeneral and bHitTextOnly are ints, so any value, not only 0 or
			// 1, reaches the native side.
			if (MCad.CadPrefHitRadius ( method, normalHitRadius,  bHitGeneral,  bHitTextOnly ) == 0) 
			{
				ApiErrorException("Cad.PrefHitRadius" );
			};
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefImagesDir(String imgDir)
		{
			MCad.CadClearErrors();
			// imgDir is forwarded as given.
			if (MCad.CadPrefImagesDirW(imgDir) == 0) 
			{
				ApiErrorException("Cad.PrefImagesDir" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefJpegEditor(String fileName)
		{
			MCad.CadClearErrors();
			// fileName is forwarded, like the other editor setters for BMP/DIB, Epix and TIFF.
			if (MCad.CadPrefJpegEditorW (fileName) == 0) 
			{
				ApiErrorException("Cad.PrefJpegEditor" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefLayAssistApplic(NameAssist applic)
		{
			MCad.CadClearErrors();
			// applic is a NameAssist value, the same enum type that PrefObjAssistApplic and
			// PrefLayNamesUnique take.
			if (MCad.CadPrefLayAssistApplic(applic) == 0) 
			{
				ApiErrorException("Cad.PrefLayAssistApplic" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefLayAssistCfg(String fileName)
		{
			MCad.CadClearErrors();
			// fileName is forwarded without checking that the file exists.
			if (MCad.CadPrefLayAssistCfgW(fileName) == 0) 
			{
				ApiErrorException("Cad.PrefLayAssistCfg" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefLayNamesUnique(NameAssist setting)
		{
			MCad.CadClearErrors();
			// setting uses the NameAssist enum, like the assist application setters.
			if (MCad.CadPrefLayNamesUnique(setting) == 0) 
			{
				ApiErrorException("Cad.PrefLayNamesUnique" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefMeasureDialogues(bool dialogue)
		{
			MCad.CadClearErrors();
			// dialogue is a plain bool.
			if (MCad.CadPrefMeasureDialogues(dialogue) == 0) 
			{
				ApiErrorException("Cad.PrefMeasureDialogues" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefMenuCfg(String fileName)
		{
			MCad.CadClearErrors();
			// fileName is passed through to the native menu configuration call.
			if (MCad.CadPrefMenuCfgW(fileName) == 0) 
			{
				ApiErrorException("Cad.PrefMenuCfg" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefNudgeMoveBy(double move,double shiftMove)
		{
			MCad.CadClearErrors();
			// The first value is for the plain nudge and the second is for the shifted one. They
			// are passed in that order and not validated.
			if (MCad.CadPrefNudgeMoveBy(move, shiftMove) == 0) 
			{
				ApiErrorException("Cad.PrefNudgeMoveBy" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefNudgeMoveMode(NudgeParam mode)
		{
			MCad.CadClearErrors();
			// mode is forwarded as a NudgeParam value.
			if (MCad.CadPrefNudgeMoveMode(mode) == 0) 
			{
				ApiErrorException("Cad.PrefNudgeMoveMode" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefNudgeMovePercent(double move,double shiftMove)
		{
			MCad.CadClearErrors();
			// This uses the same two-value, plain-then-shifted order as PrefNudgeMoveBy, but goes
			// to its own native call.
			if (MCad.CadPrefNudgeMovePercent(move, shiftMove) == 0) 
			{
				ApiErrorException("Cad.PrefNudgeMovePercent" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefNudgeSwing(double ang, double shiftAng)
		{
			MCad.CadClearErrors();
			// ang and shiftAng follow the plain-then-shifted order.
			if (MCad.CadPrefNudgeSwing(ang, shiftAng) == 0) 
			{
				ApiErrorException("Cad.PrefNudgeSwing" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefNudgeZoom(double zoom, double shiftZoom)
		{
			MCad.CadClearErrors();
			// zoom and shiftZoom are forwarded in that order.
			if (MCad.CadPrefNudgeZoom(zoom, shiftZoom) == 0) 
			{
				ApiErrorException("Cad.PrefNudgeZoom" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefObjAssistApplic(NameAssist applic)
		{
			MCad.CadClearErrors();
			// This is the object counterpart of PrefLayAssistApplic and takes the same NameAssist
			// type.
			if (MCad.CadPrefObjAssistApplic(applic) == 0) 
			{
				ApiErrorException("Cad.PrefObjAssistApplic" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefObjAssistCfg(String fileName)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefObjAssistCfgW(fileName) == 0) 
			{
				ApiErrorException("Cad.PrefObjAssistCfg" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefOpenAs(bool openAsIcons)
		{
			MCad.CadClearErrors();
			// openAsIcons is forwarded as a bool.
			if (MCad.CadPrefOpenAs(openAsIcons) == 0) 
			{
				ApiErrorException("Cad.PrefOpenAs" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		[Obsolete()]
		public static void PrefPLOHatchSpacing(double spacing)
		{
			MCad.CadClearErrors();
			// This is marked Obsolete, and spacing is still passed through unchanged.
			if (MCad.CadPrefPLOHatchSpacing(spacing) == 0) 
			{
				ApiErrorException("Cad.PrefPLOHatchSpacing" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		[Obsolete()]
		public static void PrefPLOPens(int nPens)
		{
			MCad.CadClearErrors();
			// nPens is an int with no range applied here.
			if (MCad.CadPrefPLOPens(nPens) == 0) 
			{
				ApiErrorException("Cad.PrefPLOPens" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		[Obsolete()]
		public static void PrefPLOSize(double width, double height)
		{
			MCad.CadClearErrors();
			// width and height are passed in that order.
			if (MCad.CadPrefPLOSize(width, height) == 0) 
			{
				ApiErrorException("Cad.PrefPLOSize" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefProjectDefault(String directory)
		{
			MCad.CadClearErrors();
			// directory is sent as given.
			if (MCad.CadPrefProjectDefaultW(directory) == 0) 
			{
				ApiErrorException("Cad.PrefProjectDefault" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefRasterCache(int percentage)
		{
			MCad.CadClearErrors();
			// percentage is an int and is not limited to 0 through 100 on this side.
			if (MCad.CadPrefRasterCache(percentage) == 0) 
			{
				ApiErrorException("Cad.PrefRasterCache" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefRasterOpt1(bool useOpt)
		{
			MCad.CadClearErrors();
			// PrefRasterOpt1 and PrefRasterOpt2 differ only in their native entry and error tag.
			if (MCad.CadPrefRasterOpt1(useOpt) == 0) 
			{
				ApiErrorException("Cad.PrefRasterOpt1" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefRasterOpt2(bool useOpt)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefRasterOpt2(useOpt) == 0) 
			{
				ApiErrorException("Cad.PrefRasterOpt2" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefRemoveTemplate(String name)
		{
			MCad.CadClearErrors();
			// This takes the template name used with PrefAddTemplate. A name that matches nothing
			// is handled by the native call and shows up only as a zero return.
			if (MCad.CadPrefRemoveTemplateW(name) == 0) 
			{
				ApiErrorException("Cad.PrefRemoveTemplate" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefRenderConversion(RenderConversion conversion)
		{
			MCad.CadClearErrors();
			// conversion is forwarded as a RenderConversion value.
			if (MCad.CadPrefRenderConversion(conversion) == 0) 
			{
				ApiErrorException("Cad.PrefRenderConversion" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefRenderImageSize(RenderSize imgSize, bool fixAspect, int imgW, int imgH)
		{
			MCad.CadClearErrors();
			// imgSize, fixAspect, imgW and imgH are forwarded together in one call. imgW and imgH
			// are not checked for zero or negative values here.
			if (MCad.CadPrefRenderImageSize(imgSize, fixAspect, imgW, imgH) == 0) 
			{
				ApiErrorException("Cad.PrefRenderImageSize" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefRightBtn(RightButton rightBtn)
		{
			MCad.CadClearErrors();
			// rightBtn is an enum passed through unchanged.
			if (MCad.CadPrefRightBtn(rightBtn) == 0) 
			{
				ApiErrorException("Cad.PrefRightBtn" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefSelectCol(int colour)
		{
			MCad.CadClearErrors();
			// The int colour is passed untouched, as in PrefBackgroundCol.
			if (MCad.CadPrefSelectCol(colour) == 0) 
			{
				ApiErrorException("Cad.PrefSelectCol" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefSetName(SetNameType sn_type, SetNameFacet sn_value)  
		{
			MCad.CadClearErrors();
			// Both enum values are forwarded in one call, type first and then value.
			if (MCad.CadPrefSetName (sn_type, sn_value) == 0) 
			{
				ApiErrorException("Cad.PrefSetName" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefShowSnapErrors(bool show)
		{
			MCad.CadClearErrors();
			// show is forwarded as a bool.
			if (MCad.CadPrefShowSnapErrors(show) == 0) 
			{
				ApiErrorException("Cad.PrefShowSnapErrors" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefShowTextFormulas(bool show)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefShowTextFormulas(show) == 0) 
			{
				ApiErrorException("Cad.PrefShowTextFormulas" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefShowZeroInches(bool show)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefShowZeroInches (show) == 0) 
			{
				ApiErrorException("Cad.PrefShowZeroInches" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefSnapCycle(SnapCycle key)
		{
			MCad.CadClearErrors();
			// key is a SnapCycle value and is forwarded as is.
			if (MCad.CadPrefSnapCycle (key) == 0) 
			{
				ApiErrorException("Cad.PrefSnapCycle" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefSnapHiddenLine(bool respect)
		{
			MCad.CadClearErrors();
			// respect is forwarded as a bool.
			if (MCad.CadPrefSnapHiddenLine(respect) == 0) 
			{
				ApiErrorException("Cad.PrefSnapHiddenLine" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefSnapsAsWords(bool snapAsWord)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefSnapsAsWords(snapAsWord) == 0) 
			{
				ApiErrorException("Cad.PrefSnapsAsWords" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefStarAttrib(bool showStarAttrib)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefStarAttrib(showStarAttrib) == 0) 
			{
				ApiErrorException("Cad.PrefStarAttrib" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefTemplates(String directory)
		{
			MCad.CadClearErrors();
			// directory is forwarded with no existence check here.
			if (MCad.CadPrefTemplatesW(directory) == 0) 
			{
				ApiErrorException("Cad.PrefTemplates" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefTextDir(String txtDir)
		{
			MCad.CadClearErrors();
			// txtDir is forwarded as a string.
			if (MCad.CadPrefTextDirW(txtDir) == 0) 
			{
				ApiErrorException("Cad.PrefTextDir" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefTiffEditor(String fileName)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefTiffEditorW(fileName) == 0) 
			{
				ApiErrorException("Cad.PrefTiffEditor" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewC2D3D(bool setting)
		{
			MCad.CadClearErrors();
			// The boolean view control setters from here through PrefViewCZoomSel each call their
			// own native function and differ only in that function and the error tag.
			if (MCad.CadPrefViewC2D3D(setting) == 0) 
			{
				ApiErrorException("Cad.PrefViewC2D3D" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewC3dHoriz(bool setting)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefViewC3dHoriz(setting) == 0) 
			{
				ApiErrorException("Cad.PrefViewC3dHoriz" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewC3dVert(bool setting)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefViewC3dVert(setting) == 0) 
			{
				ApiErrorException("Cad.PrefViewC3dVert" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewCChgCentre(bool setting)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefViewCChgCentre(setting) == 0) 
			{
				ApiErrorException("Cad.PrefViewCChgCentre" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewCExpanded(bool setting)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefViewCExpanded(setting) == 0) 
			{
				ApiErrorException("Cad.PrefViewCExpanded" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewCNew(bool setting)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefViewCNew(setting) == 0) 
			{
				ApiErrorException("Cad.PrefViewCNew" );
			};	
		}
		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewControl(PrefViewControl buttonID, ButtonVis buttonVisib)
		{
			// The parameter type PrefViewControl is the same identifier as this method. In a type
			// position C# looks up only types, so it names the type and not the method.
			MCad.CadClearErrors();
			if (MCad.CadPrefViewControl(buttonID, buttonVisib) == 0) 
			{
				ApiErrorException("Cad.PrefViewControl" );
			};	
		}
	
		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewCOrient(ViewControlOrient setting)
		{
			MCad.CadClearErrors();
			// setting is a ViewControlOrient value, not a bool like its neighbours.
			if (MCad.CadPrefViewCOrient(setting) == 0) 
			{
				ApiErrorException("Cad.PrefViewCOrient" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewCPrevious(bool setting)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefViewCPrevious(setting) == 0) 
			{
				ApiErrorException("Cad.PrefViewCPrevious" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewCToBack(bool setting)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefViewCToBack(setting) == 0) 
			{
				ApiErrorException("Cad.PrefViewCToBack" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewCZoomBar(bool setting)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefViewCZoomBar(setting) == 0) 
			{
				ApiErrorException("Cad.PrefViewCZoomBar" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewCZoomExtents(bool setting)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefViewCZoomExtents(setting) == 0) 
			{
				ApiErrorException("Cad.PrefViewCZoomExtents" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewCZoomIn(bool setting)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefViewCZoomIn(setting) == 0) 
			{
				ApiErrorException("Cad.PrefViewCZoomIn" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewCZoomOut(bool setting)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefViewCZoomOut(setting) == 0) 
			{
				ApiErrorException("Cad.PrefViewCZoomOut" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewCZoomPopup(bool setting)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefViewCZoomPopup(setting) == 0) 
			{
				ApiErrorException("Cad.PrefViewCZoomPopup" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewCZoomRect(bool setting)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefViewCZoomRect(setting) == 0) 
			{
				ApiErrorException("Cad.PrefViewCZoomRect" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrefViewCZoomSel(bool setting)
		{
			MCad.CadClearErrors();
			if (MCad.CadPrefViewCZoomSel (setting) == 0) 
			{
				ApiErrorException("Cad.PrefViewCZoomSel" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrimitiveGet(int llink, int olink, int plink,  bool copy)
		{
			MCad.CadClearErrors();
			// The three link ints and the copy flag are forwarded in the order llink, olink,
			// plink, copy, with no check on this side.
			if (MCad.CadPrimitiveGet(llink, olink, plink , copy) == 0) 
			{
				ApiErrorException("Cad.PrimitiveGet" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		/// <returns>true on non-exceptional return.</returns>
		public static bool PrimNext()
		{
			MCad.CadClearErrors();
			// The raw int is kept so that it can be both checked for zero and returned as a bool.
			int result = MCad.CadPrimNext();
			// A zero result goes to ApiErrorExceptionIfAny and not to ApiErrorException. When that
			// call returns, the method still returns false, so a zero can reach the caller as an
			// ordinary result.
			if ( result == 0 ) 
			{
				ApiErrorExceptionIfAny("Cad.PrimNext");
			};	
			// Any nonzero native value maps to true, not only 1.
			return ( result != 0 );
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		/// <returns>true on non-exceptional return.</returns>
		public static bool PrimScan(String scanEH)
		{
			MCad.CadClearErrors();
			// scanEH is forwarded as given, with the same zero-result handling as PrimNext.
			int result = MCad.CadPrimScanW(scanEH);
			if ( result == 0 ) 
			{
				ApiErrorExceptionIfAny("Cad.PrimScan");
			};	
			return ( result != 0 );
		}
		
		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		/// <returns>true on non-exceptional return.</returns>
		public static  bool PrimScanArea(String scanEH, double left,double top,double right,double bottom)
		{
			MCad.CadClearErrors();
			// left, top, right and bottom are forwarded in that order without being reordered. A
			// box given with left greater than right reaches the native call unchanged.
			int result = MCad.CadPrimScanAreaW(scanEH, left, top, right, bottom);
			if ( result == 0 ) 
			{
				ApiErrorExceptionIfAny("Cad.PrimScanArea");
			};	
			return ( result != 0 );
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		/// <returns>true on non-exceptional return.</returns>
		public static bool PrimScanPoly(ScanPoly scan, String scanEH)
		{
			MCad.CadClearErrors();
			// scan selects how the polygon scan works, and scanEH is forwarded alongside it.
			int result = MCad.CadPrimScanPolyW(scan, scanEH);
			if ( result == 0 ) 
			{
				ApiErrorExceptionIfAny("Cad.PrimScanPoly");
			};	
			return ( result != 0 );
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		/// <returns>true on non-exceptional return.</returns>
		public static bool PrimScanPrimPoly(ScanPoly scan, String scanEH, int llink, int olink, int plink)
		{
			MCad.CadClearErrors();
			// This combines the ScanPoly mode with the llink, olink and plink values, which are
			// passed through in that order.
			int result = MCad.CadPrimScanPrimPolyW(scan, scanEH, llink, olink, plink);
			if ( result == 0 ) 
			{
				ApiErrorExceptionIfAny("Cad.PrimScanPrimPoly");
			};	
			return ( result != 0 );
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		/// <returns>true on non-exceptional return.</returns>
		public static bool PrimScanVolume(Snap typeCode, Vector pt1, Vector pt2)
		{
			MCad.CadClearErrors();
			// pt1 and pt2 are value parameters of a struct type, so the ref arguments point at
			// this method's own copies. Any change the native call makes through them is not seen
			// by the caller.
			int result = MCad.CadPrimScanVolume(typeCode, ref pt1, ref pt2);
			if ( result == 0 ) 
			{
				ApiErrorExceptionIfAny("Cad.PrimScanVolume");
			};	
			return ( result != 0 );
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrincipalWndName(String windowName)
		{
			MCad.CadClearErrors();
			// windowName is forwarded as given.
			if (MCad.CadPrincipalWndNameW(windowName) == 0) 
			{
				ApiErrorException("Cad.PrincipalWndName" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static String Print(String formatOptions )
		{
			MCad.CadClearErrors();
			// The buffer is sized once at LONG_BUFSIZE. Unlike Pref, there is no length check or
			// retry, so a single call decides the returned text.
			System.Text.StringBuilder result_sb = new System.Text.StringBuilder ( LONG_BUFSIZE );
			// CadPrintWF is called without the MCad prefix, unlike the other native calls in this
			// class.
			if ( CadPrintWF ( formatOptions, result_sb, result_sb.Capacity) == 0 ) 
			{
				ApiErrorException("Cad.Print" );
			};

			// The returned string is whatever the buffer holds after the call.
			return result_sb.ToString();
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void PrinterSetup ( String printOption, String value )
		{
			MCad.CadClearErrors();
			// printOption and value are sent together as one pair in a single native call.
			if (MCad.CadPrinterSetupW(printOption, value) == 0) 
			{
				ApiErrorException("Cad.PrinterSetup" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void Prompt(String promptStr)
		{
			MCad.CadClearErrors();
			// promptStr is forwarded unchanged.
			if (MCad.CadPromptW(promptStr) == 0) 
			{
				ApiErrorException("Cad.Prompt" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void QuadFaces()
		{
			MCad.CadClearErrors();
			// This takes no arguments, so the only outcome is success or a reported failure.
			// RecallView, Redo, RefreshInstances, RegenText and RemoveHoles work the same way.
			if (MCad.CadQuadFaces() == 0) 
			{
				ApiErrorException("Cad.QuadFaces" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void RecallProfile(String fileName )
		{
			MCad.CadClearErrors();
			// fileName is passed straight through to the native call.
			if (MCad.CadRecallProfileW(fileName)  == 0) 
			{
				ApiErrorException("Cad.RecallProfile" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void RecallView() 
		{
			MCad.CadClearErrors();
			if (MCad.CadRecallView() == 0) 
			{
				ApiErrorException("Cad.RecallView" );
			};	
		}
		
		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void Redo()
		{
			MCad.CadClearErrors();
			if (MCad.CadRedo() == 0) 
			{
				ApiErrorException("Cad.Redo" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void RefreshInstances() 
		{
			MCad.CadClearErrors();
			if (MCad.CadRefreshInstances() == 0) 
			{
				ApiErrorException("Cad.RefreshInstances" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void RegenText() 
		{
			MCad.CadClearErrors();
			if (MCad.CadRegenText() == 0) 
			{
				ApiErrorException("Cad.RegenText" );
			};	
		}
		
		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void RemoveHoles() 
		{
			MCad.CadClearErrors();
			if (MCad.CadRemoveHoles() == 0) 
			{
				ApiErrorException("Cad.RemoveHoles" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void RemoveMenuCommand(String menuName) 
		{
			MCad.CadClearErrors();
			// menuName is forwarded as given. A name that matches nothing is handled by the native
			// call.
			if (MCad.CadRemoveMenuCommandW(menuName) == 0) 
			{
				ApiErrorException("Cad.RemoveMenuCommand" );
			};	
		}

		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void RenderFileSize(int imageWidth, int imageHeight)
		{
			MCad.CadClearErrors();
			// imageWidth and imageHeight are forwarded in that order, with no zero or negative
			// check here.
			if (MCad.CadRenderFileSize(imageWidth, imageHeight) == 0) 
			{
				ApiErrorException("Cad.RenderFileSize" );
			};	
		}
	
		/// <include file='Cad.xml' path='doc/apiExceptions/*' />
		public static void RenderOrientation(RenderOrient orient) 
		{
			MCad.CadClearErrors();
			// orient is a RenderOrient value forwarded unchanged.
			if (MCad.CadRenderOrientation(orient) == 0) 
			{
				ApiErrorException("Cad.RenderOrientation" );
			};	
		}
		
	}
}
