using System;
using System.Text;

namespace Dravarel.MGDS
{
    /// <summary>
    /// Contains methods to support the CAD package
    /// </summary>
    public partial class Cad
    {
        //--- Get all object count volume ---
		
		 /// <summary>
		/// This function returns the number of objects inside the specified volume.
		/// </summary>
		/// <param name="scanEH">
		/// The EH with which to limit the search.
		/// </param>
		/// <param name="wildcard">
		/// Specifies which objects will be located.
		/// </param>		
		/// <param name="pt1">
		/// The first corner.
		/// </param>
		/// <param name="pt2">
		/// The second corner.
		/// </param>
		/// <returns>The number of objects selected.</returns>
		public static int GetObjectCountVolume(string scanEH, string wildcard, Vector pt1, Vector pt2)
        {
            // Errors are cleared before every native call so that an exception raised afterwards
            // reflects only this call and not a stale earlier failure.
            MCad.CadClearErrors();

            // The two corners are passed by reference to match the native signature. Because the
            // parameters are copies, anything written back does not reach the caller.
            int count = MCad.CadGetObjectCountVolumeW(scanEH, wildcard, ref pt1, ref pt2);

            // For this call, failure is minus one, so a volume with no objects returns zero
            // without raising.
            if (count == -1)
            {
                ApiErrorException("Cad.GetObjectCountVolume");
            }

            return count;
		}    
                
        //--- Get object links ---
		
		 /// <summary>
		/// This function loads in an array of link numbers that represent the Objects which match the DESIGN objects class specified by the wildcard.
		/// </summary>
		/// <param name="linkArray">
		/// The array to put the links into
		/// </param>
		/// <param name="wildcard">
		/// Specifies which objects will be located.
		/// </param>
		/// <param name="maxLinks">
		/// Specified the maximum number of links to return.  This should be set to the size of linkArray.
		/// </param>
		/// <returns>Number of Object links given (-1 indicates an error)</returns>
		public static int GetObjectLinks(int[] linkArray, string wildcard, int maxLinks)
        {
            // maxLinks is the only limit the native side is given. An array shorter than maxLinks
            // would let it write past the end of the pinned buffer, so the length is checked
            // first. An array longer than maxLinks is allowed, and only its first maxLinks slots
            // can be filled.
            if (linkArray.Length < maxLinks)
            {
                ApiArraySizeError("Cad.GetObjectLinks", "linkArray");
            }

            MCad.CadClearErrors();

            int arrayCount;
            unsafe
            {
                // The array is pinned only for the length of the call. The native side must not
                // keep the pointer after it returns, because the collector may move the array once
                // the fixed block ends.
                fixed (int* linkArrayPtr = linkArray)
                {
                    arrayCount = MCad.CadGetObjectLinksW(linkArrayPtr, wildcard, maxLinks);
                }
            }

            // For this call, failure is signalled by minus one. A count of zero is a valid empty
            // result and is returned unchanged.
            if (arrayCount == -1)
            {
                ApiErrorException("Cad.GetObjectLinks");
            }

            // Only the first arrayCount entries of linkArray hold results. Slots after that keep
            // whatever they held before the call.
            return arrayCount;
        }
		
		 /// <summary>
		/// This function loads in an array of link numbers that represent the objects
		/// which match the DESIGN objects class specified by the wildcard and are within
		/// the specified EH.
		/// </summary>
		/// <param name="linkArray">
		/// The preallocated array to receive link numbers.
		/// </param>
		/// <param name="scanEH">
		/// The EH with which to limit the search.
		/// </param>
		/// <param name="wildcard">
		/// Specifies which objects will be located.
		/// </param>
		/// <param name="maxLinks">
		/// Specified the maximum number of links to return.  This should be set to
		/// the size of linkArray.
		/// </param>
		/// <param name="left">
		/// Define left edge of clipping rectangle
		/// </param>
		/// <param name="top">
		/// Define top edge of clipping rectangle
		/// </param>
		/// <param name="right">
		/// Define right edge of clipping rectangle
		/// </param>
		/// <param name="bottom">
		/// Define bottom edge of clipping rectangle
		/// </param>		
		/// <returns>
		/// The number of links given, -1 indicates an error
		/// </returns>
		public static int GetObjectLinksArea(int[] linkArray, string scanEH, string wildcard, int maxLinks, double left, double top, double right, double bottom)
        {
            // The same size guard as GetObjectLinks applies, because maxLinks is what bounds the
            // native writes.
            if (linkArray.Length < maxLinks)
            {
                ApiArraySizeError("Cad.GetObjectLinksArea", "linkArray");
            }

            MCad.CadClearErrors();

			int arrayCount;
            unsafe
            {
                fixed (int* linkArrayPtr = linkArray)
                {
                    // left, top, right and bottom are passed in that order, which is not the order
                    // of the ScanPoly or Vector forms. Swapping the argument order here would
                    // silently change the clipping rectangle.
                    arrayCount = MCad.CadGetObjectLinksAreaW(linkArrayPtr, scanEH, wildcard, maxLinks, left, top, right, bottom);
                }
            }

            // Zero matches is a normal result, and only minus one raises.
            if (arrayCount == -1)
            {
                ApiErrorException("Cad.GetObjectLinksArea");
            }

            return arrayCount;
        }
		
		 /// <summary>
		/// This function loads in an array of link numbers that represent the objects which match the DESIGN objects class specified by the wildcard and are within the specified ScanPoly.
		/// </summary>
		/// <param name="linkArray">
		/// The preallocated array to receive link numbers
		/// </param>
		/// <param name="scan">
		/// The scan polygon in photo coordinates to use to limit the search
		/// </param>
		/// <param name="scanEH">
		/// The EH with which to limit the search
		/// </param>
		/// <param name="wildcard">
		/// Specifies which objects will be located
		/// </param>
		/// <param name="maxLinks">
		/// Specified the maximum number of links to return.  This should be set to the size of linkArray.
		/// </param>
		/// <returns>
		/// Number of links given (-1 indicates an error)
		/// </returns>
		public static int GetObjectLinksPoly(int[] linkArray, ScanPoly scan, string scanEH, string wildcard, int maxLinks)
        {
            // maxLinks, not the array length, is what the native side trusts, so it must not be
            // larger than linkArray.
            if (linkArray.Length < maxLinks)
            {
                ApiArraySizeError("Cad.GetObjectLinksPoly", "linkArray");
            }

            MCad.CadClearErrors();

            int arrayCount;
            unsafe
            {
                fixed (int* linkArrayPtr = linkArray)
                {
                    // scan is passed as given, and its points are taken to be in photo
                    // coordinates.
                    arrayCount = MCad.CadGetObjectLinksPolyW(linkArrayPtr, scan, scanEH, wildcard, maxLinks);
                }
            }

            if (arrayCount == -1)
            {
                ApiErrorException("Cad.GetObjectLinksPoly");
            }

            return arrayCount;
        }
		
