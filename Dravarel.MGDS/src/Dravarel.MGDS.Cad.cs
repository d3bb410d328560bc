using System;

namespace Dravarel.MGDS
{
    public partial class Cad
    {
        /// <summary>
        /// Adjust the quality of rendering, in a preview window. 
        /// This corresponds with the New/Update menu command in the Render menu.
        /// </summary>
        public static void RenderQuality(RenderQuality quality)
        {
            // Clearing first means any error checked after a zero result comes from this call
            // alone. Every wrapper in this class follows the same clear, call, check order.
            MCad.CadClearErrors();
            // A zero native result means failure. Any other value is success.
            if (MCad.CadRenderQuality(quality) == 0)
            {
                Cad.ApiErrorException("Cad.RenderQuality");
            }
        }


        /// <summary>
        /// Re-render the current preview.
        /// This corresponds with the Refresh menu command in the Render menu.
        /// </summary>
        public static void RenderRefresh()
        {
            MCad.CadClearErrors();
            if (MCad.CadRenderRefresh() == 0)
            {
                Cad.ApiErrorException("Cad.RenderRefresh");
            }
        }


        /// <summary>
        /// Render the current preview to a file in bitmap format.
        /// </summary>
        public static void RenderToFile(
            string filename,
            int width,
            int height,
            int depth
        )
        {
            MCad.CadClearErrors();
            // The file name goes to the wide-character native entry point, so it is not converted
            // to an ANSI code page.
            if (MCad.CadRenderToFileW(filename, width, height, depth) == 0)
            {
                Cad.ApiErrorException("Cad.RenderToFile");
            }
        }


        /// <summary>
        /// Update the preview according to the setting in the Update flag in the Render menu. 
        /// This corresponds with the New/Update menu command in the Render menu.
        /// </summary>
        public static void RenderUpdateAll()
        {
            MCad.CadClearErrors();
            if (MCad.CadRenderUpdateAll() == 0)
            {
                Cad.ApiErrorException("Cad.RenderUpdateAll");
            }
        }


        /// <summary>
        /// Update the preview to take into account changes that will make a difference only to the distance-dependent environment effects 
        /// (such as atmosphere, distance cueing, and distance blur). If there is already a preview window open, only the required re-rendering will be performed.
        /// This corresponds with the New/Update/preview Atmosphere, ... menu command in the Render menu.
        /// </summary>
        public static void RenderUpdateEnv()
        {
            MCad.CadClearErrors();
            if (MCad.CadRenderUpdateEnv() == 0)
            {
                Cad.ApiErrorException("Cad.RenderUpdateEnv");
            }
        }


        /// <summary>
        /// Update the preview to take into account changes that will make a difference only to the geometry (or geometry-related parts of surfaces 
        /// - for example, projection mapping). If there is already a preview window open, only the required re-rendering will be performed.
        /// This corresponds with the New/Update/preview Geometry, ... menu command in the Render menu.
        /// </summary>
        public static void RenderUpdateGeometry()
        {
            MCad.CadClearErrors();
            if (MCad.CadRenderUpdateGeometry() == 0)
            {
                Cad.ApiErrorException("Cad.RenderUpdateGeometry");
            }
        }


        /// <summary>
        /// Update the preview to take into account changes that will make a difference only to the lights. 
        /// If there is already a preview window open, only the required re-rendering will be performed.
        /// This corresponds with the New/Update/preview Lights, ... menu command in the Render menu.
        /// </summary>
        public static void RenderUpdateLights()
        {
            MCad.CadClearErrors();
            if (MCad.CadRenderUpdateLights() == 0)
            {
                Cad.ApiErrorException("Cad.RenderUpdateLights");
            }
        }


        /// <summary>
        /// Update the preview to take into account changes that will make a difference only to the viewing parameters. 
        /// If there is already a preview window open, only the required re-rendering will be performed.
        /// This corresponds with the New/Update/preview View menu command in the Render menu.
        /// </summary>
        public static void RenderUpdateView()
        {
            MCad.CadClearErrors();
            if (MCad.CadRenderUpdateView() == 0)
            {
                Cad.ApiErrorException("Cad.RenderUpdateView");
            }
        }


        /// <summary>
        /// Save the current preview.
        /// This corresponds with the Save As command in the Render menu.
        /// </summary>
        public static void RenderViewSave(string filename, int depth)
        {
            MCad.CadClearErrors();
            if (MCad.CadRenderViewSaveW(filename, depth) == 0)
            {
                Cad.ApiErrorException("Cad.RenderViewSave");
            }
        }


        /// <summary>
        /// Set the name of the selection, by entering a name at the Command line. 
        /// If there is no name at the Command level the user is prompted for one. 
        /// A zero length string will cancel the command. If the given name is already in use, it is selected as the current selection, and no other change is made.
        /// </summary>
        public static void RenSelection(string objName)
        {
            MCad.CadClearErrors();
            if (MCad.CadRenSelectionW(objName) == 0)
            {
                Cad.ApiErrorException("Cad.RenSelection");
            }
        }


        /// <summary>
        /// Reset an Alias entry to the current Selection, as with the Cad.SelectionGet function.
        /// </summary>
        public static void ResetAlias(AliasName aliasType)
        {
            MCad.CadClearErrors();
            if (MCad.CadResetAlias(aliasType) == 0)
            {
                Cad.ApiErrorException("Cad.ResetAlias");
            }
        }


        /// <summary>
        /// Reweigh the current active layer and reset its extent.
        /// This corresponds with the layer Weight and extent Adjust menu command.
        /// </summary>
        public static void ResetLayer()
        {
            MCad.CadClearErrors();
            if (MCad.CadResetLayer() == 0)
            {
                Cad.ApiErrorException("Cad.ResetLayer");
            }
        }


        /// <summary>
        /// Reset the co-ordinates of the current instanced object to be the same as those of the work plane.
        /// </summary>
        public static void ResetObject()
        {
            MCad.CadClearErrors();
            if (MCad.CadResetObject() == 0)
            {
                Cad.ApiErrorException("Cad.ResetObject");
            }
        }


        /// <summary>
        /// Reset the co-ordinates of the current primitive to be the same as those of the work plane.
        /// </summary>
        public static void ResetPrim()
        {
            MCad.CadClearErrors();
            if (MCad.CadResetPrim() == 0)
            {
                Cad.ApiErrorException("Cad.ResetPrim");
            }
        }


        /// <summary>
        /// Restore the original state of the menus, that is undo the effects of the last make commands.
        /// </summary>
        public static void RestoreMenuState()
        {
            MCad.CadClearErrors();
            if (MCad.CadRestoreMenuState() == 0)
            {
                Cad.ApiErrorException("Cad.RestoreMenuState");
            }
        }


        /// <summary>
        /// Reverse the orientation of a selected line or shape(s), if any.
        /// This corresponds with the Shape Reverse menu command.
        /// </summary>
        public static void ReverseSel()
        {
            MCad.CadClearErrors();
            if (MCad.CadReverseSel() == 0)
            {
                Cad.ApiErrorException("Cad.ReverseSel");
            }
        }


        /// <summary>
        /// Revolve a selected shape(s) about the axis of the work plane, if any.
        /// This corresponds with the Shape Revolve menu command.
        /// </summary>
        public static void RevolveSel()
        {
            MCad.CadClearErrors();
            if (MCad.CadRevolveSel() == 0)
            {
                Cad.ApiErrorException("Cad.RevolveSel");
            }
        }


        /// <summary>
        /// Revolve a selected shape(s) about the axis of the current work plane by the specified angle.
        /// This corresponds with the Shape Revolve menu command.
        /// </summary>
        public static void RevolveSelAngle(double startAngle, double endAngle)
        {
            MCad.CadClearErrors();
            if (MCad.CadRevolveSelAngle(startAngle, endAngle) == 0)
            {
                Cad.ApiErrorException("Cad.RevolveSelAngle");
            }
        }


        /// <summary>
        /// Revolve a selected shape(s) about the axis of the current work plane by the specified angle and around the specified centre.
        /// This corresponds with the Shape Revolve menu command.
        /// </summary>
        public static void RevolveSelPos(Vector pos, double angle)
        {
            MCad.CadClearErrors();
            // pos is a by-value struct, so passing it by reference lets the native side read it
            // without changing the caller's vector.
            if (MCad.CadRevolveSelPos(ref pos, angle) == 0)
            {
                Cad.ApiErrorException("Cad.RevolveSelPos");
            }
        }


