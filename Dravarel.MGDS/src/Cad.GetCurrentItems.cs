using System;
using System.Text;
using System.Runtime.InteropServices;

namespace Dravarel.MGDS
{
	/// <summary>
	/// Contains miscellaneous and valuable information about MGDS without being specific to a particular 
	/// MGDS Object type such as Phase or Primitive, and which may be accessed regardless of application mode.
	/// </summary>
	unsafe public partial class Cad
	{
		#region Frequently Used

		/// <summary>
		/// Get the Local Axes and Orientation of the object
		/// </summary>
		public static void GetCurObjAxes(out Cad.Vector orient)
		{
			// Clearing first makes sure an error raised on a 0 return comes from this call and not
			// an earlier one.
			MCad.CadClearErrors();
			// A return value of 0 means failure for all the out-parameter getters in this class.
			if (MCad.CadGetCurObjAxes(out orient) == 0) {
				ApiErrorException("Cad.GetCurObjAxes");
			}
		}

		/// <summary>
		/// Get the hook point of the current object
		/// </summary>
		public static void GetCurObjHook(out Cad.Vector hook)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurObjHook(out hook) == 0) {
				ApiErrorException("Cad.GetCurObjHook");
			}
		}

		/// <summary>
		/// Gets a string containing the name of the current object
		/// </summary>
		public static void GetCurObjName(out string objName)
		{
			StringBuilder sb = new StringBuilder(OBJECT_NAME_BUFSIZE);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				// Errors are cleared on every pass, including retries. Any error then raised
				// belongs to this call and not to an earlier one.
				MCad.CadClearErrors();
				if (MCad.CadGetCurObjNameWF(sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetCurObjName");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					// Doubling always grows the buffer, so the same call never repeats with the
					// same size: 256, 512, 1024 and so on. The loop ends only when the answer
					// leaves at least two slots unused.
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			// The string is taken only after the loop ends, so it is never a cut-off result.
			objName = sb.ToString();
		}

		/// <summary>
		/// Gets a string containing the type name of the current object
		/// </summary>
		public static void GetCurObjType(out string objType)
		{
			// Type names are short, so the first attempt starts at 128 characters.
			StringBuilder sb = new StringBuilder(128);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetCurObjTypeWF(sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetCurObjType");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while( bufferSuccess == false );

			objType = sb.ToString();
		}

		/// <summary>
		/// Gets a string containing the light of the current object
		/// </summary>
		public static void GetCurObjLight(out string light)
		{
			StringBuilder sb = new StringBuilder(256);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetCurObjLightWF(sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetCurObjLight");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if(sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false; 
				}
			} while (bufferSuccess == false);

			light = sb.ToString();
		}

		/// <summary>
		/// Get the 'database link'/key of the current object - Key for use with Phase.UsesKeys
		/// </summary>
		public static int GetCurObjLink()
		{
			MCad.CadClearErrors();
			int wrk = MCad.CadGetCurObjLink();
			if (wrk == -1) {
				// -1 is also a valid link value, so it raises an exception only if the application
				// has recorded an error. Other getters treat -1 as failure outright.
				ApiErrorExceptionIfAny("Cad.GetCurObjLink");
			}
			return wrk;
		}

		/// <summary>
		/// Get the extent of the current object
		/// </summary>
		public static void GetCurObjExtent(out double xlo, out double ylo, out double xhi, out double yhi)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurObjExtent(out xlo, out ylo, out xhi, out yhi) == 0) {
				ApiErrorException("Cad.GetCurObjExtent");
			}
		}

		/// <summary>
		/// Get the surface area of the current object
		/// </summary>
		/// <param name="objArea">Surface area of the current object (mm^2)</param>
		public static void GetCurObjSurfArea(out double objArea)
		{
			// The result is in square millimetres, according to the parameter note.
			MCad.CadClearErrors();
			if (MCad.CadGetCurObjSurfArea(out objArea) == 0) {
				ApiErrorException("Cad.GetCurObjSurfArea");
			}
		}

		#endregion


		/// <summary>
		/// Get the area of the current object which can be in the xy or xz plane
		/// </summary>
		public static void GetCurObjArea(out double area)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurObjArea(out area) == 0) {
				ApiErrorException("Cad.GetCurObjArea");
			}
		}

		/// <summary>
		/// Get the boundary length of the current object
		/// </summary>
		public static void GetCurObjLen(out double objLen)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurObjLen(out objLen) == 0) {
				ApiErrorException("Cad.GetCurObjLen");
			}
		}

		/// <summary>
		/// Get the object scale of the current object
		/// </summary>
		public static void GetCurObjScale(out double objScale)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurObjScale(out objScale) == 0) {
				ApiErrorException("Cad.GetCurObjScale");
			}
		}

		/// <summary>
		/// Get the volume of the current object
		/// </summary>
		public static void GetCurObjVolume(out double objVolume)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurObjVolume(out objVolume) == 0) {
				ApiErrorException("Cad.GetCurObjVolume");
			}
		}

		/// <summary>
		/// Gets a string containing the status of the current phase or supphase in a format determined by options passed.
		/// </summary>
		/// <param name="phaseDetail">
		/// <para>Return detail as follows:</para>
		/// <para>E - 'Exists'</para>
		/// <para>H - 'Hidden'</para>
		/// <para>V - 'Visible'</para>
		/// <para>I - 'Ignored'</para>
		/// <para>M - 'Modifiable'</para>
		/// <para>EHVMI - A string containing flags for the phase status masks which are to be formatted, using any combinations of the above. Must be uppercase.</para>
		/// <para>L – Labelled: Processes Primitives with definite labels (Default).</para>
		/// <para>A – All: Processes all existing Primitives including those with no label.</para>
		/// </param>
		/// <param name="value">A string containing the status of the current phase or supphase in a format determined by options passed</param>
		/// <remarks>
		/// See "Object Phase Status" and "Note 1" from the Reference manual. 
		/// Shows the current phase or supphase attribute.
		/// D Head entry for Sup-phase association. 
		/// <para>Supphase heading displays inherited flags in lower case and 'own' flags in upper case</para>
		/// <para>Supphase heading adds 'w' when associated object is wrapped.</para>
		/// <para>If the optional arguments are omitted then the phase status is displayed 'EHVIMD' and L.</para>
		/// </remarks>
		public static void GetCurPhase(string phaseDetail, out string value)
		{
			// Phase status text can be long, especially with supphase headings, so the first
			// attempt starts at 1024 characters to avoid retries.
			StringBuilder sb = new StringBuilder(1024);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				// phaseDetail is passed as given. Its flag letters must be uppercase for the
				// status masks to apply.
				if (MCad.CadGetCurPhaseWF(phaseDetail, sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetCurPhase");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			value = sb.ToString();
		}

		/// <summary>
		/// Gets the phase colour index
		/// </summary>
		public static int GetCurPhaseColour()
		{
			MCad.CadClearErrors();
			// -1 is the failure value, so it can never be returned as a colour index.
			int phaseColour = MCad.CadGetCurPhaseColour();
			if (phaseColour == -1) {
				ApiErrorException("Cad.GetCurPhaseColour");
			}
			return phaseColour;
		}

		/// <summary>
		/// Gets a string containing the current phase CStyle name
		/// </summary>
		public static void GetCurPhaseCStyle(out string cstyleName)
		{
			StringBuilder sb = new StringBuilder(STYLE_NAME_BUFSIZE);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetCurPhaseCStyleWF(sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetCurPhaseCStyle");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			cstyleName = sb.ToString();
		}

		/// <summary>
		/// Gets a string containing the atribute inclusion list.
		/// </summary>
		public static void GetCurPhaseInc(out string incList)
		{
			StringBuilder sb = new StringBuilder(1024);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetCurPhaseIncWF(sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetCurPhaseInc");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			incList = sb.ToString();
		}

		/// <summary>
		/// Get label of current phase
		/// </summary>
		public static void GetCurPhaseLabel(out string phaseLabel)
		{
			StringBuilder sb = new StringBuilder(MAX_LABEL_LENGTH);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetCurPhaseLabelWF(sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetCurPhaseLabel");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if(sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false; 
				}
			} while (bufferSuccess == false);

			phaseLabel = sb.ToString();
		}

		/// <summary>
		/// Gets current phase link
		/// </summary>
		public static int GetCurPhaseLink()
		{
			MCad.CadClearErrors();
			int wrk = MCad.CadGetCurPhaseLink();
			if (wrk == -1) {
				ApiErrorException("Cad.GetCurPhaseLink");
			}
			return wrk;
		}

		/// <summary>
		/// Gets a string containing the linestyle name of the current phase
		/// </summary>
		public static void GetCurPhaseLStyle(out string lstyleName)
		{
			StringBuilder sb = new StringBuilder(STYLE_NAME_BUFSIZE);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetCurPhaseLStyleWF(sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetCurPhaseLStyle");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			lstyleName = sb.ToString();
		}

		/// <summary>
		/// Gets a string containing the phase name
		/// </summary>
		public static void GetCurPhaseName(out string phaseName)
		{
			StringBuilder sb = new StringBuilder(256);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetCurPhaseNameWF(sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetCurPhaseName");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			phaseName = sb.ToString();
		}

		/// <summary>
		/// Gets number of current phase
		/// </summary>
		public static int GetCurPhaseNum()
		{
			MCad.CadClearErrors();
			// -1 is the failure value. 0 is passed back as a phase number.
			int wrk = MCad.CadGetCurPhaseNum();
			if (wrk == -1) {
				ApiErrorException("Cad.GetCurPhaseNum");
			}
			return wrk;
		}

		/// <summary>
		/// Gets the phase colour/pen number
		/// </summary>
		[Obsolete]
		public static int GetCurPhasePen()
		{
			MCad.CadClearErrors();
			// The failure value is the same as for the colour index, -1.
			int wrk = MCad.CadGetCurPhasePen();
			if (wrk == -1) {
				ApiErrorException("Cad.GetCurPhasePen");
			}
			return wrk;
		}

		/// <summary>
		/// Gets the status of the current phase
		/// </summary>
		public static PhStat GetCurPhaseStatus()
		{
			MCad.CadClearErrors();
			int wrk = MCad.CadGetCurPhaseStatus();
			// For this call, 0 is the failure value, not -1. A status of 0 therefore never reaches
			// the caller as a PhStat.
			if (wrk == 0) {
				ApiErrorException("Cad.GetCurPhaseStatus");
			}
			return (PhStat)wrk;
		}

		/// <summary>
		/// Gets the bounding box of the current primitive
		/// </summary>
		public static void GetCurPri3DExtent(out Cad.Vector pt1, out Cad.Vector pt2)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurPri3DExtent(out pt1, out pt2) == 0) {
				ApiErrorException("Cad.GetCurPri3DExtent");
			}
		}

		/// <summary>
		/// Gets the area of the current primitive
		/// </summary>
		public static void GetCurPriArea(out double area)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurPriArea(out area) == 0) {
				ApiErrorException("Cad.GetCurPriArea");
			}
		}

		/// <summary>
		/// Gets the infomation for the given bulge
		/// </summary>
		public static void GetCurPriBulge(int i, out Cad.Vector axis, out double bulge)
		{
			MCad.CadClearErrors();
			// The bulge index i is passed through without a check. The application reports an
			// index that is out of range.
			if (MCad.CadGetCurPriBulge(i, out axis, out bulge) == 0) {
				ApiErrorException("Cad.GetCurPriBulge");
			}
		}

		/// <summary>
		/// Gets the current primitive colour in a variety of formats
		/// </summary>
		public static void GetCurPriColour(out int index, out int red, out int green, out int blue, out int alpha)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurPriColour(out index, out red, out green, out blue, out alpha) == 0) {
				ApiErrorException("Cad.GetCurPriColour");
			}
		}

		/// <summary>
		/// Gets the current primitive's expanded text string
		/// </summary>
		public static void GetCurPriExpandedText(out string expText)
		{
			// Expanded text can exceed the raw text, so the buffer starts larger than the name
			// buffers.
			StringBuilder sb = new StringBuilder(1024);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetCurPriExpandedTextWF(sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetCurPriExpandedText");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			expText = sb.ToString();
		}

		/// <summary>
		/// Gets the current primitive's text in the specified format
		/// </summary>
		public static void GetCurPriFormattedText(out string priText, string options)
		{
			StringBuilder sb = new StringBuilder(1024);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				// The options string comes after the buffer and its capacity here, unlike
				// GetCurPhase, where it comes first.
				if (MCad.CadGetCurPriFormattedTextWF(sb, sb.Capacity, options) == 0) {
					ApiErrorException("Cad.GetCurPriFormattedText");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			priText = sb.ToString();
		}

		/// <summary>
		/// Gets the length of the current primitive
		/// </summary>
		public static void GetCurPriLen(out double priLen)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurPriLen(out priLen) == 0) {
				ApiErrorException("Cad.GetCurPriLen");
			}
		}

		/// <summary>
		/// Gets the linestyle of the current primitive
		/// </summary>
		public static void GetCurPriLinestyle(out string style)
		{
			StringBuilder sb = new StringBuilder(STYLE_NAME_BUFSIZE);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetCurPriLinestyleWF(sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetCurPriLinestyle");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			style = sb.ToString();
		}

		/// <summary>
		/// Gets the key of the current primitive
		/// </summary>
		public static int GetCurPriLink()
		{
			MCad.CadClearErrors();
			int wrk = MCad.CadGetCurPriLink();
			if (wrk == -1) {
				// As with the object link, -1 can be a real key, so an exception follows only when
				// an error was actually recorded.
				ApiErrorExceptionIfAny("Cad.GetCurPriLink");
			}
			return wrk;
		}

		/// <summary>
		/// Gets the number of polygon points in the current primitive
		/// </summary>
		public static int GetCurPriNP()
		{
			MCad.CadClearErrors();
			// 0 is a valid point count. Only -1 is treated as an error.
			int wrk = MCad.CadGetCurPriNP();
			if (wrk == -1) {
				ApiErrorException("Cad.GetCurPriNP");
			}
			return wrk;
		}

		/// <summary>
		/// Gets the phases referenced by the current primitive, or its parent if the primitive is a face
		/// </summary>
		public static int GetCurPriPhases(string statusEHVI, int maxPhases, int[] phaseArray)
		{
			// Rule: Prefer to use one 'array' type of parameter when simple to perform a size check re-using containing objects parameters 
			//		( maxPhases ) where appropriate ( noting in script MGDS would however otherwise continue to be unknowing of the actaul array size) 
			if (phaseArray.Length < maxPhases) {
				ApiArraySizeError("Cad.GetCurPriPhases", "phaseArray");
			}

			MCad.CadClearErrors();
			int wrk;
			// Pinning stops the garbage collector from moving the array while the application
			// writes phase numbers into it through the pointer.
			fixed (int* ptrarg1 = phaseArray) {
				wrk = MCad.CadGetCurPriPhasesW(statusEHVI, maxPhases, ptrarg1);
			}
			if (wrk == -1) {
				ApiErrorException("Cad.GetCurPriPhases");
			}
			// The return value is the count the application reports, which may be smaller than
			// maxPhases. Entries past that count keep whatever the array held before.
			return wrk;
		}

		/// <summary>
		/// Gets a point from the current primitive
		/// </summary>
		public static void GetCurPriPt(int i, out Cad.Vector vec)
		{
			MCad.CadClearErrors();
			// The point index i is not checked here. A failure from the application becomes an
			// exception.
			if (MCad.CadGetCurPriPt(i, out vec) == 0) {
				ApiErrorException("Cad.GetCurPriPt");
			}
		}

		/// <summary>
		/// Gets vertices from the current primitive
		/// </summary>
		public static void GetCurPriPts(int nPoints, Cad.Vector[] pointArray)
		{
			// Rule: Prefer to use one 'array' type of parameter when simple to perform a size check re-using containing objects parameters 
			//		( nPoints ) where appropriate ( noting in script MGDS would however otherwise continue to be unknowing of the actaul array size) 
			if (pointArray.Length < nPoints) {
				ApiArraySizeError("Cad.GetCurPriPts", "pointArray");
			}

			MCad.CadClearErrors();
			int wrk;
			// The array is pinned only for the duration of the call. The pointer must not be kept
			// or used after this block.
			fixed (Cad.Vector* ptrarg0 = pointArray) {
				wrk = MCad.CadGetCurPriPts(nPoints, ptrarg0);
			}
			if (wrk == 0) {
				ApiErrorException("Cad.GetCurPriPts");
			}
		}

		/// <summary>
		/// Gets the wrap smoothing of the current primitive
		/// </summary>
		public static void GetCurPriSmooth(out double smooth)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurPriSmooth(out smooth) == 0) {
				ApiErrorException("Cad.GetCurPriSmooth");
			}
		}

		/// <summary>
		/// Gets the text style of the current primitive
		/// </summary>
		public static void GetCurPriStyle(out string style)
		{
			StringBuilder sb = new StringBuilder(STYLE_NAME_BUFSIZE);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetCurPriStyleWF(sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetCurPriStyle");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			style = sb.ToString();
		}

		/// <summary>
		/// Gets the surface area of the current primitive
		/// </summary>
		public static void GetCurPriSurfArea(out double priArea)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurPriSurfArea(out priArea) == 0) {
				ApiErrorException("Cad.GetCurPriSurfArea");
			}
		}

		/// <summary>
		/// Gets the current primitive's text
		/// </summary>
		public static void GetCurPriText(out string priText)
		{
			StringBuilder sb = new StringBuilder(1024);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetCurPriTextWF(sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetCurPriText");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			priText = sb.ToString();
		}

		/// <summary>
		/// Gets the current primitive text axes
		/// </summary>
		public static void GetCurPriTextAxes(out Cad.Axes axes, out double yFactor)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurPriTextAxes(out axes, out yFactor) == 0) {
				ApiErrorException("Cad.GetCurPriTextAxes");
			}
		}

		/// <summary>
		/// Gets the setting a string property of the current primitive's text
		/// </summary>
		public static void GetCurPriTextProperty(string setting, out string value)
		{
			// setting names the property to read. The value comes back as text whatever its
			// underlying type.
			StringBuilder sb = new StringBuilder(1024);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetCurPriTextPropertyWF(setting, sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetCurPriTextProperty");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			value = sb.ToString();
		}

		/// <summary>
		/// Gets current primitive type as a string
		/// </summary>
		public static void GetCurPriType(out string priType)
		{
			StringBuilder sb = new StringBuilder(128);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetCurPriTypeWF(sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetCurPriType");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			priType = sb.ToString();
		}

		/// <summary>
		/// Gets volume of current primitive
		/// </summary>
		public static void GetCurPriVolume(out double priVolume)
		{
			MCad.CadClearErrors();
			if( MCad.CadGetCurPriVolume(out priVolume) == 0 ) {
				ApiErrorException("Cad.GetCurPriVolume");
			}
		}

		/// <summary>
		/// Gets the feathering across a wrap
		/// </summary>
		public static void GetCurPriWrap(out double wrap)
		{
			MCad.CadClearErrors();
			if( MCad.CadGetCurPriWrap(out wrap) == 0 ) {
				ApiErrorException("Cad.GetCurPriWrap");
			}
		}

		/// <summary>
		/// Gets the current project label
		/// </summary>
		public static void GetCurPrjLabel(out string prjLabel)
		{
			StringBuilder sb = new StringBuilder(MAX_LABEL_LENGTH);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetCurPrjLabelWF(sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetCurPrjLabel");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			prjLabel = sb.ToString();
		}

		/// <summary>
		/// Gets whether the current projection is render style BW
		/// </summary>
		public static bool GetCurProjectionBlackAndWhite()
		{
			MCad.CadClearErrors();
			int wrk = MCad.CadGetCurProjectionBlackAndWhite();
			if (wrk == -1) {
				ApiErrorException("Cad.GetCurProjectionBlackAndWhite");
			}
			// -1 is reserved for failure. Any other nonzero value counts as true.
			return wrk != 0;
		}

		/// <summary>
		/// Gets the current projection detail setting
		/// </summary>
		public static Detail GetCurProjectionDetail()
		{
			MCad.CadClearErrors();
			int wrk = MCad.CadGetCurProjectionDetail();
			if (wrk == -1) {
				ApiErrorException("Cad.GetCurProjectionDetail");
			}
			// The raw value is cast without a range check. A value the enum does not name passes
			// through unchanged.
			return (Detail)wrk;
		}

		/// <summary>
		/// <para>Gets the current projection is in expanded mode or not</para>
		/// </summary>
		public static bool GetCurProjectionExpandView()
		{
			MCad.CadClearErrors();
			int wrk = MCad.CadGetCurProjectionExpandView();
			if (wrk == -1) {
				ApiErrorException("Cad.GetCurProjectionExpandView");
			}
			return wrk != 0;
		}

		/// <summary>
		/// Gets the extent of the current projection
		/// </summary>
		public static void GetCurProjectionExtent(out Cad.Vector lo, out Cad.Vector hi)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurProjectionExtent(out lo, out hi) == 0) {
				ApiErrorException("Cad.GetCurProjectionExtent");
			}
		}

		/// <summary>
		/// Gets the graffiti setting of the current projection
		/// </summary>
		public static ShowGraffiti GetCurProjectionGraffiti()
		{
			MCad.CadClearErrors();
			int wrk = MCad.CadGetCurProjectionGraffiti();
			if (wrk == -1) {
				ApiErrorException("Cad.GetCurProjectionGraffiti");
			}
			return (ShowGraffiti)wrk;
		}

		/// <summary>
		/// Gets the current projection line of sight
		/// </summary>
		public static void GetCurProjectionLOS(out Cad.Vector eye, out Cad.Vector look)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurProjectionLOS(out eye, out look) == 0) {
				ApiErrorException("Cad.GetCurProjectionLOS");
			}
		}

		/// <summary>
		/// Gets the current projection perspective angle
		/// </summary>
		public static void GetCurProjectionPerspAngle(out double angle)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurProjectionPerspAngle(out angle) == 0) {
				ApiErrorException("Cad.GetCurProjectionPerspAngle");
			}
		}

		/// <summary>
		/// Gets the render style of the current projection
		/// </summary>
		public static HideMode GetCurProjectionRenderStyle()
		{
			MCad.CadClearErrors();
			int wrk = MCad.CadGetCurProjectionRenderStyle();
			if (wrk == -1) {
				ApiErrorException("Cad.GetCurProjectionRenderStyle");
			}
			return (HideMode)wrk;
		}

		/// <summary>
		/// Gets the current projection rotation
		/// </summary>
		public static void GetCurProjectionRotation(out double rotation, out double roll)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurProjectionRotation(out rotation, out roll) == 0) {
				ApiErrorException("Cad.GetCurProjectionRotation");
			}
		}

		/// <summary>
		/// Gets the section cube, in the form of a centre and half-projections of the bounding volume onto 
		/// each of the cartesian axes, of the current projection
		/// </summary>
		public static void GetCurProjectionSectionCube(out Cad.Vector centre, out Cad.Vector halfX, out Cad.Vector halfY, out Cad.Vector halfZ)
		{
			MCad.CadClearErrors();
			// Each half vector is the cube's half-extent along one axis, measured from centre.
			if (MCad.CadGetCurProjectionSectionCube(out centre, out halfX, out halfY, out halfZ) == 0) {
				ApiErrorException("Cad.GetCurProjectionSectionCube");
			}
		}

		/// <summary>
		/// Gets the current projection section plane
		/// </summary>
		public static void GetCurProjectionSectionPlane(int iPlane, out Cad.Vector pointInPlane, out Cad.Vector normal)
		{
			MCad.CadClearErrors();
			// iPlane should lie within the count given by GetCurProjectionSectionType.
			// Out-of-range indices are left for the application to reject.
			if (MCad.CadGetCurProjectionSectionPlane(iPlane, out pointInPlane, out normal) == 0) {
				ApiErrorException("Cad.GetCurProjectionSectionPlane");
			}
		}

		/// <summary>
		/// Gets the current projection section style
		/// </summary>
		public static void GetCurProjectionSectionStyle(out bool closeCutFaces, out string cutFaceMatstyle, out string cutFaceLinestyle)
		{
			StringBuilder sb = new StringBuilder(256);
			StringBuilder sb1 = new StringBuilder(256);

			bool success;
			do {
				success = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				// closeCutFaces is set on every pass. Only the value from the final, fitting call
				// is kept.
				if (MCad.CadGetCurProjectionSectionStyleWF(out closeCutFaces, sb, sb.Capacity, sb1, sb1.Capacity) == 0) {
					ApiErrorException("Cad.GetCurProjectionSectionStyle");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					success = false;
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb1.Length >= sb1.Capacity - 1) {
					sb1.Capacity = sb1.Capacity + sb1.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					success = false;
				}
			} while (success == false);

			// Both strings are read after the final pass, when both buffers fitted.
			cutFaceMatstyle = sb.ToString();
			cutFaceLinestyle = sb1.ToString();
		}

		/// <summary>
		/// Gets the connection string of the named link.
		/// </summary>
		public static void GetDatabaseLink(string nameOfLink, out string connection)
		{
			// Connection strings can be long, so the first attempt allows 1024 characters.
			StringBuilder sb = new StringBuilder(1024);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetDatabaseLinkWF(nameOfLink, sb, sb.Capacity) == 0) {
					ApiErrorException( "Cad.GetDatabaseLink" );
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so.
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			connection = sb.ToString();
		}

		/// <summary>
		/// Gets the type of the current projection's section
		/// </summary>
		public static SectionType GetCurProjectionSectionType(out int numPlanes)
		{
			MCad.CadClearErrors();
			// numPlanes is set alongside the type. It gives the range of plane indices that
			// GetCurProjectionSectionPlane accepts.
			int wrk = MCad.CadGetCurProjectionSectionType(out numPlanes);
			if (wrk == -1) {
				ApiErrorException("Cad.GetCurProjectionSectionType");
			}
			return (SectionType)wrk;
		}

		/// <summary>
		/// Gets the standard projection direction of the current projection
		/// </summary>
		public static ProjDirn GetCurProjectionStandardDirection()
		{
			MCad.CadClearErrors();
			int wrk = MCad.CadGetCurProjectionStandardDirection();
			if (wrk == -1) {
				ApiErrorException("Cad.GetCurProjectionStandardDirection");
			}
			return (ProjDirn)wrk;
		}

		/// <summary>
		/// Gets the current projection type
		/// </summary>
		public static Proj GetCurProjectionType()
			{
			MCad.CadClearErrors();
			int wrk = MCad.CadGetCurProjectionType();
			if (wrk == -1) {
				ApiErrorException("Cad.GetCurProjectionType");
			}
			return (Proj)wrk;
			}

		/// <summary>
		/// Gets the zoom extent of the current projection
		/// </summary>
		public static void GetCurProjectionZoomExtent(out double xlo, out double ylo, out double xhi, out double yhi)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetCurProjectionZoomExtent(out xlo, out ylo, out xhi, out yhi) == 0) {
				ApiErrorException("Cad.GetCurProjectionZoomExtent");
			}
		}

		/// <summary>
		/// Gets the path and name of the entity map
		/// </summary>
		[Obsolete]
		public static void GetEntityMapName(out string filename)
		{
			// The starting size is the platform path limit. Longer paths are still returned in
			// full, because the loop doubles the capacity as needed.
			StringBuilder sb = new StringBuilder(WIN_MAX_PATH);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetEntityMapNameWF(sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetEntityMapName");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			filename = sb.ToString();
		}

		/// <summary>
		/// Gets the origin of the Cad extent
		/// </summary>
		/// <param name="org">The Cad extent origin</param>
		public static void GetExtentOrigin(out Cad.Vector org)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetExtentOrigin(out org) == 0) {
				ApiErrorException("Cad.GetExtentOrigin");
			}
		}

		/// <summary>
		/// Gets the size of the Cad extent
		/// </summary>
		/// <param name="extSize">the size of the Cad extent</param>
		public static void GetExtentSize(out double extSize)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetExtentSize(out extSize) == 0) {
				ApiErrorException("Cad.GetExtentSize");
			}
		}


		/// <summary>
		/// Gets the number of vertices in the current face loop
		/// </summary>
		public static int GetFaceLoopNP()
		{
			MCad.CadClearErrors();
			// The vertex count returned here is the size to pass to GetFaceLoopPts or
			// GetFaceLoopVertices.
			int wrk = MCad.CadGetFaceLoopNP();
			if (wrk == -1) {
				ApiErrorException("Cad.GetFaceLoopNP");
			}
			return wrk;
		}

		/// <summary>
		/// Gets vertices from the current loop
		/// </summary>
		public static void GetFaceLoopPts(int nPoints, Cad.Vector[] pointArray)
		{
			// Rule: Prefer to use one 'array' type of parameter when simple to perform a size check re-using containing objects parameters 
			//		( nPoints ) where appropriate ( noting in script MGDS would however otherwise continue to be unknowing of the actaul array size) 
			if (pointArray.Length < nPoints) {
				ApiArraySizeError("Cad.GetFaceLoopPts", "pointArray");
			}

			MCad.CadClearErrors();
			int wrk;
			fixed (Cad.Vector* ptrarg0 = pointArray) {
				wrk = MCad.CadGetFaceLoopPts(nPoints, ptrarg0);
			}
			if (wrk == 0) {
				ApiErrorException("Cad.GetFaceLoopPts");
			}
		}

		/// <summary>
		/// Gets the vertices for the current loop
		/// </summary>
		public static void GetFaceLoopVertices(int nVertices, int[] vertexArray)
		{
			// Rule: Prefer to use one 'array' type of parameter when simple to perform a size check re-using containing objects parameters 
			//		( nVertices ) where appropriate ( noting in script MGDS would however otherwise continue to be unknowing of the actaul array size) 
			if (vertexArray.Length < nVertices) {
				ApiArraySizeError("Cad.GetFaceLoopVertices", "vertexArray");
			}

			MCad.CadClearErrors();
			int wrk;
			fixed (int* ptrarg0 = vertexArray) {
				wrk = MCad.CadGetFaceLoopVertices(nVertices, ptrarg0);
			}
			if (wrk == 0) {
				ApiErrorException("Cad.GetFaceLoopVertices");
			}
		}

		/// <summary>
		/// Gets number of loops in the current face
		/// </summary>
		public static int GetFaceNumLoops()
		{
			MCad.CadClearErrors();
			// -1 is failure. 0 loops is returned as an ordinary count.
			int wrk = MCad.CadGetFaceNumLoops();
			if (wrk == -1) {
				ApiErrorException("Cad.GetFaceNumLoops");
			}
			return wrk;
		}


		/// <summary>
		/// Gets the event from the specified event queue that matches the specified type
		/// </summary>
		public static int GetFreeMenuEvent(int nEvent)
		{
			MCad.CadClearErrors();
			int ret = MCad.CadGetFreeMenuEvent(nEvent);
			// 0 means no free event slot could be given. Any nonzero value is the slot number
			// returned.
			if (ret == 0) {
				ApiErrorException("Cad.GetFreeMenuEvent");
			}
			return ret;
		}

		/// <summary>
		/// Gets the event from the specified event queue that matches the specified type
		/// </summary>
		public static int GetFreeToolbarEvent(int nEvent)
		{
			MCad.CadClearErrors();
			int ret = MCad.CadGetFreeToolbarEvent(nEvent);
			// 0 means failure. Any nonzero value is a usable toolbar event slot.
			if (ret == 0) {
				ApiErrorException("Cad.GetFreeToolbarEvent");
			}
			return ret;
		}

		/// <summary>
		/// Gets current info bar status for information button
		/// </summary>
		public static bool GetInfoBarButton(InfoBar button)
		{
			MCad.CadClearErrors();
			int wrk = MCad.CadGetInfoBarButton(button);
			if (wrk == -1) {
				ApiErrorException("Cad.GetInfoBarButton");
			}
			// -1 signals failure. Any other nonzero value means the button is on.
			return (wrk != 0);
		}


		/// <summary>
		/// Gets points from the 'just' op
		/// </summary>
		public static void GetJustPts(Cad.Vector[] pointArray9)
		{
			// The 'just' operation always yields exactly nine points. The array is checked against
			// that fixed size because no count is passed to the application.
			if (pointArray9.Length < 9) {
				ApiArraySizeError("Cad.GetJustPts", "pointArray9");
			}

			MCad.CadClearErrors();
			int wrk;
			// Vector elements are written directly into the pinned managed array, so Cad.Vector
			// must have the same layout as the application's point structure.
			fixed (Cad.Vector* ptrarg0 = pointArray9) {
				wrk = MCad.CadGetJustPts(ptrarg0);
			}
			if (wrk == 0) {
				ApiErrorException("Cad.GetJustPts");
			}
		}

		/// <summary>
		/// Gets layer of child object
		/// </summary>
		public static int GetLayerOfChild(int llink, int olink)
		{
			MCad.CadClearErrors();
			// -1 means failure. Any other value is returned as the layer number.
			int wrk = MCad.CadGetLayerOfChild(llink, olink);
			if (wrk == -1) {
				ApiErrorException("Cad.GetLayerOfChild");
			}
			return wrk;
		}

		/// <summary>
		/// Gets layer and parent from child object
		/// </summary>
		public static int GetLayerOfParent(int llink, out int olink)
		{
			MCad.CadClearErrors();
			// olink is written by the application even when the call fails. Callers should use it
			// only when no exception was raised.
			int wrk = MCad.CadGetLayerOfParent(llink, out olink);
			if (wrk == -1) {
				ApiErrorException("Cad.GetLayerOfParent");
			}
			return wrk;
		}

		/// <summary>
		/// Gets material substitution mode
		/// </summary>
		public static MatSubs GetMaterialSubs()
		{
			MCad.CadClearErrors();
			// -1 is failure. The cast is unchecked, so unnamed values pass through.
			int wrk = MCad.CadGetMaterialSubs();
			if (wrk == -1) {
				ApiErrorException("Cad.GetMaterialSubs");
			}
			return (MatSubs)wrk;
		}

		/// <summary>
		/// Retrieve size of MDI window if MDI enabled
		/// </summary>
		public static void GetMDISize(out int width, out int height)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetMDISize(out width, out height) == 0) {
				ApiErrorException("Cad.GetMDISize");
			}
		}

		/// <summary>
		/// Get a description of the properties of the nominated mnemonic which must have been defined 
		/// already as described in Cad.MnemDef
		/// </summary>
		public static void GetMnemDefLV(string mnem, out AttributeType attType, out int maxNumList, out int min, out int max, out string prompt, out string wordlist)
		{
			StringBuilder sb = new StringBuilder(256);
			StringBuilder sb1 = new StringBuilder(128);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetMnemDefLVWF(mnem, out attType, out maxNumList, out min, out max, sb, sb.Capacity, sb1, sb1.Capacity) == 0) {
					ApiErrorException("Cad.GetMnemDefLV");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb1.Length >= sb1.Capacity - 1) {
					sb1.Capacity = sb1.Capacity + sb1.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			prompt = sb.ToString();
			wordlist = sb1.ToString();
		}

		/// <summary>
		/// Gets current list of mnemonics
		/// </summary>
		public static void GetMnemonics(out string mnem)
		{
			StringBuilder sb = new StringBuilder(1024);

			bool bufferSuccess;
			do {
				bufferSuccess = true; // will be changed to false if the buffer was too small

				MCad.CadClearErrors();
				if (MCad.CadGetMnemonicsWF(sb, sb.Capacity) == 0) {
					ApiErrorException("Cad.GetMnemonics");
				}

				// Determine whether the buffer was filled so much that MGDS may want to write more characters into the buffer than it already provides
				// In this case, must enlarge the buffer and call the CAD API again. A length equal to capacity means this is certainly so. 
				if (sb.Length >= sb.Capacity - 1) {
					sb.Capacity = sb.Capacity + sb.Capacity;  // ensure it is enlarged and would not repeat the same in the next iteration
					bufferSuccess = false;
				}
			} while (bufferSuccess == false);

			mnem = sb.ToString();
		}

		/// <summary>
		/// Get number of mnemonic definitions
		/// </summary>
		public static int GetNumMnemDefs()
		{
			MCad.CadClearErrors();
			// 0 definitions is a valid count. Only -1 raises an exception.
			int wrk = MCad.CadGetNumMnemDefs();
			if (wrk == -1) {
				ApiErrorException("Cad.GetNumMnemDefs");
			}
			return wrk;
		}


		/// <summary>
		/// Gets the number of objects in the current selection
		/// </summary>
		public static int GetNumSelObj()
		{
			MCad.CadClearErrors();
			// 0 is a valid count for an empty selection. Only -1 is treated as an error.
			int wrk = MCad.CadGetNumSelObj();
			if (wrk == -1) {
				ApiErrorException("Cad.GetNumSelObj");
			}
			return wrk;
		}

		/// <summary>
		/// Gets the number of primitives in the current selection
		/// </summary>
		public static int GetNumSelPrim()
		{
			MCad.CadClearErrors();
			int wrk = MCad.CadGetNumSelPrim();
			if (wrk == -1) {
				ApiErrorException("Cad.GetNumSelPrim");
			}
			return wrk;
		}

		/// <summary>
		/// Gets the number of snap hits
		/// </summary>
		public static int GetNumSnapHits() {
			MCad.CadClearErrors();
			int wrk = MCad.CadGetNumSnapHits();
			// Special Condition:
			if (wrk == 0) {
				// Zero snap hits is a normal answer, so 0 raises an exception only when the
				// application has recorded an error along with it.
				ApiErrorExceptionIfAny("Cad.GetNumSnapHits");
			}
			return wrk;
		}

		/// <summary>
		/// Gets the number of Attributes, Characters, Linestyles, Lights and Materials
		/// </summary>
		public static void GetNumStyles(out int nAtt, out int nChar, out int nLine, out int nLight, out int nMat)
		{
			MCad.CadClearErrors();
			// All five counts come from one native call, so they describe the same state.
			if (MCad.CadGetNumStyles(out nAtt, out nChar, out nLine, out nLight, out nMat) == 0) {
				ApiErrorException("Cad.GetNumStyles");
			}
		}

		/// <summary>
		/// Get Object Axes
		/// </summary>
		public static void GetObjectAxes(out Cad.Axes axes)
		{
			MCad.CadClearErrors();
			if (MCad.CadGetObjectAxes(out axes) == 0) {
				ApiErrorException("Cad.GetObjectAxes");
			}
		}

		/// <summary>
		/// Gets an object count computed on an entire Cad file
		/// </summary>
		public static int GetObjectCount(string wildcard)
		{
			MCad.CadClearErrors();
			// -1 is failure. 0 is a valid count when nothing matches the wildcard.
			int wrk = MCad.CadGetObjectCountW(wildcard);
			if (wrk == -1) {
				ApiErrorException("Cad.GetObjectCount");
			}
			return wrk;
		}

		/// <summary>
		/// Gets an object count computed on a given extent
		/// </summary>
		public static int GetObjectCountArea(string scanEH, string wildcard, double left, double top, double right, double bottom)
		{
			MCad.CadClearErrors();
			// The four bounds are passed in left, top, right, bottom order. No check is made that
			// left is less than right or top is different from bottom.
			int wrk = MCad.CadGetObjectCountAreaW(scanEH, wildcard, left, top, right, bottom);
			if (wrk == -1) {
				ApiErrorException("Cad.GetObjectCountArea");
			}
			return wrk;
		}

		/// <summary>
		/// Gets an object count computed on a given scan polygon
		/// </summary>
		public static int GetObjectCountPoly(ScanPoly scan, string scanEH, string wildcard)
		{
			MCad.CadClearErrors();
			int wrk = MCad.CadGetObjectCountPolyW(scan, scanEH, wildcard);
			if (wrk == -1) {
				ApiErrorException("Cad.GetObjectCountPoly");
			}
			return wrk;
		}

		/// <summary>
		/// <para> Gets an object count computed on a given scan polygon, attribute link and layer and primitive filters.</para>
		/// </summary>
		public static int GetObjectCountPrimPoly(ScanPoly scan, string scanEH, string wildcard, 
													int llink, int olink, int plink)
		{
			MCad.CadClearErrors();
			// The three link filters are passed straight through. Their meaning, including any
			// value for "no filter", is defined by the application.
			int wrk = MCad.CadGetObjectCountPrimPolyW(scan, scanEH, wildcard, llink, olink, plink);
			if (wrk == -1) {
				ApiErrorException("Cad.GetObjectCountPrimPoly");
			}
			return wrk;
		}
	}
}