		 /// <summary>
		/// This function loads in an array of link numbers that represent the Objects which match the DESIGN objects class specified by the wildcard and are within the specified ScanPoly.
		/// </summary>
		/// <param name="linkArray">The preallocated array to receive link numbers</param>
		/// <param name="scan">The scan polygon in photo coordinates to use to limit the search</param>
		/// <param name="scanEH">The EH with which to limit the search</param>
		/// <param name="wildcard">Specifies which objects will be located</param>
		/// <param name="maxLinks">Specified the maximum number of links to return.  This should be set to the size of linkArray.</param>
		/// <param name="llink">
		/// Restricts retrieval to lines whose first or last points match the end points of a line (-1 = ignore)
		/// </param>
		/// <param name="olink">
		/// Restricts retrieval to ovals (-1 = ignore)
		/// </param>
		/// <param name="plink">
		/// Restricts retrieval to polygons (-1 = ignore)
		/// </param>
		/// <returns>Number of links given (-1 indicates an error)</returns>
		public static int GetObjectLinksPrimPoly(int[] linkArray, ScanPoly scan, string scanEH, string wildcard, int maxLinks,
            int llink, int olink, int plink)
        {
            // The same bound on maxLinks applies to the primitive-filtered form.
            if (linkArray.Length < maxLinks)
            {
                ApiArraySizeError("Cad.GetObjectLinksPrimPoly", "linkArray");
            }

            MCad.CadClearErrors();

            int arrayCount;
            unsafe
            {
                fixed (int* linkArrayPtr = linkArray)
                {
                    // Each of llink, olink and plink turns its filter off when set to minus one,
                    // so passing minus one for all three leaves only the polygon, EH and wildcard
                    // filters.
                    arrayCount = MCad.CadGetObjectLinksPrimPolyW(linkArrayPtr, scan, scanEH, wildcard, maxLinks,
                                                                   llink, olink, plink);
                }
            }

            if (arrayCount == -1)
            {
                ApiErrorException("Cad.GetObjectLinksPrimPoly");
            }

            return arrayCount;
        }
		
		 /// <summary>
		/// This function returns an array of link numbers that represent the objects which match the DESIGN objects class specified by the wildcard and are within the specified scanEH and volume.
		/// </summary>
		/// <param name="linkArray">
		/// The array to store the link numbers in
		/// </param>
		/// <param name="scanEH">
		/// The EH with which to limit the search
		/// </param>
		/// <param name="wildcard">
		/// Specifies which objects will be located
		/// </param>
		/// <param name="pt1">
		/// The first corner
		/// </param>
		/// <param name="pt2">
		/// The second corner
		/// </param>
		/// <param name="maxLinks">
		/// Specified the maximum number of links to return.  This should be set to the size of linkArray.
		/// </param>
		/// <returns>
		/// The number of links given, -1 indicates an error
		/// </returns>
		public static int GetObjectLinksVolume(int[] linkArray, string scanEH, string wildcard, int maxLinks, Vector pt1, Vector pt2)
        {
            // The same bound on maxLinks applies to the volume form.
            if (linkArray.Length < maxLinks)
            {
                ApiArraySizeError("Cad.GetObjectLinksVolume", "linkArray");
            }

            MCad.CadClearErrors();

			int arrayCount;
            unsafe
            {
                fixed (int* linkArrayPtr = linkArray)
                {
                    // The corners are passed by reference only because the native signature takes
                    // pointers. They are local copies, so the caller's Vector values cannot be
                    // changed through this call.
                    arrayCount = MCad.CadGetObjectLinksVolumeW(linkArrayPtr, scanEH, wildcard, maxLinks, ref pt1, ref pt2);
                }
            }

            if (arrayCount == -1)
            {
                ApiErrorException("Cad.GetObjectLinksVolume");
            }

            return arrayCount;
        }        	
		
		 /// <summary>
		/// This function gives the selection list to a DESIGN applications alg.
		/// </summary>
		/// <param name="nObjs">
		/// Number of objects in the array
		/// </param>
		/// <param name="objArray">
		/// Array of Selections
		/// </param>
		public static void GetObjSelections(int nObjs, ObjPair[] objArray)
        {
            // nObjs tells the native side how many pairs to read, so the array must hold at least
            // that many.
            if (objArray.Length < nObjs)
            {
                ApiArraySizeError("Cad.GetObjSelections", "objArray");
            }

            MCad.CadClearErrors();

            int ret;
            unsafe
            {
                // ObjPair is pinned and passed as a raw pointer, so its managed layout has to
                // match what the native side expects.
                fixed (ObjPair* objArrayPtr = objArray)
                {
                    ret = MCad.CadGetObjSelections(nObjs, objArrayPtr);
                }
            }

            // This call reports success as non-zero and failure as zero, unlike the
            // count-returning calls, which use minus one.
            if (ret == 0)
            {
                ApiErrorException("Cad.GetObjSelections");
            }
        }
		
		 /// <summary>
		/// Gets the status of the dynamic option window
		/// </summary>
		public static OptWindow GetOptWindowStatus()
        {
            MCad.CadClearErrors();

            // Minus one is the only value treated as an error. Any other value is cast to
            // OptWindow without checking that it is a defined member.
            int status = MCad.CadGetOptWindowStatus();

            if (status == -1)
            {
                ApiErrorException("Cad.GetOptWindowStatus");
            }

            // An integer the native side returns that has no matching OptWindow name still casts,
            // and produces an unnamed enum value.
            return (OptWindow)status;
        }
		
		 /// <summary>
		/// This function returns the X,Y,Z of the four corners of the currently loaded photo in order
		/// of top left, top right, bottom right, then bottom left.  The points returned are at ground level.
		/// </summary>
		/// <param name="pointArray4">
		/// Is an array of PTVector structs of size 4 where the points are returned.
		/// </param>
		public static void GetPhotoCorners(Vector[] pointArray4)
        {
            // The native side always writes four corners, so an array shorter than four is
            // rejected before pinning. Extra slots are left untouched.
            if (pointArray4.Length < 4)
            {
                ApiArraySizeError("Cad.GetPhotoCorners", "pointArray4");
            }

            MCad.CadClearErrors();

            int ret;
            unsafe
            {
                fixed (Vector* pointArrayPtr = pointArray4)
                {
                    // The corners come back in the order top left, top right, bottom right, bottom
                    // left, at ground level.
                    ret = MCad.CadGetPhotoCorners(pointArrayPtr);
                }
            }

            // Zero means failure here. The corners array may already have been partly written when
            // this raises.
            if (ret == 0)
            {
                ApiErrorException("Cad.GetPhotoCorners");
            }
        }
		