        /// <summary>
        /// Rubber bands a circular arc, with a starting point at the given point or where the cursor is clicked. 
        /// If the centre is at the given position, the circular arc retains the same radius and is rotated about the centre by the same angle as the user has rubber 
        /// banded away from that position (that is, the angle of the cursor from the centre relative to the axis of the work plane). 
        /// If the extra position is given with the minor or major arc mode, the circular arc retains the same radius and is rotated about the centre to pass through that position. 
        /// If the extra position is given with the three point or tangent arc mode, the circular arc follows the cursor, passing through the extra position.
        /// This corresponds with the semi arc, Semi minor arc and Full arc primitives.
        /// </summary>
        public static Snapped RubberBandArc
        (
            out Vector argPos,
            ref string snap,
            string prompt,
            Snap snapType,
            Vector startPt,
            RBandArc arcMode,
            Vector extraPt,
            double bulge
        )
        {
            // The snap text goes in and comes back through the same buffer, so the builder starts
            // with the caller's text and at least TINY_BUFSIZE characters of capacity. A longer
            // snap string raises the starting capacity to fit it.
            System.Text.StringBuilder builder = new System.Text.StringBuilder(snap, TINY_BUFSIZE);
            int result;
            bool doAgain;
            do
            {
                // The flag is inverted: true ends the loop and false repeats it. A retry happens
                // only when the buffer looks full.
                doAgain = true; // usually we don't go around again
                // Errors are cleared on every pass, so an error read after a retried call belongs
                // to that call and not to an earlier attempt.
                MCad.CadClearErrors();
                // The capacity passed to the native side is the builder's current capacity, so
                // each retry offers the doubled size.
                result = MCad.CadRubberBandArcWF(out argPos, builder,
                    builder.Capacity, prompt, snapType, ref startPt, arcMode, ref extraPt,
                    bulge);
                if (result == 0)
                {
                    Cad.ApiErrorException("Cad.RubberBandArc");
                }
                // A result that reaches Capacity - 1 characters may have been cut off to leave
                // room for the terminator, so it is discarded. For example, with capacity 256, a
                // length of 255 triggers a retry at capacity 512.
                if (builder.Length >= builder.Capacity - 1) // we didn't have a big
                                                            // enough buffer, so throw
                                                            // the data away and go
                                                            // around again with a
                                                            // bigger buffer
                {
                    // Doubling bounds the number of retries: from 256, a 2000-character snap needs
                    // three retries (512, 1024, 2048).
                    builder.Capacity = builder.Capacity * 2;
                    doAgain = false;
                }
            }
            while (!doAgain);
            // The caller's snap is replaced only after a pass whose output fit in the buffer.
            snap = builder.ToString();
            // Zero is handled above, so the value cast here is the non-zero status the native call
            // returned.
            return (Snapped)result;
        }


        /// <summary>
        /// Rubber bands a circle or ellipse, with its centre at the given point or where the cursor is clicked. The second click defines the first axis.
        /// This corresponds with the Circle and Ellipse primitives.
        /// </summary>
        public static Snapped RubberBandCircle(out Vector argPos, ref string snap,
            string prompt, Snap snapType, Vector centre)
        {
            // As in RubberBandArc, the caller's snap text seeds the buffer, and its length or
            // TINY_BUFSIZE sets the starting capacity, whichever is larger.
            System.Text.StringBuilder builder = new System.Text.StringBuilder(snap, TINY_BUFSIZE);
            int result;
            bool doAgain;
            do
            {
                doAgain = true; // usually we don't go around again
                MCad.CadClearErrors();
                result = MCad.CadRubberBandCircleWF(out argPos, builder,
                    builder.Capacity, prompt, snapType, ref centre);
                if (result == 0)
                {
                    Cad.ApiErrorException("Cad.RubberBandCircle");
                }
                // Output filling Capacity - 1 characters is treated as possibly truncated. The
                // loop repeats with double the capacity until the text fits.
                if (builder.Length >= builder.Capacity - 1) // we didn't have a big
                                                            // enough buffer, so throw
                                                            // the data away and go
                                                            // around again with a
                                                            // bigger buffer
                {
                    builder.Capacity = builder.Capacity * 2;
                    doAgain = false;
                }
            }
            while (!doAgain);
            // snap is written back only after the text fits, so a truncated value is never
            // returned.
            snap = builder.ToString();
            return (Snapped)result;
        }


        /// <summary>
        /// Rubber bands a line, with a starting point at the given point or where the cursor is clicked. An optional line style name can be given to specify the line type of the line. 
        /// This corresponds with the Line primitive.
        /// </summary>
        public static Snapped RubberBandLine
        (
            out Vector argPos,
            ref string snap,
            string prompt,
            Snap snapType,
            Vector startPt,
            string lineOptions
        )
        {
            // The snap buffer doubles as input and output. It starts from the caller's text with
            // at least TINY_BUFSIZE capacity.
            System.Text.StringBuilder builder = new System.Text.StringBuilder(snap, TINY_BUFSIZE);
            int result;
            bool doAgain;
            do
            {
                doAgain = true; // usually we don't go around again
                MCad.CadClearErrors();
                result = MCad.CadRubberBandLineWF(out argPos, builder,
                    builder.Capacity, prompt, snapType, ref startPt, lineOptions);
                if (result == 0)
                {
                    Cad.ApiErrorException("Cad.RubberBandLine");
                }
                // Output of Capacity - 1 characters or more may be cut off, so the call is
                // repeated with twice the capacity.
                if (builder.Length >= builder.Capacity - 1) // we didn't have a big
                                                            // enough buffer, so throw
                                                            // the data away and go
                                                            // around again with a
                                                            // bigger buffer
                {
                    builder.Capacity = builder.Capacity * 2;
                    doAgain = false;
                }
            }
            while (!doAgain);
            snap = builder.ToString();
            return (Snapped)result;
        }


        /// <summary>
        /// <para>
        /// (Version 3.2 onwards). Draws a rubber band fence defined by a specified number of vertices.
        /// </para>
        /// <para>
        /// Normally clicking left or right will end the command. But if nPoints is positive then the user must select exactly that number of points. 
        /// If nPoints is negative then the user must select at least that number of points and can terminate the command by right clicking.
        /// </para>
        /// <para>
        /// If startPtGiven is true, the initial invisible "last point" will be set to the given point; otherwise it is set to the point that was last read using one of the other input functions.
        /// If the return value is CADFENCE_STEP_BACK the user has elected to remove the last vertex recorded and go back one step along the fence 
        /// (this is accomplished by right clicking). The return value is CADFENCE_OK if the command terminates normally (by a left or right click)
        /// </para>
        /// Note:
        /// <para>
        /// This function mimics, as closely as possible, the built-in MGDS functions that implement the most fundamental of fence operations.
        /// </para>
        /// </summary>
        public static FenceStatus RubberBandNP(
            int nPoints,
            Boolean startPtGiven,
            Vector startPt
        )
        {
            MCad.CadClearErrors();
            // startPt is passed by reference to match the native signature. The caller's copy is
            // unaffected because the parameter is a by-value struct.
            int result = MCad.CadRubberBandNP(nPoints, startPtGiven, ref startPt);
            if (result == 0)
            {
                Cad.ApiErrorException("Cad.RubberBandNP");
            }
            // The native return value doubles as the fence status, so any non-zero code becomes a
            // FenceStatus here.
            return (FenceStatus)result;
        }


        /// <summary>
        /// <para>
        /// Returns different results depending on whether the user clicks the left button (CADFENCE_OK) or the right button (CADFENCE_ABORT).
        /// </para>
        /// Note:
        /// <para>
        /// The fence is always complete (4 points define to the rectangle).
        /// </para>
        /// <para>
        /// This function mimics, as closely as possible, the built-in MGDS functions that implement the most fundamental of fence operations.
        /// </para>
        /// </summary>
        public static FenceStatus RubberBandRect()
        {
            MCad.CadClearErrors();
            int result = MCad.CadRubberBandRect();
            if (result == 0)
            {
                Cad.ApiErrorException("Cad.RubberBandRect");
            }
            // The non-zero native result is the fence status.
            return (FenceStatus)result;
        }


        /// <summary>
        /// Rubber bands a rectangle, with the first corner at the given point or where the cursor is clicked. 
        /// An optional rectangle rotation around its first corner can be specified. 
        /// An optional line style name can be given to specify the line type of the rectangle.
        /// This corresponds with the Rectangle primitive.
        /// </summary>
        public static Snapped RubberBandRectangle
        (
            out Vector argPos,
            ref string snap,
            string prompt,
            Snap snapType,
            Vector startPt,
            string rectOptions
        )
        {
            // The snap buffer is seeded from the caller's text, with capacity of at least
            // TINY_BUFSIZE.
            System.Text.StringBuilder builder = new System.Text.StringBuilder(snap, TINY_BUFSIZE);
            int result;
            bool doAgain;
            do
            {
                doAgain = true; // usually we don't go around again
                MCad.CadClearErrors();
                result = MCad.CadRubberBandRectangleWF(out argPos, builder,
                    builder.Capacity, prompt, snapType, ref startPt, rectOptions);
                if (result == 0)
                {
                    Cad.ApiErrorException("Cad.RubberBandRectangle");
                }
                // A buffer filled to Capacity - 1 characters is treated as truncated. It is
                // doubled and the call is repeated.
                if (builder.Length >= builder.Capacity - 1) // we didn't have a big
                                                            // enough buffer, so throw
                                                            // the data away and go
                                                            // around again with a
                                                            // bigger buffer
                {
                    builder.Capacity = builder.Capacity * 2;
                    doAgain = false;
                }
            }

            while (!doAgain);
            snap = builder.ToString();
            return (Snapped)result;
        }