		 /// <summary>
		/// This function Returns the X,Y extent of the currently loaded photo.
		/// </summary>
		/// <param name="xlo">
		/// The returned photo minimum X value.
		/// </param>
		/// <param name="ylo">
		/// The returned photo minimum Y value.
		/// </param>
		/// <param name="xhi">
		/// The returned photo maximum X value.
		/// </param>
		/// <param name="yhi">
		/// The returned photo maximum Y value.
		/// </param>
		public static void GetPhotoExtent(out double xlo, out double ylo, out double xhi, out double yhi)
        {
            MCad.CadClearErrors();

            // The four out values come straight from the native call. They are only trusted if ret
            // is non-zero, because on failure the exception is raised after they have been
            // assigned.
            int ret = MCad.CadGetPhotoExtent(out xlo, out ylo, out xhi, out yhi);

            if (ret == 0)
            {
                ApiErrorException("Cad.GetPhotoExtent");
            }
        }
		
		 /// <summary>
		/// This function returns the position of the camera of the current photo in ground coordinates.
		/// </summary>
		/// <param name="eye">
		/// The Vector to put the Eye position in
		/// </param>
		public static void GetPhotoEye(out Vector eye)
        {
            MCad.CadClearErrors();

            // eye is filled directly by the native call. On failure the exception is raised before
            // the caller can use it.
            int ret = MCad.CadGetPhotoEye(out eye);

            if (ret == 0)
            {
                ApiErrorException("Cad.GetPhotoEye");
            }
        }
		
		 /// <summary>
		/// This function returns the look of the camera of the current photo.
		/// </summary>
		/// <param name="look">
		/// The Vector to put the Look information into.
		/// </param>
		public static void GetPhotoLook(out Vector look)
        {
            MCad.CadClearErrors();

            // As with the eye position, zero means failure and non-zero means success.
            int ret = MCad.CadGetPhotoLook(out look);

            if (ret == 0)
            {
                ApiErrorException("Cad.GetPhotoLook");
            }
        }
		
		 /// <summary>
		/// This function returns the quality (Perspective/Parallel) of the camera used to take the currently loaded photo.
		/// </summary>
		/// <param name="quality">
		/// Returns if the camera was PERSPECTIVE or PARALLEL
		/// </param>
		/// <param name="angle">Return the Angle of the view in Degrees of the current photo's camera.</param>
		/// <param name="rotation">Return the camera rotation of the current photo's camera.</param>
		public static void GetPhotoQuality(out Quality quality, out double angle, out double rotation)
        {
            MCad.CadClearErrors();

            // quality is marshalled directly as the Quality enum, so the native integer must match
            // its members. angle is in degrees.
            int ret = MCad.CadGetPhotoQuality(out quality, out angle, out rotation);

            if (ret == 0)
            {
                ApiErrorException("Cad.GetPhotoQuality");
            }
        }
		
		 /// <summary>
		/// This function returns the source of the currently loaded photo.
		/// </summary>
		/// <param name="photoSource">
		/// The source, either EPF or CVF
		/// </param>
		public static void GetPhotoSource(out string photoSource)
        {
            // The builder's current capacity is passed as the buffer size on every call, so the
            // size the native side sees always matches the buffer after each doubling.
            StringBuilder stringBuilder = new StringBuilder(1024);
            bool done;
            // The error list is cleared inside the loop so that an error left over from an earlier
            // pass cannot be reported against the retry.
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPhotoSourceWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPhotoSource");
                }
                // A length that reaches capacity minus one is treated as a possibly truncated
                // result, since the native side had no room left for more text. The capacity is
                // then doubled and the call repeated, for example 1024, then 2048, then 4096. A
                // value that exactly fills capacity minus one therefore costs one extra call.
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            photoSource = stringBuilder.ToString();
        }
		
		 /// <summary>
		/// This function Returns the width and height of the currently selected paper.
		/// </summary>
		/// <param name="width">
		/// The width of the paper.
		/// </param>
		/// <param name="height">
		/// The height of the paper.
		/// </param>
		public static void GetPlotPaperSize(out double width, out double height)
        {
            MCad.CadClearErrors();

            // A zero result means the paper size could not be read.
            int ret = MCad.CadGetPlotPaperSize(out width, out height);

            if (ret == 0)
            {
                ApiErrorException("Cad.GetPlotPaperSize");
            }
        }
		
		 /// <summary>
		/// This function Returns the plotting settings.
		/// </summary>
		/// <param name="plotOrient">
		/// The page orientation currently default to PORTRAIT.
		/// </param>
		/// <param name="plotLength">
		/// The plotter length.
		/// </param>
		/// <param name="plotWidth">
		/// The plotter width.
		/// </param>
		/// <param name="plotDPI">
		/// The dot per inch for the plotter.
		/// </param>
		/// <param name="plotColour">
		/// Whether the plotter is running in colour mode.
		/// </param>
		public static void GetPlotSettings(out PaperOrient plotOrient, out int plotLength, out int plotWidth, out int plotDPI, out bool plotColour)
        {
            MCad.CadClearErrors();

            // plotColour is an out bool filled by marshalling, so its native size has to match the
            // default bool marshalling of the declaration.
            int ret = MCad.CadGetPlotSettings(out plotOrient, out plotLength, out plotWidth, out plotDPI, out plotColour);

            if (ret == 0)
            {
                ApiErrorException("Cad.GetPlotSettings");
            }
        }
		
		 /// <summary>
		/// This function gets a set of points from a polyline or oval object.
		/// </summary>
		/// <param name="start">
		/// The index of the first point to get.
		/// </param>
		/// <param name="nPoints">
		/// The number of points to get.
		/// </param>
		/// <param name="pointArray">
		/// Points array.
		/// </param>
		/// <param name="bulgeArray">
		/// The corresponding bulges array.
		/// </param>
		/// <param name="axisArray">
		/// The corresponding axes array.
		/// </param>
		public static void GetPolylinePts(int start, int nPoints, Vector[] pointArray, double[] bulgeArray, Vector[] axisArray)
        {
            // The size checks run before the error list is cleared and before the call, so an
            // undersized array is reported without the native side ever touching memory past the
            // end of it.
            if (pointArray.Length < nPoints)
            {
                ApiArraySizeError("Cad.GetPolylinePts", "pointArray");
            }
            // Bulges and axes hold one fewer entry than the points, so these arrays need only
            // nPoints minus one slots. For example, 5 points need 5 point slots and 4 bulge and
            // axis slots. When nPoints is 0 the check asks for a length of at least minus one,
            // which any array passes.
            if (bulgeArray.Length < (nPoints - 1))
            {
                ApiArraySizeError("Cad.GetPolylinePts", "bulgeArray");
            }
            if (axisArray.Length < (nPoints - 1))
            {
                ApiArraySizeError("Cad.GetPolylinePts", "axisArray");
            }

            MCad.CadClearErrors();

			int ret;
            unsafe
            {
                // All three arrays stay pinned across the single native call, so the native side
                // can write straight into managed memory without the collector moving any of them.
                // The nesting order has no effect on the call.
                fixed (Vector* pointArrayPtr = pointArray)
                {
                    fixed (double* bulgeArrayPtr = bulgeArray)
                    {
                        fixed (Vector* axisArrayPtr = axisArray)
                        {
                            // start is passed through without any check here, so any range check
                            // on it happens only on the native side.
                            ret = MCad.CadGetPolylinePts(start, nPoints, pointArrayPtr, bulgeArrayPtr, axisArrayPtr);
                        }
                    }
                }
            }

            if (ret == 0)
            {
                ApiErrorException("Cad.GetPolylinePts");
            }
        }
		
		 /// <summary>
		/// This function returns a setting in the preferences file.
		/// </summary>
		/// <param name="name">
		/// The name of the property required.
		/// </param>
		/// <param name="value">
		/// The value of the property is returned into this parameter.
		/// </param>
		public static void GetPref(string name, out string value)
        {
            // The same grow-and-retry rule applies here, starting at 1024. The preference name is
            // sent again unchanged on every pass.
            StringBuilder stringBuilder = new StringBuilder(1024);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                // The name is sent again unchanged on every pass. A failing lookup raises at once,
                // before any resizing is considered.
                if (MCad.CadGetPrefWF(name, stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPref");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            value = stringBuilder.ToString();
        }
		
		 /// <summary>
		/// This function gets the current Background Colour of the view.
		/// </summary>
		/// <returns>
		/// The Colour Index
		/// </returns>
		public static int GetPrefBackgroundCol()
        {
            MCad.CadClearErrors();

            // Minus one is kept back as the error marker, so it can never be returned as a colour
            // index.
            int colIndex = MCad.CadGetPrefBackgroundCol();

            if (colIndex == -1)
            {
                ApiErrorException("Cad.GetPrefBackgroundCol");
            }

            return colIndex;
        }
		
		 /// <summary>
		/// This function returns the backup status.
		/// </summary>
		/// <returns>
		/// The backup setting used when saving
		/// </returns>
		public static Backup GetPrefBackup()
        {
            MCad.CadClearErrors();

            // Any value other than minus one is cast to Backup without a range check.
            int backup = MCad.CadGetPrefBackup();

            if (backup == -1)
            {
                ApiErrorException("Cad.GetPrefBackup");
            }

            return (Backup)backup;
        }
		
		 /// <summary>
		/// This function Returns Back Information File (BIF) format to be used when writing BIF files in the preferences.
		/// </summary>
		/// <returns>
		/// The BIF format to be used when writing BIF files in the preferences.
		/// </returns>
		[Obsolete]
        public static BifFormat GetPrefBIFFormat()
        {
            MCad.CadClearErrors();

            // Minus one is the error marker. Other values are cast to BifFormat without a range
            // check.
            int format = MCad.CadGetPrefBIFFormat();

            if (format == -1)
            {
                ApiErrorException("Cad.GetPrefBIFFormat");
            }

            return (BifFormat)format;
        }
		
		 /// <summary>
		/// This function Returns back information file added objects are retained setting in the preferences.
		/// </summary>
		/// <returns>
		/// TRUE if back information file added objects are retained, otherwise FALSE
		/// </returns>
		[Obsolete]
        	
		public static bool GetPrefBIFRetainItems()
        {
            MCad.CadClearErrors();

            // Any non-zero value other than minus one reads as true, not just one.
            int retainItems = MCad.CadGetPrefBIFRetainItems();

            if (retainItems == -1)
            {
                ApiErrorException("Cad.GetPrefBIFRetainItems");
            }

            // This treats every non-zero native value as true.
            return retainItems != 0;
        }
		
		 /// <summary>
		/// This function returns the Blank man file preference.
		/// </summary>
		/// <param name="path">
		/// The path of the file
		/// </param>
		public static void GetPrefBlankManFile(out string path)
        {
            // The read starts at WIN_MAX_PATH characters. A longer path is handled by the doubling
            // loop below, so this is a starting size, not a limit.
            StringBuilder stringBuilder = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefBlankManFileWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefBlankManFile");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            path = stringBuilder.ToString();
        }
		
		 /// <summary>
		/// This function Returns bitmap editor setting in the preferences.
		/// </summary>
		 /// <param name="fileName">
		/// The name of the executable, including path
		/// </param>
		public static void GetPrefBmpDibEditor(out string fileName)
        {
            // The read starts at WIN_MAX_PATH characters, and longer executable paths are handled
            // by the loop below.
            StringBuilder stringBuilder = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefBmpDibEditorWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefBmpDibEditor");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity * 2;
                    done = false;
                }
            } while (!done);
            fileName = stringBuilder.ToString();
        }
		
		 /// <summary>
		/// This function returns the Check on open setting in the preferences.
		/// </summary>
		/// <returns>
		/// TRUE if a DESIGN file is to be auto-updated when it is opened, otherwise FALSE.
		/// </returns>
		public static bool GetPrefCheckOnOpen()
        {
            MCad.CadClearErrors();

            // Minus one is reported as an error, and any other non-zero value reads as true.
            int checkOnOpen = MCad.CadGetPrefCheckOnOpen();

            if (checkOnOpen == -1)
            {
                ApiErrorException("Cad.GetPrefCheckOnOpen");
            }

            return checkOnOpen != 0;
        }
		
		 /// <summary>
		/// This function Returns colour settings for a colour index in the preferences.
		/// </summary>
		/// <param name="colourIndex">
		/// The colour index required.
		/// </param>
		/// <param name="red">
		/// red component of the colour, between 0-255
		/// </param>
		/// <param name="green">
		/// green component of the colour, between 0-255
		/// </param>
		/// <param name="blue">
		/// blue component of the colour, between 0-255
		/// </param>
		public static void GetPrefColour(int colourIndex, out int red, out int green, out int blue)
        {
            MCad.CadClearErrors();

            // The colour components are filled by the native call. The documented range of 0 to
            // 255 is not enforced on the managed side.
            int ret = MCad.CadGetPrefColour(colourIndex, out red, out green, out blue);

            if (ret == 0)
            {
                ApiErrorException("Cad.GetPrefColour");
            }
        }
		