        /// <summary>
        /// <para>
        /// (Version 3.1 onwards). Draws a rectangular fence until the user clicks the left mouse button or the right mouse button.
        /// </para>
        /// <para>
        /// Returns different results depending on whether the user clicks the left button (CADFENCE_OK) or the right button (CADFENCE_ABORT).
        /// </para>
        /// Notes:
        /// <list>
        /// <item>This function mimics, as closely as possible, the built-in MGDS functions that implement the most fundamental of fence operations.</item>
        /// </list>
        /// </summary>
        public static FenceStatus RubberFence()
        {
            MCad.CadClearErrors();
            int result = MCad.CadRubberFence();
            if (result == 0)
            {
                Cad.ApiErrorException("Cad.RubberFence");
            }
            // The non-zero native result is the fence status.
            return (FenceStatus)result;
        }


        /// <summary>
        /// Saves all the layers in the current vector document to a MGF '.mgs' file (a 'save-as'); the filename and path must be passed in. 
        /// A path of maximum length determined by the current operating system can be used. 
        /// The full file spec must be given as a single string that contains - at most - the drive, the directory path, the file name and the file's extension.
        /// </summary>
        public static void SaveAs(string fileName)
        {
            MCad.CadClearErrors();
            if (MCad.CadSaveAsW(fileName) == 0)
            {
                Cad.ApiErrorException("Cad.SaveAs");
            }
        }


        /// <summary>
        /// <para>
        /// Save the current preview to a file in Bitmap format. 
        /// </para>
        /// <para>
        /// The width and height are optional they are used to calculate the aspect ratio.
        /// </para>
        /// <para>
        /// Example 1: m_PreviewRenderer->SaveAsBmp("C:\\bitmaps\\result.bmp",100,100) will save a square image (red-green-blue depth 24 bits per pixel).
        /// </para>
        /// <para>
        /// Example 2: m_PreviewRenderer->SaveAsBmp("C:\\bitmaps\\result.bmp",null,null) will save an image with the same aspect ratio as the preview window.
        /// </para>
        /// <para>
        /// This corresponds with the RenderViewSave function.
        /// </para>
        /// </summary>
        public static void SaveAsBmp(string fileName, int width, int height)
        {
            MCad.CadClearErrors();
            if (MCad.CadSaveAsBmpW(fileName, width, height) == 0)
            {
                Cad.ApiErrorException("Cad.SaveAsBmp");
            }
        }


        /// <summary>
        /// Save the current preview to a file in EPIX format; the filename and path must be passed in 
        /// as well as the image's width and height (in pixels). 
        /// A path of maximum length determined by the current operating system can be used. 
        /// The full file spec must be given as a single string that contains - at most - the drive, the directory path, the file name and the file's extension. 
        /// However, the file name need not have the 'exp' extension, it will be automatically appended. 
        /// An exp file can be rendered to by the MGDS Render option.
        /// This corresponds with the Render SaveAs menu command and the RenderToFile function.
        /// </summary>
        [Obsolete("use Cad.RenderToFile()")]
        public static void SaveAsEpix(string fileName, int width, int height)
        {
            MCad.CadClearErrors();
            if (MCad.CadSaveAsEpixW(fileName, width, height) == 0)
            {
                Cad.ApiErrorException("Cad.SaveAsEpix");
            }
        }


        /// <summary>
        /// Save the vector data in VRML 2.0 format; a filename and a boolean flag are required. 
        /// If the flag is true only visible selected objects (shapes) will be saved in VMRL format; otherwise all visible objects will be saved.
        /// A path of maximum length determined by the current operating system can be used. 
        /// The full file spec must be given as a single string that contains - at most - the drive, the directory path, the file name and the file's extension. 
        /// However, the file name need not have the 'wrl' extension, it will be automatically appended.
        /// </summary>
        [Obsolete]
        public static void SaveAsWRL(string fileName, Boolean selectionOnlyFlag)
        {
            MCad.CadClearErrors();
            if (MCad.CadSaveAsWRLW(fileName, selectionOnlyFlag) == 0)
            {
                Cad.ApiErrorException("Cad.SaveAsWRL");
            }
        }


        /// <summary>
        /// Save a layer to an MGF '.mgf' file. 
        /// Pass the identification number (llink) of the layer to be saved. 
        /// This usually obtained from a previous call to the Doc.GetLayer() function which returns information in the LayerInfo structure. 
        /// The LayerInfo structure contains a filename member, and this can be used to pass the current document's path and filename to the function. 
        /// Thus the layer file will be saved in the directory where the current document (of .mgs format) 
        /// can be found with the same 8-character name but an extension '.mgl'. 
        /// If the current document is untitled, then the layer file will be saved by default to the current directory using the string in the layer name.
        /// </summary>
        public static void SaveLayer(int llink)
        {
            MCad.CadClearErrors();
            if (MCad.CadSaveLayer(llink) == 0)
            {
                Cad.ApiErrorException("Cad.SaveLayer");
            }
        }


        /// <summary>
        /// Save the user's current MGDS Virtual Reality settings in the registry for subsequent sessions.
        /// This corresponds with the VR Save as default VR settings menu command which must have been launched at least once since affecting the registry.
        /// </summary>
        public static void SavePreferences()
        {
            MCad.CadClearErrors();
            if (MCad.CadSavePreferences() == 0)
            {
                Cad.ApiErrorException("Cad.SavePreferences");
            }
        }


        /// <summary>
        /// Save the current profile (window states and command line state) to the specified MGDS profile file. 
        /// This is used by the Doc. OpenEx function to create the profile specified by the profile mode.
        /// </summary>
        public static void SaveProfile(string fileName)
        {
            MCad.CadClearErrors();
            if (MCad.CadSaveProfileW(fileName) == 0)
            {
                Cad.ApiErrorException("Cad.SaveProfile");
            }
        }


        /// <summary>
        /// The current set-up is saved so that pushing the set-up member in the actual windows set-up frame will also set the visible layers to the indicated set.
        /// </summary>
        public static void SaveSetWndLayers()
        {
            MCad.CadClearErrors();
            if (MCad.CadSaveSetWndLayers() == 0)
            {
                Cad.ApiErrorException("Cad.SaveSetWndLayers");
            }
        }


        /// <summary>
        /// Save the current set-up of windows open in an alternative ie. non-default slot.
        /// </summary>
        public static void SaveSetWndOnly()
        {
            MCad.CadClearErrors();
            if (MCad.CadSaveSetWndOnly() == 0)
            {
                Cad.ApiErrorException("Cad.SaveSetWndOnly");
            }
        }


        /// <summary>
        /// Save the view/projection status of the data in the currently active edit window. 
        /// This view is used to replace the currently visible layers and is the default view when a new window is opened.
        /// </summary>
        public static void SaveView()
        {
            MCad.CadClearErrors();
            if (MCad.CadSaveView() == 0)
            {
                Cad.ApiErrorException("Cad.SaveView");
            }
        }


        /// <summary>
        /// Level the current work plane to correctly orient the selection in an isometric schedule, takeoff or a perspective view.
        /// </summary>
        public static void Schedule(Schedule selectOption)
        {
            MCad.CadClearErrors();
            if (MCad.CadSchedule(selectOption) == 0)
            {
                Cad.ApiErrorException("Cad.Schedule");
            }
        }


        /// <summary>
        /// Add the current edit window "object/primitive pointer" to the selection list. 
        /// The edit window "object/primitive pointer" is set to the last object and primitive picked before the command was issued.
        /// </summary>
        public static void SelectAdd()
        {
            MCad.CadClearErrors();
            if (MCad.CadSelectAdd() == 0)
            {
                Cad.ApiErrorException("Cad.SelectAdd");
            }
        }


        /// <summary>
        /// Selects all shapes in the current drawing document.
        /// </summary>
        public static void SelectAll()
        {
            MCad.CadClearErrors();
            if (MCad.CadSelectAll() == 0)
            {
                Cad.ApiErrorException("Cad.SelectAll");
            }
        }


        /// <summary>
        /// Get selected shapes from current view.
        /// </summary>
        public static void SelectionGet(Boolean copy)
        {
            MCad.CadClearErrors();
            if (MCad.CadSelectionGet(copy) == 0)
            {
                Cad.ApiErrorException("Cad.SelectionGet");
            }
        }


        /// <summary>
        /// Make the current object/primitive pointer's object (or objects if there is a selection in force) the selection list.
        /// If there is a selection in force, that selection list is updated as appropriate. 
        /// If there is no selection in force, the current object/primitive pointer's object becomes the only object in the selection list. (See section 2.3, above).
        /// </summary>
        public static void SelectObject()
        {
            MCad.CadClearErrors();
            if (MCad.CadSelectObject() == 0)
            {
                Cad.ApiErrorException("Cad.SelectObject");
            }
        }


        /// <summary>
        /// Select arbitrary polygons.
        /// </summary>
        public static void SelectPoly(SelectionPoly selMode)
        {
            MCad.CadClearErrors();
            if (MCad.CadSelectPoly(selMode) == 0)
            {
                Cad.ApiErrorException("Cad.SelectPoly");
            }
        }


        /// <summary>
        /// Make the current edit window primitive pointer's shape (or shapes if there is a selection in force) the selection list. 
        /// If there is a selection in force, the selection list is updated as appropriate. 
        /// If there is no selection in force, the current primitive pointer's shape becomes the only shape in the selection list.
        /// </summary>
        public static void SelectPrim()
        {
            MCad.CadClearErrors();
            if (MCad.CadSelectPrim() == 0)
            {
                Cad.ApiErrorException("Cad.SelectPrim");
            }
        }