		 /// <summary>
		/// This function Returns colour settings for an index in the preferences.
		/// </summary>
		/// <param name="colourIndex">
		/// The colour index required.
		/// </param>
		/// <param name="red">
		/// red component of the colour, between 0-255
		/// </param>
		/// <param name="green">
		/// green component of the colour, between 0-255
		/// </param>
		/// <param name="blue">
		/// blue component of the colour, between 0-255
		/// </param>
		/// <param name="alpha">
		/// alpha component of the colour, between 0-255, 255 opaque, 0 transparent.
		/// </param>
		public static void GetPrefColourEx(int colourIndex, out int red, out int green, out int blue, out int alpha)
        {
            MCad.CadClearErrors();

            // As for GetPrefColour, with alpha added: 255 is opaque and 0 is transparent.
            int ret = MCad.CadGetPrefColourEx(colourIndex, out red, out green, out blue, out alpha);

            if (ret == 0)
            {
                ApiErrorException("Cad.GetPrefColourEx");
            }
        }
		
		 /// <summary>
		/// This function returns the Location of vector files in the preferences.
		/// </summary>
		/// <param name="directory">
		/// Name of the directory
		/// </param>
		public static void GetPrefCVFFiles(out string directory)
        {
            // The directory path starts at WIN_MAX_PATH characters and grows by doubling if the
            // result fills the buffer.
            StringBuilder stringBuilder = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefCVFFilesWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefCVFFiles");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            directory = stringBuilder.ToString();
        }
		
		 /// <summary>
		/// This function returns the default layer name in the preferences.
		/// </summary>
		/// <param name="layName">
		/// The output string
		/// </param>
		public static void GetPrefDefLayName(out string layName)
        {
            // Layer names start with a 256-character buffer. Longer names are picked up by the
            // doubling loop.
            StringBuilder stringBuilder = new StringBuilder(LAYER_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDefLayNameWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDefLayName");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity * 2;
                    done = false;
                }
            } while (!done);
            layName = stringBuilder.ToString();
        }
		
		 /// <summary>
		/// This function returns the Default Light state when adding vectors in the preferences.
		/// </summary>
		/// <returns>
		/// The Default Light state when adding vectors in the preferences
		/// </returns>
		[Obsolete("No longer a default light")]
        	
		public static bool GetPrefDefLight()
        {
            MCad.CadClearErrors();

            // Minus one is the error marker, and any other non-zero value reads as true.
            int defLight = MCad.CadGetPrefDefLight();

            if (defLight == -1)
            {
                ApiErrorException("Cad.GetPrefDefLight");
            }

            return defLight != 0;
        }
		
		 /// <summary>
		/// This function Returns the default object name in the preferences.
		/// </summary>
		/// <param name="objName">
		/// The default object name in the preferences.
		/// </param>
		public static void GetPrefDefObjName(out string objName)
        {
            // Object names start with a 256-character buffer and grow on the same rule as layer
            // names.
            StringBuilder stringBuilder = new StringBuilder(OBJECT_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDefObjNameWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDefObjName");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            objName = stringBuilder.ToString();
        }
		
		 /// <summary>
		///  This function returns the default angle dimension <SQL Code Dimension Style> in the preferences.
		/// </summary>
		/// <param name="style">
		///  The angle dimension <SQL Code Dimension Style> in the preferences.
		/// </param>
		public static void GetPrefDimAngleCstyle(out string style)
        {
            // All the dimension style getters start at 256 characters and retry with double the
            // capacity when the result fills the buffer.
            StringBuilder stringBuilder = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDimAngleCstyleWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDimAngleCstyle");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            style = stringBuilder.ToString();
        }
        
		 /// <summary>
		///  This function returns the default angle arc line style <SQL Code Line Style> in the preferences.
		/// </summary>
		/// <param name="style">
		///  The default angle arc line style <SQL Code Line Style> in the preferences.
		/// </param>
		public static void GetPrefDimAngleLstyle(out string style)
        {
            StringBuilder stringBuilder = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDimAngleLstyleWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDimAngleLstyle");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            style = stringBuilder.ToString();
        }
        
		 /// <summary>
		///  This function returns the default arclength dimension text style <SQL Code Dimension Style> in the preferences.
		/// </summary>
		/// <param name="style">
		///  The default arclength dimension text style <SQL Code Dimension Style> in the preferences.
		/// </param>
		public static void GetPrefDimArcLenCstyle(out string style)
        {
            StringBuilder stringBuilder = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDimArcLenCstyleWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDimArcLenCstyle");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            style = stringBuilder.ToString();
        }
        
		 /// <summary>
		///  This function returns the default arclength dimension arc line style <SQL Code Line Style> in the preferences.
		/// </summary>
		/// <param name="style">
		///  The default arclength dimension arc line style <SQL Code Line Style> in the preferences.
		/// </param>
		public static void GetPrefDimArcLenLstyle(out string style)
        {
            StringBuilder stringBuilder = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDimArcLenLstyleWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDimArcLenLstyle");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            style = stringBuilder.ToString();
        }
        
		 /// <summary>
		///  This function returns the default chainage dimension text style <SQL Code Dimension Style> in the preferences.
		/// </summary>
		/// <param name="style">
		///  The default chainage dimension text style <SQL Code Dimension Style> in the preferences.
		/// </param>
		public static void GetPrefDimChainCstyle(out string style)
        {
            StringBuilder stringBuilder = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDimChainCstyleWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDimChainCstyle");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            style = stringBuilder.ToString();
        }
        
        /// <summary>
		///  This function returns the default chainage dimension <SQL Code Line Style> in the preferences.
		/// </summary>
		/// <param name="style">
		///  The default chainage dimension <SQL Code Line Style> in the preferences.
		/// </param>
		public static void GetPrefDimChainLstyle(out string style)
        {
            StringBuilder stringBuilder = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDimChainLstyleWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDimChainLstyle");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            style = stringBuilder.ToString();
        }
        
		 /// <summary>
		///  This function returns the default datum mark text style <SQL Code Dimension Style> in the preferences.
		/// </summary>
		/// <param name="style">
		///  The default datum mark text style <SQL Code Dimension Style> in the preferences.
		/// </param>
		public static void GetPrefDimDatumCstyle(out string style)
        {
            StringBuilder stringBuilder = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDimDatumCstyleWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDimDatumCstyle");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            style = stringBuilder.ToString();
        }
        
		 /// <summary>
		///  This function returns the default datum mark <SQL Code Line Style> in the preferences.
		/// </summary>
		/// <param name="style">
		///  The default datum mark <SQL Code Line Style> in the preferences.
		/// </param>
		public static void GetPrefDimDatumLstyle(out string style)
        {
            StringBuilder stringBuilder = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDimDatumLstyleWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDimDatumLstyle");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            style = stringBuilder.ToString();
        }
        
		 /// <summary>
		///  This function returns the default distance dimension text style <SQL Code Dimension Style> in the preferences.
		/// </summary>
		/// <param name="style">
		///  The default distance dimension text style <SQL Code Dimension Style> in the preferences.
		/// </param>
		public static void GetPrefDimDistCstyle(out string style)
        {
            StringBuilder stringBuilder = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDimDistCstyleWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDimDistCstyle");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            style = stringBuilder.ToString();
        }
        
		 /// <summary>
		///  This function returns the default distance dimension <SQL Code Line Style> in the preferences.
		/// </summary>
		/// <param name="style">
		///  The default distance dimension <SQL Code Line Style> in the preferences.
		/// </param>
		public static void GetPrefDimDistLstyle(out string style)
        {
            StringBuilder stringBuilder = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDimDistLstyleWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDimDistLstyle");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            style = stringBuilder.ToString();
        }
		
		 /// <summary>
		/// This function returns the Fixed leaders status of dimension templates in the preferences.
		/// </summary>
		/// <returns>
		/// TRUE if keep leaders the default dimension are created with, otherwise FALSE.
		/// </returns>
		public static bool GetPrefDimFixedLeaders()
        {
            MCad.CadClearErrors();

            // Minus one is the error marker, and any other non-zero value reads as true.
            int fixedLeaders = MCad.CadGetPrefDimFixedLeaders();

            if (fixedLeaders == -1)
            {
                ApiErrorException("Cad.GetPrefDimFixedLeaders");
            }

            return fixedLeaders != 0;
        }
		
		 /// <summary>
		/// This function returns the Scale dimension objects flag in the preferences.
		/// </summary>
		/// <returns>
		/// TRUE if dimensions are to be scaled when the view is rotated/panned/zoomed, otherwise FALSE
		/// </returns>
		public static bool GetPrefDimObjScale()
        {
            MCad.CadClearErrors();

            // Same rule as the other flag getters: minus one raises and other non-zero values read
            // as true.
            int scale = MCad.CadGetPrefDimObjScale();

            if (scale == -1)
            {
                ApiErrorException("Cad.GetPrefDimObjScale");
            }

            return scale != 0;
        }
        
		 /// <summary>
		/// This function returns the default dimension overshoot length in the preferences.
		/// </summary>
		/// <param name="overshoot">
		/// The default dimension overshoot length in the preferences.
		/// </param>
		public static void GetPrefDimOvershoot(out double overshoot)
        {
            MCad.CadClearErrors();

            // The overshoot length is filled by the native call, and zero means failure.
            int ret = MCad.CadGetPrefDimOvershoot(out overshoot);

            if (ret == 0)
            {
                ApiErrorException("Cad.GetPrefDimOvershoot");
            }
        }
        
		 /// <summary>
		///  This function returns the default radius dimension text style <SQL Code Dimension Style> in the preferences.
		/// </summary>
		/// <param name="style">
		///  The default radius dimension text style <SQL Code Dimension Style> in the preferences.
		/// </param>
		 
		public static void GetPrefDimRadiusCstyle(out string style)
        {
            StringBuilder stringBuilder = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDimRadiusCstyleWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDimRadiusCstyle");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            style = stringBuilder.ToString();
        }
        
		 /// <summary>
		///  This function returns the default radius dimension radius line style <SQL Code Line Style> in the preferences.
		/// </summary>
		/// <param name="style">
		///  The default radius dimension radius line style <SQL Code Line Style> in the preferences.
		/// </param>
		public static void GetPrefDimRadiusLstyle(out string style)
        {
            StringBuilder stringBuilder = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDimRadiusLstyleWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDimRadiusLstyle");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            style = stringBuilder.ToString();
        }
        
		 /// <summary>
		///  This function returns the default <SQL Code Graduated Run Curve> text style <SQL Code Dimension Style> in the preferences.
		/// </summary>
		/// <param name="style">
		///  The default <SQL Code Graduated Run Curve> text style <SQL Code Dimension Style> in the preferences.
		/// </param>
		public static void GetPrefDimRunCstyle(out string style)
        {
            StringBuilder stringBuilder = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDimRunCstyleWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDimRunCstyle");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            style = stringBuilder.ToString();
        }
        
		 /// <summary>
		///  This function returns the default <SQL Code Graduated Run Curve> run  line style <SQL Code Line Style> in the preferences.
		/// </summary>
		/// <param name="style">
		///  The default <SQL Code Graduated Run Curve> run  line style <SQL Code Line Style> in the preferences.
		/// </param>
		public static void GetPrefDimRunLstyle(out string style)
        {
            StringBuilder stringBuilder = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDimRunLstyleWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDimRunLstyle");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            style = stringBuilder.ToString();
        }
		
		 /// <summary>
		/// This function returns the default 'Thousands' setting in the preferences.
		/// </summary>
		/// <returns>
		/// TRUE  if thousands are to be shown, otherwise FALSE.
		/// </returns>
		public static bool GetPrefDimThousands()
        {
            MCad.CadClearErrors();

            // Minus one raises. A zero result means thousands are not shown.
            int thousands = MCad.CadGetPrefDimThousands();

            if (thousands == -1)
            {
                ApiErrorException("Cad.GetPrefDimThousands");
            }

            return thousands != 0;
        }
		
		 /// <summary>
		/// This function returns the default dimension undershoot length in the preferences.
		/// </summary>
		/// <param name="undershoot">
		/// The default dimension undershoot length in the preferences.
		/// </param>
		public static void GetPrefDimUndershoot(out double undershoot)
        {
            MCad.CadClearErrors();

            // The undershoot length is filled by the native call, and zero means failure.
            int ret = MCad.CadGetPrefDimUndershoot(out undershoot);

            if (ret == 0)
            {
                ApiErrorException("Cad.GetPrefDimUndershoot");
            }
        }
		
		 /// <summary>
		/// This function returns the DWF Compress setting in the preferences.
		/// </summary>
		/// <returns>
		///TRUE if a file was written compressed, otherwise FALSE
		/// </returns>
		[Obsolete("Setting removed")]
        	
		public static bool GetPrefDWFCompress()
        {
            MCad.CadClearErrors();

            // The flag rule is the same as for the other getters: minus one raises and other
            // non-zero values read as true.
            int dwfCompress = MCad.CadGetPrefDWFCompress();

            if (dwfCompress == -1)
            {
                ApiErrorException("Cad.GetPrefDWFCompress");
            }

            return dwfCompress != 0;
        }
		
		 /// <summary>
		/// This function Returns whether the DXF files are written as binary files in the preferences.
		/// </summary>
		/// <returns>
		/// TRUE if the DXF files are written as binary files, otherwise FALSE.
		/// </returns>
		[Obsolete]
        	
		public static bool GetPrefDXFBinary()
        {
            MCad.CadClearErrors();

            int binary = MCad.CadGetPrefDXFBinary();

            if (binary == -1)
            {
                ApiErrorException("Cad.GetPrefDXFBinary");
            }

            return binary != 0;
        }
		
		 /// <summary>
		/// This function returns the explode code (object class) associated with each of the DXF layers. This explode code determines how a complex DXF object is imported or exported into DESIGN. 
		/// </summary>
		/// <param name="wildcard">
		/// The layer to object class mapping string to be used when importing/exporting DXF in the preferences.
		/// </param>
		[Obsolete]
        public static void GetPrefDXFExplode(out string wildcard)
        {
            // The explode mapping string starts at WIN_MAX_PATH characters and grows by doubling.
            StringBuilder stringBuilder = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDXFExplodeWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDXFExplode");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            wildcard = stringBuilder.ToString();
        }
		
		 /// <summary>
		/// This function Returns the line type file to be used when reading or writing DXF files in the preferences.
		/// </summary>
		/// <param name="fileName">
		/// The name of the line type file
		/// </param>
		[Obsolete]
        public static void GetPrefDXFLineTypeFile(out string fileName)
        {
            StringBuilder stringBuilder = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDXFLineTypeFileWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDXFLineTypeFile");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            fileName = stringBuilder.ToString();
        }
		
		 /// <summary>
		/// This function returns the Places of decimals to be used when writing DXF files in the preferences.
		/// </summary>
		/// <returns>
		/// The places of decimals to be used when writing DXF files in the preferences.
		/// </returns>
		[Obsolete]
        
		public static int GetPrefDXFPlaces()
        {
            MCad.CadClearErrors();

            // Minus one is kept as the error marker, so it can never be returned as a count of
            // decimal places.
            int places = MCad.CadGetPrefDXFPlaces();

            if (places == -1)
            {
                ApiErrorException("Cad.GetPrefDXFPlaces");
            }

            return places;
        }
		
		 /// <summary>
		/// This function returns the text file for creating text styles during DXF <Open>/<Save> in the preferences.
		/// </summary>
		/// <param name="fileName">
		/// The name of the text style file
		/// </param>
		[Obsolete]
        public static void GetPrefDXFTextStyleFile(out string fileName)
        {
            StringBuilder stringBuilder = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefDXFTextStyleFileWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefDXFTextStyleFile");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity * 2;
                    done = false;
                }
            } while (!done);
            fileName = stringBuilder.ToString();
        }
		
		 /// <summary>
		/// This function Returns whether the DXF version in the preferences.
		/// </summary>
		/// <returns>
		/// The DXF version.
		/// </returns>
		[Obsolete]
        public static DXFVersion GetPrefDXFVersion()
        {
            MCad.CadClearErrors();

            // Values other than minus one are cast to DXFVersion without checking that they name a
            // member.
            int version = MCad.CadGetPrefDXFVersion();

            if (version == -1)
            {
                ApiErrorException("Cad.GetPrefDXFVersion");
            }

            return (DXFVersion)version;
        }
		
		 /// <summary>
		/// This function Returns whether the dynamic pointer position is set in the preferences.
		/// </summary>
		/// <returns>
		/// TRUE if the dynamic pointer position is shown, otherwise FALSE.
		/// </returns>
		public static bool GetPrefDynamicPointerPos()
        {
            MCad.CadClearErrors();

            int pointerPos = MCad.CadGetPrefDynamicPointerPos();

            if (pointerPos == -1)
            {
                ApiErrorException("Cad.GetPrefDynamicPointerPos");
            }

            return pointerPos != 0;
        }
		
		 /// <summary>
		/// This function returns the Epix editor setting in the preferences.
		/// </summary>
		/// <param name="fileName">
		/// The name of the executable, including path
		/// </param>
		public static void GetPrefEpixEditor(out string fileName)
        {
            StringBuilder stringBuilder = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefEpixEditorWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefEpixEditor");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            fileName = stringBuilder.ToString();
        }
		
		 /// <summary>
		/// This function returns the first template in the preferences.
		/// </summary>
		/// <param name="name">
		/// The name of the template.
		/// </param>
		/// <param name="file">
		/// The file of the template.
		/// </param>
		/// <returns>
		/// TRUE if a template was found, otherwise FALSE.
		/// </returns>
		public static bool GetPrefFirstTemplate(out string name, out string @file)
        {
            StringBuilder nameBuilder = new StringBuilder(1024);
            StringBuilder fileBuilder = new StringBuilder(WIN_MAX_PATH);
            int found;
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                // One native call fills both buffers, so when either one may have been cut short,
                // the call is repeated with both buffers, not just the full one.
                found = MCad.CadGetPrefFirstTemplateWF(nameBuilder, nameBuilder.Capacity, fileBuilder, fileBuilder.Capacity);
                // A zero result here does not by itself mean failure, because zero is also how the
                // call reports that there is no template. The exception is raised only if the
                // native side has recorded an error, and that is why the error list is cleared at
                // the top of every pass.
                if (found == 0)
                {
                    ApiErrorExceptionIfAny("Cad.GetPrefFirstTemplate");
                }
                // Each buffer is checked on its own. Growing only the name buffer still repeats
                // the whole call, and the file buffer is then filled again at its current size.
                if (nameBuilder.Length >= nameBuilder.Capacity - 1)
                {
                    nameBuilder.Capacity = nameBuilder.Capacity*2;
                    done = false;
                }
                if (fileBuilder.Length >= fileBuilder.Capacity - 1)
                {
                    fileBuilder.Capacity = fileBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            name = nameBuilder.ToString();
            @file = fileBuilder.ToString();
            // This is the result of the last pass. A caller with no templates gets false and two
            // strings taken from the builders, not an exception.
            return found != 0;
        }
		
		 /// <summary>
		/// This function returns whether the prompt bar is floating in the preferences.
		/// </summary>
		/// <returns>
		/// TRUE if the prompt bar is floating, otherwise FALSE.
		/// </returns>
		public static bool GetPrefFloatingPromptBar()
        {
            MCad.CadClearErrors();

            int floating = MCad.CadGetPrefFloatingPromptBar();

            if (floating == -1)
            {
                ApiErrorException("Cad.GetPrefFloatingPromptBar");
            }

            return floating != 0;
        }
		
		 /// <summary>
		/// This function returns the greeking setting in the preferences.
		/// </summary>
		/// <returns>
		/// The greeking setting.
		/// </returns>
		public static int GetPrefGreeking()
        {
            MCad.CadClearErrors();

            // Minus one raises, and every other integer is returned as the greeking setting
            // unchanged.
            int greeking = MCad.CadGetPrefGreeking();

            if (greeking == -1)
            {
                ApiErrorException("Cad.GetPrefGreeking");
            }

            return greeking;
        }
		
		 /// <summary>
		/// This function returns the guide style in the preferences.
		/// </summary>
		/// <param name="pattern">The guide pattern.</param>
		/// <param name="width">The guide width.</param>
		/// <param name="colourIndex">The guide colour index.</param>
		/// <param name="red">red component of the colour, between 0-255</param>
		/// <param name="green">green component of the colour, between 0-255</param>
		/// <param name="blue">blue component of the colour, between 0-255</param>
		/// <param name="alpha">alpha component of the colour, between 0-255</param>
		public static void GetPrefGuideStyle(out GuideStyle pattern, out int width, out int colourIndex, out int red, out int green, out int blue, out int alpha)
        {
            MCad.CadClearErrors();

            // pattern is marshalled as GuideStyle directly. The colour index and the RGBA
            // components both come back, and the code does not pick between them.
            int ret = MCad.CadGetPrefGuideStyle(out pattern, out width, out colourIndex, out red, out green, out blue, out alpha);

            if (ret == 0)
            {
                ApiErrorException("Cad.GetPrefGuideStyle");
            }
        }
		
		 /// <summary>
		/// This function returns the guide angles in the preferences.
		/// </summary>
		/// <param name="numberOfAngles">
		/// The size of the angles array.
		/// </param>
		/// <param name="angles">
		/// The array to receive the angles.
		/// </param>
		/// <returns>
		/// The number of angles given, -1 indicates an error
		/// </returns>
		public static int GetPrefGuides(int numberOfAngles, Vector[] angles)
        {
            // numberOfAngles bounds what the native side writes, so the array must hold at least
            // that many entries.
            if (angles.Length < numberOfAngles)
            {
                ApiArraySizeError("Cad.GetPrefGuides", "angles");
            }

            MCad.CadClearErrors();

            int count;
            unsafe
            {
                fixed (Vector* anglesPtr = angles)
                {
                    // The angles are received as Vector values into the pinned array, and only the
                    // first count entries are filled.
                    count = MCad.CadGetPrefGuides(numberOfAngles, anglesPtr);
                }
            }

            // Minus one means failure. Zero guides is a valid result.
            if (count == -1)
            {
                ApiErrorException("Cad.GetPrefGuides");
            }

            return count;
        }
		
		 /// <summary>
		/// This function returns the hit radius settings in the preferences.
		/// </summary>
		/// <param name="method">The hit radius method.</param>
		/// <param name="normalHitRadius">The normal hit radius.</param>
		/// <param name="bHitGeneral">The general hit setting.</param>
		/// <param name="bHitTextOnly">The text only hit setting.</param>
		public static void GetPrefHitRadius(out HitRadius method, out int normalHitRadius, out int bHitGeneral, out int bHitTextOnly)
        {
            MCad.CadClearErrors();

            // bHitGeneral and bHitTextOnly are returned as raw integers, not converted to bool.
            int ret = MCad.CadGetPrefHitRadius(out method, out normalHitRadius, out bHitGeneral, out bHitTextOnly);

            if (ret == 0)
            {
                ApiErrorException("Cad.GetPrefHitRadius");
            }
        }
		
		 /// <summary>
		/// This function returns the images directory in the preferences.
		/// </summary>
		/// <param name="imgDir">
		/// Name of the directory
		/// </param>
		public static void GetPrefImagesDir(out string imgDir)
        {
            StringBuilder stringBuilder = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefImagesDirWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefImagesDir");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            imgDir = stringBuilder.ToString();
        }
		
		 /// <summary>
		/// Returns the filename of the executable to be called for opening '.jpg' files from within the DESIGN applications.
		/// </summary>
		/// <param name="fileName">
		/// The Name of the executable, including path, when opening ".jpg" files.
		/// </param>
		public static void GetPrefJpegEditor(out string fileName)
        {
            StringBuilder stringBuilder = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefJpegEditorWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefJpegEditor");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            fileName = stringBuilder.ToString();
        }
		
		 /// <summary>
		/// This function returns the setting as to whether or not to assist with assigning layer names from within DESIGN applications
		/// </summary>
		/// <returns>
		/// The Name Assist Applications
		/// </returns>
		public static NameAssist GetPrefLayAssistApplic()
        {
            MCad.CadClearErrors();

            // The result is cast to NameAssist without a range check. Minus one raises first.
            int fileMethod = MCad.CadGetPrefLayAssistApplic();

            if (fileMethod == -1)
            {
                ApiErrorException("Cad.GetPrefLayAssistApplic");
            }

            return (NameAssist)fileMethod;
        }
		
		 /// <summary>
		/// This function Returns the "Name Assist Configuration file" preference setting.
		/// </summary>
		/// <param name="fileName">
		/// Name of the file to use for name assist. If this is FALSE then no assist is used.
		/// </param>
		public static void GetPrefLayAssistCfg(out string fileName)
        {
            StringBuilder stringBuilder = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefLayAssistCfgWF(stringBuilder, stringBuilder.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefLayAssistCfg");
                }
                if (stringBuilder.Length >= stringBuilder.Capacity - 1)
                {
                    stringBuilder.Capacity = stringBuilder.Capacity*2;
                    done = false;
                }
            } while (!done);
            fileName = stringBuilder.ToString();
        }
		
		 /// <summary>
		/// This function returns the Unique settings controlling the uniqueness of the DESIGN layer names.
		/// </summary>
		/// <returns>
		/// The Layer Name Unique Setting.
		/// </returns>
		public static NameAssist GetPrefLayNamesUnique()
        {
            MCad.CadClearErrors();

            // The unique-name setting is cast to the NameAssist enum type, the same type used for
            // the assist setting above.
            int uniqueLayerName = MCad.CadGetPrefLayNamesUnique();

            if (uniqueLayerName == -1)
            {
                ApiErrorException("Cad.GetPrefLayNamesUnique");
            }

            return (NameAssist)uniqueLayerName;
        }
		
		 /// <summary>
		/// This function Returns the MeasureDialogues setting in the preferences.
		/// </summary>
		/// <returns>
		/// TRUE if linear dimension objects are to have up to date ChangeDims optiondialogues, otherwise FALSE
		/// </returns>
		public static bool GetPrefMeasureDialogues()
        {
            MCad.CadClearErrors();

            // Minus one raises, and any other non-zero value reads as true.
            int measureDialogues = MCad.CadGetPrefMeasureDialogues();

            if (measureDialogues == -1)
            {
                ApiErrorException("Cad.GetPrefMeasureDialogues");
            }

            return measureDialogues != 0;
        }    
    }
}