        /// <summary>
        /// Select the shape indicated by a primitive id with action as indicated by the selection mode.
        /// </summary>
        public static void SelectPrimPoly(SelectionPoly selMode, int llink, int olink,
            int plink)
        {
            MCad.CadClearErrors();
            if (MCad.CadSelectPrimPoly(selMode, llink, olink, plink) == 0)
            {
                Cad.ApiErrorException("Cad.SelectPrimPoly");
            }
        }


        /// <summary>
        /// Remove the current edit window "object/primitive pointer" from the selection list. 
        /// The edit window "object/primitive pointer" is set to the last object and primitive picked before the command was issued.
        /// </summary>
        public static void SelectRemove()
        {
            MCad.CadClearErrors();
            if (MCad.CadSelectRemove() == 0)
            {
                Cad.ApiErrorException("Cad.SelectRemove");
            }
        }


        /// <summary>
        /// Send the selected shapes to the back in the current edit window.
        /// </summary>
        public static void SendToBack()
        {
            MCad.CadClearErrors();
            if (MCad.CadSendToBack() == 0)
            {
                Cad.ApiErrorException("Cad.SendToBack");
            }
        }


        /// <summary>
        /// Set an alias to be the current Selection, as with the Cad.SelectionGet function.
        /// </summary>
        public static void SetAlias(AliasName aliasType, string nameOfAlias)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetAliasW(aliasType, nameOfAlias) == 0)
            {
                Cad.ApiErrorException("Cad.SetAlias");
            }
        }


        /// <summary>
        /// Set the angle units displayed in the coordinates box to the given units ('ddd.ddd' means decimal degrees, 'ddd.mm' means whole degrees and minutes, 
        /// 'dd.mmss' means degrees minutes and seconds) and decimal precision. 
        /// To use the settings from the windows regional settings, use MinDec.Cad.SetDefaultUnits
        /// </summary>
        public static void SetAngle(string units, int dp)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetAngleW(units, dp) == 0)
            {
                Cad.ApiErrorException("Cad.SetAngle");
            }
        }


        /// <summary>
        /// Set relative axes with respect to the given axes type supporting independent scaling of the x, y and z axes.
        /// </summary>
        public static void SetAxes(ref Axes axes, AxesRelative wrt)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetAxes(ref axes, wrt) == 0)
            {
                Cad.ApiErrorException("Cad.SetAxes");
            }
        }

        /// <summary>
        /// Sets the axes relative to the set axes.
        /// </summary>
        public static void SetAxes(ref Axes axes)
        {
            SetAxes(ref axes, AxesRelative.ToSetAxes);
        }


        /// <summary>
        /// <para>
        /// Set the orientation of the current axes, invalidating any unsaved instance (arrays of shapes, the contents of the current axes may be moved into an instance using 
        /// CadSaveAxes, see below). 
        /// The rotation angles (heading, pitch and roll) are supplied in a vector in the same format as supplied by the cadGetPhotoEye function; they are in degrees 
        /// but should not range outside -180 to +180. 
        /// In other respects, the attitude vector is standard, the three angles define the rotation from magnetic north (the y axis, (0,1,0)) to the heading, 
        /// followed by a rotation about the heading axis and finally a rotation about the now transformed project axis.
        /// If the heading angle is set to -360 to +360 , the field angleLocked will be set to true, and successive extrusions will be in the same direction unless 
        /// a new heading angle is set. 
        /// The axes heading will change after an extrusion to the new direction. Other latched extrusions are relative to the axes heading so that successive extrusions will be rotated.
        /// </para>
        /// Notes:
        /// <para>
        /// You may get an unexpected error if you pass an axes definition which could not be reproduced in the drawing, equality checking is very strict. 
        /// To avoid this, it is usually safest to use the CadGetAxes function to get the current axes, change it and then re-set it.
        /// </para>
        /// <para>
        /// A axes rotated about 2 of its axes in the same extrusion vectors may have its handedness inverted.
        /// </para>\
        /// <para>
        /// Any latched extrusions are not relative to the current axes orientation and can be saved in an instance (using CadSaveAxes).
        /// </para>
        /// </summary>
        public static void SetAxesAngle(Vector orient)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetAxesAngle(ref orient) == 0)
            {
                Cad.ApiErrorException("Cad.SetAxesAngle");
            }
        }


        /// <summary>
        /// Set the origin of the axes to a new position. 
        /// The instance is saved, so the new origin affects the axis location of currently set up axes.
        /// See CadSaveAxes above for the consequences of saving an instance.
        /// </summary>
        public static void SetAxesOrg(Vector org)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetAxesOrg(ref org) == 0)
            {
                Cad.ApiErrorException("Cad.SetAxesOrg");
            }
        }


        /// <summary>
        /// Set the global scale factor for the work plane and associates axes to the values given in the structure. 
        /// </summary>
        public static void SetAxesScale(double axesScale)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetAxesScale(axesScale) == 0)
            {
                Cad.ApiErrorException("Cad.SetAxesScale");
            }
        }


        /// <summary>
        /// To retore the axes to the last saved drawing aspect, use ResetAxes.
        /// The work plane and associated axes may be turned off/on (in non-perspective, ie. orthographic, views)
        /// </summary>
        public static void SetAxesShow(Boolean show)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetAxesShow(show) == 0)
            {
                Cad.ApiErrorException("Cad.SetAxesShow");
            }
        }


        /// <summary>
        /// Set the current character style to one of the given alias names. The cstyle string identifies the character style, and must be decorated with: 
        /// "@long" if a style long name is given, "@short" if a short name is given, "@asis" if it's already a correctly formed style name or "@alias" etc. 
        /// for a pre-defined alias character style. 
        /// If the name is not recognised or can't be used in the given situation an exception is thrown.
        /// </summary>
        public static void SetCharStyle(string cstyle)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetCharStyleW(cstyle) == 0)
            {
                Cad.ApiErrorException("Cad.SetCharStyle");
            }
        }


        /// <summary>
        /// Checks or unchecks the named menu item.
        /// </summary>
        public static void SetCheckMenuCommand(string menuName, Boolean check)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetCheckMenuCommandW(menuName, check) == 0)
            {
                Cad.ApiErrorException("Cad.SetCheckMenuCommand");
            }
        }


        /// <summary>
        /// <para>Set the face material of the currently latched clump.</para>
        /// <para>If the clump is finished, this function also sets the face material of the instance being drawn by the command (the current editing instance). 
        /// Exception Handling: throws an MGException error exception in the event of bad input to the API.
        /// </para>
        /// </summary>
        public static void SetClumpFaceMaterial(string material)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetClumpFaceMaterialW(material) == 0)
            {
                Cad.ApiErrorException("Cad.SetClumpFaceMaterial");
            }
        }


        /// <summary>
        /// <para>Set the edge material of the currently latched clump.</para>
        /// <para>If the clump is finished, this function also sets the edge material of the instance being drawn by the command (the current editing instance). 
        /// Exception Handling: throws an MGException error exception in the event of bad input to the API.
        /// </para>
        /// </summary>
        public static void SetClumpMaterial(string material)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetClumpMaterialW(material) == 0)
            {
                Cad.ApiErrorException("Cad.SetClumpMaterial");
            }
        }


        /// <summary>
        /// <para>Set the position of one of the points in the currently latched clump.</para>
        /// <para>If the clump is finished, this function also sets the equivalent point of the instance being drawn by the command (the current editing instance). 
        /// The index must lie within the rang zero to MAX_CLUMP_PTS-1, and the point must be indexed correctly 
        /// (as if clockwise for the first face and the last).
        /// Exception Handling: throws an MGException error exception in the event of bad input to the API.
        /// </para>
        /// </summary>
        public static void SetClumpPt(Int32 i, Vector pos)
        {
            MCad.CadClearErrors();
            // The index range is checked by the native side. An out-of-range i surfaces through
            // the zero-result path.
            if (MCad.CadSetClumpPt(i, ref pos) == 0)
            {
                Cad.ApiErrorException("Cad.SetClumpPt");
            }
        }


        /// <summary>
        /// <para>
        /// Sets the positions of all the points in the currently latched clump.
        /// </para>
        /// <para>
        /// If the clump is finished, this function also sets the equivalent points of the instance being drawn by the command (the current editing instance). 
        /// The number of points must agree with the number of points in the existing clump (8, 8 or 14), and the points must be ordered 
        /// (as if clockwise for the first face and the last); 
        /// </para>
        /// <para>
        /// Exception Handling: throws an MGException error exception in the event of bad input to the API.
        /// </para>
        /// </summary>
        public static void SetClumpPts(Int32 nPoints, Vector[] pointArray)
        {
            // The array must hold at least nPoints elements so the native side never reads past
            // its end. A longer array is allowed, and only the first nPoints are used. A null
            // array fails here on Length, before any native call.
            if (pointArray.Length < nPoints)
            {
                Cad.ApiArraySizeError("Cad.SetClumpPts", "pointArray");
            }
            // Errors are cleared only after the managed size check. A size error therefore leaves
            // the native error state as it was.
            MCad.CadClearErrors();
            int result;
            unsafe
            {
                // Pinning stops the garbage collector from moving the array while native code
                // reads it. The pointer is valid only inside this block, so the call must stay
                // inside it.
                fixed (Vector* fixed_pointArray = pointArray)
                {
                    result = MCad.CadSetClumpPts(nPoints, fixed_pointArray);
                }
            }
            if (result == 0)
            {
                Cad.ApiErrorException("Cad.SetClumpPts");
            }
        }


        /// <summary>
        /// Set the current display colour for shapes. Next and subsequent shapes are this colour (Note that parameters must be added together to give a total for the colour, one from the Kind Red, Yellow, Green, Cyan, Blue, Magenta, White, Black) 
        /// Some colours may be reserved for certain shapes or features, and these may not set as the current colour (an error will be generated).
        /// </summary>
        public static void SetColour(int colour)
        {
            MCad.CadClearErrors();
            // The colour is passed through unchanged, and reserved values are rejected natively.
            if (MCad.CadSetColour(colour) == 0)
            {
                Cad.ApiErrorException("Cad.SetColour");
            }
        }


        /// <summary>
        /// Set the red, green and blue (for the given colour) to the values of red, green and blue. The red, green and blue values should be in the range 0 to 255.
        /// </summary>
        public static void SetColourEx(int colourIndex, int red, int green, int blue, int alpha)
        {
            MCad.CadClearErrors();
            // Component ranges are not checked here. Out-of-range values reach the native call as
            // given.
            if (MCad.CadSetColourEx(colourIndex, red, green, blue, alpha) == 0)
            {
                Cad.ApiErrorException("Cad.SetColourEx");
            }
        }


        /// <summary>
        /// <para>
        /// Select from the Doc. InstancesStart iterator. 
        /// </para>
        /// <para>
        /// Iterator semantics: produces the first filename of an instance beginning with the the given wildcard. 
        /// Otherwise the left button prompting and interaction procedure is followed, as with cadPrimariveSelect.
        /// </para>
        /// </summary>
        public static void SetCurInstance(string filename, string lname, Int32 llink,
            string oname, Int32 olink)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetCurInstanceW(filename, lname, llink, oname, olink) == 0)
            {
                Cad.ApiErrorException("Cad.SetCurInstance");
            }
        }


        /// <summary>
        /// Set the current cursor shape to a cursor defined within the given file file; 
        /// the filename and path must be passed in. The filename may be null to revert to the default system cursor.
        /// </summary>
        public static void SetCursorFromFile(string filename)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetCursorFromFileW(filename) == 0)
            {
                Cad.ApiErrorException("Cad.SetCursorFromFile");
            }
        }


        /// <summary>
        /// Set the line style for editing to a given iLine style name. The lstyle string identifies the line style, and is qualified as for Cad.SetCharStyle.
        /// </summary>
        public static void SetEditLineStyle(string lstyle)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetEditLineStyleW(lstyle) == 0)
            {
                Cad.ApiErrorException("Cad.SetEditLineStyle");
            }
        }


        /// <summary>
        /// Set the material for editing to a given material name. The mstyle string identifies the material, and is qualified as for Cad.SetCharStyle.
        /// </summary>
        public static void SetEditMaterial(string material)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetEditMaterialW(material) == 0)
            {
                Cad.ApiErrorException("Cad.SetEditMaterial");
            }
        }


        /// <summary>
        /// <para>
        /// Set the colour for editing to a given value. The string identifies the colour, and can be qualified as follows:
        /// </para>
        /// <list>
        /// <item>"@long", the rest of the string is a style long name of indices.</item>
        /// <item>"@short", the rest of the string is a style name of indices.</item>
        /// <item>"@asis", assume the string is an already correct colour specification.</item>
        /// <item>"@alias", the rest of the string is an alias.</item>
        /// </list>
        /// <para>
        /// If the name is not recognised or can't be used in the given situation an exception is thrown.
        /// </para>
        /// </summary>
        public static void SetEditColour(string colour)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetEditColourW(colour) == 0)
            {
                Cad.ApiErrorException("Cad.SetEditColour");
            }
        }


        /// <summary>
        /// Sets the current editing instance to be the instance (shape) indicated by a given object channel ID. instance (shape) indicated by a given object (via the objName argument). 
        /// The argument must identify a shape and must not be null. 
        /// </summary>
        public static void SetEditObj(string objName)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetEditObjW(objName) == 0)
            {
                Cad.ApiErrorException("Cad.SetEditObj");
            }
        }


        /// <summary>
        /// Set the text for editing to a given text name. The cstyle string identifies the text, and is qualified as for Cad.SetCharStyle.
        /// </summary>
        public static void SetEditText(string cstyle)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetEditTextW(cstyle) == 0)
            {
                Cad.ApiErrorException("Cad.SetEditText");
            }
        }


        /// <summary>
        /// Set the face material of the currently latched shape.
        /// </summary>
        public static void SetFaceMaterial(string material)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetFaceMaterialW(material) == 0)
            {
                Cad.ApiErrorException("Cad.SetFaceMaterial");
            }
        }


        /// <summary>
        /// Set the number of facets per 360 degrees of arc (extrusions and rotations) that subsequent arced shapes will have to n facets. 
        /// n may take the range 0 to 60, since higher values won't be representable. If n is zero (the default) the shapes will be drawn accurately.
        /// </summary>
        public static void SetFacet(int n)
        {
            MCad.CadClearErrors();
            // n is not range-checked here. Values outside what the native side accepts surface as
            // a zero result.
            if (MCad.CadSetFacet(n) == 0)
            {
                Cad.ApiErrorException("Cad.SetFacet");
            }
        }


        /// <summary>
        /// <para>
        /// Set the grid to a constant exponentiated state in an open drawing edit window. 
        /// </para>
        /// <para>
        /// The x and y grid settings are given as xnNudgeGrid and ynNudgeGrid, respectively, 
        /// if the early 3.0 axes widths (xsAxesWidth and ysAxesWidth) are not sufficient to describe the axes - 
        /// e.g. xLinearSpacing and xExponentSpacing differ.
        /// </para>
        /// </summary>
        public static void SetGrid(GridStatus gridState, double xgrid, double ygrid)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetGrid(gridState, xgrid, ygrid) == 0)
            {
                Cad.ApiErrorException("Cad.SetGrid");
            }
        }


        /// <summary>
        /// <para>Set the grid to a constant state in an open drawing edit window.</para>
        /// <para>
        /// OPTIONS can be from:
        /// <list>
        /// <item>"CadSetGrid exponential" exponential grid state on</item>
        /// <item>"CadSetGrid linear" linear grid state on</item>
        /// <item>"CadSetGrid off" grid state off</item>
        /// <item>"CadSetGrid toggle" toggled grid state on</item>
        /// </list>
        /// </para>
        /// </summary>
        public static void SetGridEx(double xgrid, double ygrid, string options)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetGridExW(xgrid, ygrid, options) == 0)
            {
                Cad.ApiErrorException("Cad.SetGridEx");
            }
        }


        /// <summary>
        /// Set the justification of subsequent new text line to one of "Cad.left", "Cad.right" and "Cad.centre").
        /// </summary>
        public static void SetJust(string just)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetJustW(just) == 0)
            {
                Cad.ApiErrorException("Cad.SetJust");
            }
        }


        /// <summary>
        /// Set the current drawing layer via its linkname.
        /// </summary>
        public static void SetLayer(int llink)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetLayer(llink) == 0)
            {
                Cad.ApiErrorException("Cad.SetLayer");
            }
        }


        /// <summary>
        /// Cad.SetLight
        /// </summary>
        /// <param name="light"></param>
        public static void SetLight(string light)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetLightW(light) == 0)
            {
                Cad.ApiErrorException("Cad.SetLight");
            }
        }


        /// <summary>
        /// Set the current line style for subsequent primitives to the given alias name. 
        /// The lstyle string identifies the line style, and is qualified as for Cad.SetCharStyle.
        /// </summary>
        public static void SetLineStyle(string lstyle)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetLineStyleW(lstyle) == 0)
            {
                Cad.ApiErrorException("Cad.SetLineStyle");
            }
        }


        /// <summary>
        /// Set the current invisible mouse/snap position to the secondary position indicated. 
        /// pos is a structure containing three floating point values defining a position in two or three space; for a two space position set z to zero.
        /// This feature being added in MGDS 3.1 It allows a direct position input via APIs in addition to direct position input with the left hand mouse button.
        /// </summary>
        public static void SetMousePos(Vector pos)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetMousePos(ref pos) == 0)
            {
                Cad.ApiErrorException("Cad.SetMousePos");
            }
        }


        /// <summary>
        /// Set the current objects index to that object indicated by a given llink and olink. llink is obtained from the last call to Doc.LayerStart. 
        /// olink is obtained from the last call to Cad.ObjectStart or Cad.ObjectNext.
        /// </summary>
        public static void SetObject(Int32 llink, Int32 olink)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetObject(llink, olink) == 0)
            {
                Cad.ApiErrorException("Cad.SetObject");
            }
        }


		/// <summary>
		/// <para>
        /// Set the camera corners of a photo projection. If a photo projection is current, this will cause a photo redraw. 
        /// </para>
		/// <para>
        /// The points are intepreted as per the picture below.The handedness of the points is forced, e.g. a left handed projection 
		/// will be made right handed, and the up vector will be made perpendicular to the eye vector. If the source file (and below it the system) are not present, the projection will be zoomed onto a bland image until a valid source is available.
		/// </para>
		/// <para>
		/// ezgif.com_video-to-gif_converterP1.png
		/// </para>
        /// Notes:
        /// <list>
        /// <item>See Photomatch for more details on photo projections.</item>
        /// </list>
        /// If the points given are collinear, or two or more are coincident a message is displayed to the user, and an error is returned. Exception Handling: throws Cad.ApiErrorException exception.
		/// </summary>
        public static void SetPhotoCorners(Vector[] pointArray4)
        {
            // The native call takes a bare pointer with no count and reads four corners, so fewer
            // than four elements is rejected before anything is pinned.
            if (pointArray4.Length < 4)
            {
                Cad.ApiArraySizeError("Cad.SetPhotoCorners", "pointArray4");
            }
            MCad.CadClearErrors();
            int result;
            unsafe
            {
                // The array stays pinned only for the duration of the native call.
                fixed (Vector* fixed_pointArray4 = pointArray4)
                {
                    result = MCad.CadSetPhotoCorners(fixed_pointArray4);
                }
            }
            if (result == 0)
            {
                Cad.ApiErrorException("Cad.SetPhotoCorners");
            }
        }


        /// <summary>
        /// <para>Set the extent of current photo projction to the corners indicated.</para>
        /// <para>
        /// If a photo projection is current, this will cause a photo redraw.  \n  If the source info is not available (or if this is a new projection which used a default image) the
        /// projection will zoom into a white image until a valid source is available. 
        /// </para>
        /// Notes:
        /// <para>See Photomatch for more details on photo projections.</para>
        /// <para>If the extent given is zero (including zero size in either the x or y dimension) an error is returned. Exception Handling: throws Cad.ApiErrorException exception</para>
        /// </summary>
        public static void SetPhotoExtent(double xlo, double ylo, double xhi, double yhi)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetPhotoExtent(xlo, ylo, xhi, yhi) == 0)
            {
                Cad.ApiErrorException("Cad.SetPhotoExtent");
            }
        }


        /// <summary>
        /// <para>
        /// Set the eye position of a photo projection. If a photo projection is current, this will cause a cadRedraw.
        /// </para>
        /// <para>
        /// The point is in the coordinate system that was used when setting the corners of the photo.
        /// </para>
        /// Note:
        /// <list>
        /// <item>See Photomatch for more details on photo projections.</item>
        /// </list>
        /// </summary>
        public static void SetPhotoEye(Vector eyePos)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetPhotoEye(ref eyePos) == 0)
            {
                Cad.ApiErrorException("Cad.SetPhotoEye");
            }
        }


        /// <summary>
        /// <para>
        /// Set the eye position of the current camera projection. 
        /// </para>
        /// <para>
        /// If a projection is not current this call has no effect, so use Cad.SetCurProjection to make the current projection a projection in 
        /// the expected camera sense (i.e. use a condition like this: if( Doc.GetViewMode() != CAMERA) Doc.SetViewMode( CAMERA), and once in camera mode the CadSetPhotoFromCurProjection call may be made.
        /// </para>
        /// Note: 
        /// <list>
        /// <item>This call also sets the look position, so called in that order, it will simply reset the eye position. Exception Handling: throws a Cad.ApiErrorException exception.</item>
        /// </list>
        /// </summary>
        public static void SetPhotoFromCurProjection(PhotoKeep constrain)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetPhotoFromCurProjection(constrain) == 0)
            {
                Cad.ApiErrorException("Cad.SetPhotoFromCurProjection");
            }
        }


        /// <summary>
        /// <para>Set the center of rotation of a photo projection. If a photo projection is current, this will cause a redraw.</para>
        /// </summary>
        /// <remarks> 
        /// The point is in the coordinate system that was used when setting the corners of the photo. 
        /// See Photomatch for more details on photo projections. 
        /// </remarks>
        public static void SetPhotoLook(Vector lookPos)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetPhotoLook(ref lookPos) == 0)
            {
                Cad.ApiErrorException("Cad.SetPhotoLook");
            }
        }


        /// <summary>
        /// <para>Set the quality of a photo projection. If a photo projection is current, this will cause a photo redraw. </para>
        /// </summary>
        /// <remarks>
        /// The quality is a product of texture resolution and also texture mapping quality (e.g. MipMapping).
        /// The angle converts some linear filter modes for anisotropic filtering at the expense of video memory - making the texture clearer when looking at it 
        /// at glancing angles - in the range from 0-degrees to 180-degrees. 
        /// The rotation can cause a lower resolution image to be shown using less video memory.
        /// </remarks>
        public static void SetPhotoQuality(Quality quality, double angle, double rotation)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetPhotoQuality(quality, angle, rotation) == 0)
            {
                Cad.ApiErrorException("Cad.SetPhotoQuality");
            }
        }


        /// <summary>
        /// <para>Set the image for the photomatch projection. If a photo projection is current, this will cause a redraw. </para>
        /// </summary>
        /// <remarks>
        /// The file must be in a supported image filem, supported texture manipulation operations can reduce the texture used in video card based rendering modes though, 
        /// for this reason standard image images can be used (e.g. bit depths of 1,8,15,16,24,or 32 or any quality setting). 
        /// For backwards compatibilty, .gif format is acceptable as SetPhotoQuality can set the texture lowly; 
        /// For older drawings where the tga source probably no longer exists a .gif can be made to restore the backdrop, 
        /// which takes much much less memory to generate a texture (see SetPhotoResolution).
        /// When setting a gif image, the texture is limited to 1280-pixels in any dimension (and not by physical memory or speed either).
        /// </remarks>
        public static void SetPhotoSource(string photoSource)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetPhotoSourceW(photoSource) == 0)
            {
                Cad.ApiErrorException("Cad.SetPhotoSource");
            }
        }


        /// <summary>
        /// <para>
        /// Set the current primitive index to that shape indicated by a given llink, olink and shape index. 
        /// </para>
        /// <para>
        /// llink is obtained from the last call to Doc.LayerStart, olink is obtained from the last call to Cad.ObjectStart or 
        /// Cad.ObjectNext, and the final parameter is one of the channels obtained as a result of calling Cad.PrimitiveStart or Cad.PrimitiveNext.
        /// </para>
        /// </summary>
        public static void SetPrimitive(Int32 llink, Int32 olink, Int32 plink)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetPrimitive(llink, olink, plink) == 0)
            {
                Cad.ApiErrorException("Cad.SetPrimitive");
            }
        }


        /// <summary>
        /// Sets the profile to be used by the program. The name argument can identify either a special profile ("default.mgp" for the default profile) such as might have been 
        /// obtained via the ProfileMode and ErrMode functions, or a fully pathed .MGP file.
        /// </summary>
        public static void SetProfile(string name)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetProfileW(name) == 0)
            {
                Cad.ApiErrorException("Cad.SetProfile");
            }
        }


        /// <summary>
        /// Set up a polygon for the next fill operation. 
        /// This will be used by the octant zoom, swivel, vertex, rubber fence select and point delete functions. 
        /// Normally fence fill is constructed using down-up clicks of the left mouse button, or from a complex motion of the button, but for programmed graphics this might be too clumsy. 
        /// Hence the ability to use a program to determine whether a location is in the fence polygon, based on a list of points to define the scan fill polygon.
        /// </summary>
        public static void SetScanPoly(Int32 nPoints, Vector[] pointArray)
        {
            // At least nPoints elements are required. When nPoints is zero or negative this check
            // passes, and that value goes to the native call unchanged.
            if (pointArray.Length < nPoints)
            {
                Cad.ApiArraySizeError("Cad.SetScanPoly", "pointArray");
            }
            MCad.CadClearErrors();
            int result;
            unsafe
            {
                // Pinning keeps the array in place during the native read. An empty array pins as
                // a null pointer.
                fixed (Vector* fixed_pointArray = pointArray)
                {
                    result = MCad.CadSetScanPoly(nPoints, fixed_pointArray);
                }
            }
            if (result == 0)
            {
                Cad.ApiErrorException("Cad.SetScanPoly");
            }
        }


        /// <summary>
        /// Set up a polygon to be used in selecting shapes. 
        /// This may further be used by the octant zoom, swivel, vertex, rubber fence select and point delete functions. 
        /// Normally fence fill is constructed using down-up clicks of the left mouse button, or from a complex motion of the button, but for programmed graphics this might be too clumsy. 
        /// Hence the ability to use a program to determine whether a location is in the fence polygon, based on a list of points to define the scan fill polygon.
        /// </summary>
        public static void SetSelPoly(Int32 nPoints, Vector[] pointArray)
        {
            // The same size rule as SetScanPoly applies: Length must be at least nPoints, and
            // extra elements are ignored.
            if (pointArray.Length < nPoints)
            {
                Cad.ApiArraySizeError("Cad.SetSelPoly", "pointArray");
            }
            MCad.CadClearErrors();
            int result;
            unsafe
            {
                // The array is pinned only while the native call runs.
                fixed (Vector* fixed_pointArray = pointArray)
                {
                    result = MCad.CadSetSelPoly(nPoints, fixed_pointArray);
                }
            }
            if (result == 0)
            {
                Cad.ApiErrorException("Cad.SetSelPoly");
            }
        }


        /// <summary>
        /// Set the size of the snap cross, the precision isn't required. Default is 5 dots.
        /// </summary>
        public static void SetSnapBitmap(string options)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetSnapBitmapW(options) == 0)
            {
                Cad.ApiErrorException("Cad.SetSnapBitmap");
            }
        }


        /// <summary>
        /// Set the current snap position to the position indicated. 
        /// pos is a structure containing three floating point values defining a position in two or three space; for a two space position set z to zero. 
        /// This (3.1) is a super set of the function provided by the cadSetMousePos which only works on the x-y plane.
        /// </summary>
        public static void SetSnapPos(Vector pos)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetSnapPos(ref pos) == 0)
            {
                Cad.ApiErrorException("Cad.SetSnapPos");
            }
        }


        /// <summary>
        /// Set the material for solid modelling operations to a given material name. The mstyle string identifies the material, and is qualified as for Cad.SetCharStyle.
        /// </summary>
        public static void SetSolidMaterial(string material)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetSolidMaterialW(material) == 0)
            {
                Cad.ApiErrorException("Cad.SetSolidMaterial");
            }
        }


        /// <summary>
        /// Set the units displayed in the coordinates box to a given system e.g. "rambut" and decimal precision to about 1/5th of a line's thickness.
        /// </summary>
        public static void SetUnits(string units, int dp)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetUnitsW(units, dp) == 0)
            {
                Cad.ApiErrorException("Cad.SetUnits");
            }
        }


        /// <summary>
        /// Set the changes in effect when changing nudge grid, zoom in/out, zoom select left, zoom select right, swivel, or an absolute view change. 
        /// Defaults to Cad.CHANGE_ALL, mgs 5.1 and older used Cad.NUDGE_ALL
        /// </summary>
        public static void SetViewNudgeMode(ViewNudge mode)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetViewNudgeMode(mode) == 0)
            {
                Cad.ApiErrorException("Cad.SetViewNudgeMode");
            }
        }


        /// <summary>
        /// Sets the width of a windows projection.
        /// </summary>
        public static void SetWndAngle(double viewAngle)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndAngle(viewAngle) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndAngle");
            }
        }


        /// <summary>
        /// Sets the first view being of a window/view following a Cad.WIndowOpen.
        /// </summary>
        public static void SetWndDefaultView(string viewName)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndDefaultViewW(viewName) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndDefaultView");
            }
        }


        /// <summary>
        /// <para>Delete a named view.</para>
        /// <para>
        /// Deselect the named view in the list of named views, from the Views section of Settings/Views/Windows menu command.
        /// </para>
        /// Notes:
        /// <para>
        /// Is this function another way of getting 'CadWndDeleteNamedView', either way, there's flaws with this eg. Iterator semantics, "view" is *not* a named view!
        /// </para>
        /// <para>Also, the wndDimensionMode is not supplied to the function...</para>
        /// </summary>
        public static void SetWndDeleteNamedView(string viewName)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndDeleteNamedViewW(viewName) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndDeleteNamedView");
            }
        }


        /// <summary>
        /// Update and modify the current window to one of the dimension modes. Supplying WNDDIMENSION_SYSTEM allows cycling through the various window modes.
        /// </summary>
        public static void SetWndDimension(WndDimension dimWnd)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndDimension(dimWnd) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndDimension");
            }
        }


        /// <summary>
        /// <para>Set the extent (centre) of the edit window to the values given, redrawing the window too.</para>
        /// </summary>
        /// Notes:
        /// <list>
        /// <item>This (returns NULL if the window is a picture-in-picture window) also causes cadRedraw. 
        /// If the extent is zero in all axes an error is returned unless; the drawing is in perspective,
        /// in which case the look is revert to "zero" (the default is somewhat along x and slightly above z 'behind' the x-y plane), use CadSetWndLook to reset the look.</item>
        /// <item>Exception Handling: throws Cad.ApiErrorException exception</item> 
        /// <item>If the extent is zero in all axes but the eye position is not zero an error is returned.</item>
        /// </list>
        public static void SetWndExtent(double xlo, double ylo, double xhi, double yhi)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndExtent(xlo, ylo, xhi, yhi) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndExtent");
            }
        }


        /// <summary>
        /// <para>Set the eye position of the edit window to the values given, redrawing the window too. </para>
        /// <para>For a non-perspective window the viewing direction is from the eye position towards the centre (of the view?). The new eye position must differ from the old position.</para>
        /// </summary>
        /// Note
        /// <para>Exception Handling: throws Cad.ApiErrorException exception.</para>
        public static void SetWndEye(Vector eyePos)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndEye(ref eyePos) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndEye");
            }
        }


        /// <summary>
        /// <para>
        /// Note: useful for legacy APIs (version 3.1 and before). Note that legacy APIs (version 3.1 and before) saved only the active view; during migration from version 3.1 to 3.2 
        /// this information was stored in the MGDS profile (version 3.1). Thus if MGDS 3.1 stored "CadWndFromCurProjection(orthographic)" in the active view, 
        /// that file was migrated to: "XMLCurProjection(orthographic) CadWndFromCurProjection()"
        /// </para>
        /// <para>
        /// Set the extent/eye(position) of the edit window to those of the memorised projection, and redraw; it will be perspective if there currently is a memorised projection, 
        /// orthogonal (with eye position looking straight down the effective z axis) if there isn't one. Attempting to load a foreign projection in a non-compatible drawing file will 
        /// result in this call failing silently. 
        /// </para>
        /// </summary>
        public static void SetWndFromCurProjection()
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndFromCurProjection() == 0)
            {
                Cad.ApiErrorException("Cad.SetWndFromCurProjection");
            }
        }


        /// <summary>
        /// Associate the current window with a parent window via a Win32 HWND control. Legal values are -1 (NULL) or a HWND.
        /// </summary>
        public static void SetWndHandle(int cadHwnd)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndHandle(cadHwnd) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndHandle");
            }
        }


        /// <summary>
        /// Set a hidden/toggle mode for the current edit window.
        /// </summary>
        public static void SetWndHide(HideMode hidden)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndHide(hidden) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndHide");
            }
        }


        /// <summary>
        /// Sets the displayed label of the computer graphic window.
        /// </summary>
        public static void SetWndLabel(string wndLabel)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndLabelW(wndLabel) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndLabel");
            }
        }


        /// <summary>
        /// Set the look-at position of the edit window to the values given, redrawing the window too.
        /// For a non-perspective window the viewing direction is from the eye position towards the look-at position. 
        /// The new look-at position must differ from the old position.
        /// </summary>
        public static void SetWndLook(Vector lookAt)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndLook(ref lookAt) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndLook");
            }
        }


        /// <summary>
        /// Sets the name of the computer graphic window, preserving renamed window status. 
        /// </summary>
        public static void SetWndName(string wndName)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndNameW(wndName) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndName");
            }
        }


        /// <summary>
        /// Assigns paper dimensions and origin to the current window. If args is NULL the other assignment variables are used instead.
        /// </summary>
        public static void SetWndPaper(string args)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndPaperW(args) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndPaper");
            }
        }


        /// <summary>
        /// Set the position and size of the window (in pixels) - similar to Cad.WindowOpen. 
        /// </summary>
        public static void SetWndPos(Int32 left, Int32 top, Int32 right, Int32 bottom)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndPos(left, top, right, bottom) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndPos");
            }
        }


        /// <summary>
        /// <para>
        /// Update the current view to the one prior to the current one. 
        /// If the view is non-zero zero the view changed to the desired maximum extend. 
        /// The value restore is the maximum number of prior views that are stored.
        /// </para>
        /// <para>
        /// Zero is a valid value, but echo -1 returns the Query state as enabled or disabled.
        /// </para>
        /// <para>"prev" is used by Cad.SetWndPreviousView instead of "restore".</para>
        /// </summary>
        public static void SetWndPreviousView(Int32 prev)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndPreviousView(prev) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndPreviousView");
            }
        }


        /// <summary>
        /// <para>
        /// Set the perspective as Orthographic Projection (also called Look from point of view, or LFPOV), or Camera mode.
        /// </para>
        /// <para>
        /// The function throws Cad.ApiErrorException and an appropriate message.
        /// </para>
        /// <para>
        /// All changes to projection, eye position and look-at position must use the same mode.
        /// </para>
        /// Note:
        /// <para>
        /// If you are modifying the appearance of the markers that indicate your current view position in the Markers section
        /// of the Active window setup dialog box, this will have no affect on AutoCAD files since AutoCAD can't display the 
        /// near clipping or far clipping planes.
        /// </para>
        /// </summary>
        public static void SetWndProjection(WndProjection prjWnd)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndProjection(prjWnd) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndProjection");
            }
        }


        /// <summary>
        /// Sets the quality settings of the current window. 
        /// </summary>
        public static void SetWndQuality(Quality wndQual)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndQuality(wndQual) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndQuality");
            }
        }


        /// <summary>
        /// <para>Rename a named view.</para>
        /// <para>Change the name of the view in the list of named views, for the Settings/Views/Windows command. 
        /// If in perspective mode, the function will be re-evaluated if the user has returned the view back to orthographic.
        /// The rename membership (if there is such a member) would be dropped if the eye position had been stored under the name "View" by the user: 
        /// Then Settings/Views/Windows/Edit view before the view name is changed.
        /// Calling this method while inside a DocumentGroup window move() and delete() method will issue an MGException error exception.
        /// </para>
        /// </summary>
        public static void SetWndRenameView(string oldName, string newName)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndRenameViewW(oldName, newName) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndRenameView");
            }
        }


        /// <summary>
        /// Restore a named view
        /// </summary>
        public static void SetWndRestoreNamedView(string viewName)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndRestoreNamedViewW(viewName) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndRestoreNamedView");
            }
        }


        /// <summary>
        /// <para>Update the work plane and associated axes' position, orientation and scale factors to the last autosaved values.</para>
        /// </summary>
        /// Note
        /// <para>To save the axes use SaveAxes.</para>
        public static void SetWndRestoreAxes()
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndRestoreAxes() == 0)
            {
                Cad.ApiErrorException("Cad.SetWndRestoreAxes");
            }
        }


        /// <summary>
        /// <para>Turn the display of shape intersections in the edit window on or off (this take effect following an update).</para>
        /// <para>Currently this only works with quick views. Non-perspective (orthogonal) renderings use painters algorithm which redraws the depth order of shapes as necessary.</para>
        /// </summary>
        /// Notes:
        /// <list>
        /// <item>In the basic invocation, this command checks to see if the current window is a non-perspective view, 
        /// there's a projection definition indicating such, and which doesn't have a default z- depth (that is, it must have at least one of the axes defined).</item>
        /// <item>Exception Handling: throws Cad.ApiErrorException the error message indicates "This option only works with non-perspective views around x-y, y-z or z-x".</item>  
        /// </list>
        public static void SetWndShowIntersect(Boolean show)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndShowIntersect(show) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndShowIntersect");
            }
        }


        /// <summary>
        /// Set that present work plane and axes are the ones that should be associated with the current window.
        /// </summary>
        public static void SetWndSaveAxes()
        {
            MCad.CadClearErrors();
            // Saving the present axes for the window pairs with SetWndRestoreAxes, which reads
            // them back.
            if (MCad.CadSetWndSaveAxes() == 0)
            {
                Cad.ApiErrorException("Cad.SetWndSaveAxes");
            }
        }


        /// <summary>
        /// Set fade mode opacity-based shading - MGDS 3.1 feature, included in 3.1sp1.
        /// </summary>
        public static void SetWndShowSmooth(SmoothFade fade)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndShowSmooth(fade) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndShowSmooth");
            }
        }


        /// <summary>
        /// <para>
        /// Save the view of data in the currently active edit window, optionally with an assigned name. 
        /// If the given viewName is null, the default view is set to the current view. 
        /// If the viewName is non Null, a new named view is defined. 
        /// This corresponds with the "extent/eye [as saved view]" section of the views flag and the "name" flag in the Views section of the 
        /// Settings/Views/Windows menu command.
        /// </para>
        /// <para>If the view's extent is zero, or if it's the same as the viewName, nothing happens.</para>
        /// </summary>
        public static void SetWndViewFromCurProjection(string viewName)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetWndViewFromCurProjectionW(viewName) == 0)
            {
                Cad.ApiErrorException("Cad.SetWndViewFromCurProjection");
            }
        }


        /// <summary>
        /// Starts an enumeration of all the views that match the given wildcard.
        /// </summary>
        public static bool SetWndViewScanStart(string wildcard, out string viewName)
        {
            // The view name buffer starts at 256 characters and doubles whenever the name may have
            // been truncated.
            System.Text.StringBuilder builder = new System.Text.StringBuilder(256);
            int result;
            bool doAgain;
            do
            {
                doAgain = true; // usually we don't go around again
                MCad.CadClearErrors();
                result = MCad.CadSetWndViewScanStartWF(wildcard, builder,
                    builder.Capacity);
                // A zero result here goes to ApiErrorExceptionIfAny rather than ApiErrorException.
                // Zero is also returned to the caller as false.
                if (result == 0)
                {
                    Cad.ApiErrorExceptionIfAny("Cad.SetWndViewScanStart");
                }
                // A name filling Capacity - 1 characters is treated as cut off. The enumeration
                // start is called again with a larger buffer.
                if (builder.Length >= builder.Capacity - 1) // we didn't have a big
                                                            // enough buffer, so throw
                                                            // the data away and go
                                                            // around again with a
                                                            // bigger buffer
                {
                    builder.Capacity = builder.Capacity * 2;
                    doAgain = false;
                }
            }
            while (!doAgain);
            viewName = builder.ToString();
            // True means the native call returned non-zero. viewName holds whatever the buffer
            // contains in either case.
            return (result != 0);
        }


        /// <summary>
        /// <para>Gets the next view name from an enumeration.</para>
        /// <para>
        /// This is a very simple function to fill a string passed with a name, the the buffer is terminated by a null. String buffer hasn't been tested more than 256 chars, 
        /// and it is unlikely that a view will be longer than this... Nonetheless, future iterations of the API are likely to use a pointer char array.
        /// </para>
        /// </summary>
        public static bool SetWndViewNext(out string viewName)
        {
            // The buffer starts at 256 characters, and capacity doubles on retry.
            System.Text.StringBuilder builder = new System.Text.StringBuilder(256);
            int result;
            bool doAgain;
            do
            {
                doAgain = true; // usually we don't go around again
                MCad.CadClearErrors();
                result = MCad.CadSetWndViewNextWF(builder, builder.Capacity);
                // Zero is reported as false to the caller instead of going through
                // ApiErrorException.
                if (result == 0)
                {
                    Cad.ApiErrorExceptionIfAny("Cad.SetWndViewNext");
                }
                // A full buffer means the name may be truncated. The loop grows the buffer and
                // calls CadSetWndViewNextWF again.
                if (builder.Length >= builder.Capacity - 1) // we didn't have a big
                                                            // enough buffer, so throw
                                                            // the data away and go
                                                            // around again with a
                                                            // bigger buffer
                {
                    builder.Capacity = builder.Capacity * 2;
                    doAgain = false;
                }
            }
            while (!doAgain);
            viewName = builder.ToString();
            // False when the native call returned zero.
            return (result != 0);
        }


        /// <summary>
        /// <para>Loads the specified attribute definition.</para>
        /// <para>
        /// This function is referenced to Menu//Layer/Make/Attributes and MGDL: Attributes; Query: CadAttrstyle
        /// </para>
        /// </summary>
        public static void SetXMLAttrstyle(string defn)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetXMLAttrstyleW(defn) == 0)
            {
                Cad.ApiErrorException("Cad.SetXMLAttrstyle");
            }
        }


        /// <summary>
        /// <para>Loads the specified character style definition.</para>
        /// <para>
        /// This function is referenced to Menu//Layer/Make/Charstyle and MGDL: Charstyle; Query: CadCharstyle
        /// </para>
        /// </summary>
        public static void SetXMLCharstyle(string defn)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetXMLCharstyleW(defn) == 0)
            {
                Cad.ApiErrorException("Cad.SetXMLCharstyle");
            }
        }


        /// <summary>
        /// <para>
        /// Set a prjection that is not stored in the file. 
        /// </para>
        /// <para>
        /// Rendering engines that do not support non-perspective modes (most) will render this as perspective. Legacy functions, such as CadSetWndExtent 
        /// and CadSetWndEye will cause an error; instead use CadSetWndByXML passing XML like this: <WNDEXTENT><LO><X>101.1</X><Y>-1017.71</Y> 
        /// </para>
        /// </summary>
        public static void SetXMLCurProjection(string xml)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetXMLCurProjectionW(xml) == 0)
            {
                Cad.ApiErrorException("Cad.SetXMLCurProjection");
            }
        }


        /// <summary>
        /// <para>Loads the specified light definition.</para>
        /// <para>
        /// This function is referenced to Menu//Layer/Make/Lightstyle and MGDL: Lightstyle; Query: CadLightstyle
        /// </para>
        /// </summary>
        public static void SetXMLLightstyle(string defn)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetXMLLightstyleW(defn) == 0)
            {
                Cad.ApiErrorException("Cad.SetXMLLightstyle");
            }
        }


        /// <summary>
        /// <para>Loads the specified line style definition.</para>
        /// <para>
        /// This function is referenced to Menu//Layer/Make/Linestyle and MGDL: Linestyle; Query CadLinestyle
        /// </para>
        /// </summary>
        public static void SetXMLLinestyle(string defn)
        {
            MCad.CadClearErrors();
            if (MCad.CadSetXMLLinestyleW(defn) == 0)
            {
                Cad.ApiErrorException("Cad.SetXMLLinestyle");
            }
        }
    }
}
