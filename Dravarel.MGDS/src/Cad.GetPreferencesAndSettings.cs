using System;
using System.Collections.Generic;
using System.Runtime.ConstrainedExecution;
using System.Runtime.InteropServices;
using System.Text;

namespace Dravarel.MGDS
{
    /// <summary>
    /// Static class that provides access to the %Cad API functionality.
    /// </summary>
    public partial class Cad
    {
        #region Cad methods
        /// <summary>
        /// Gets the name of the menu configuration file.
        /// </summary>
        /// <param name="fileName">The name of the menu configuration file.</param>
        public static void GetPrefMenuCfg(out string fileName)
        {
            // The buffer starts at WIN_MAX_PATH characters and doubles each time the native side
            // may have filled it. For example, a 260-character buffer becomes 520 and the call is
            // repeated until the text fits.
            StringBuilder menuStr = new StringBuilder(WIN_MAX_PATH);
            // The flag is true when the read is complete; setting it false sends the loop round
            // for another native call with the larger buffer.
            bool done;
            do
            {
                done = true;
                // Pending native errors are cleared before every attempt, including repeats.
                // Otherwise an error left by an earlier call could be reported against this one.
                MCad.CadClearErrors();
                // The native call returns 0 on failure. ApiErrorException is called in that case,
                // and the buffer contents are not used.
                if (MCad.CadGetPrefMenuCfgWF(menuStr, menuStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefMenuCfg");
                }
                // A length of Capacity - 1 or more means the text may have been cut off to fit,
                // counting one slot for the terminator. A 260-character buffer holding 259
                // characters is treated as possibly truncated, even if the value happened to fit
                // exactly.
                if (menuStr.Length >= menuStr.Capacity - 1)
                {
                    // Doubling keeps the number of repeats logarithmic. A 2000-character value
                    // starting from 260 needs buffers of 520, 1040 and 2080, so four native calls
                    // in all.
                    menuStr.Capacity = menuStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            // The string is taken from the last pass only, which is the first pass whose result
            // was short enough not to count as truncated.
            fileName = menuStr.ToString();
        }

        /// <summary>
        /// Gets the name of the next template file.
        /// </summary>
        /// <param name="name">The name of the next template.</param>
        /// <param name="file">The file name of the next template.</param>
        /// <returns>True if it returns the next template file name, otherwise False.</returns>
        public static bool GetPrefNextTemplate(out string name, out string file)
        {
            // The name starts at 1024 characters and the file at WIN_MAX_PATH. Each buffer grows
            // on its own schedule.
            StringBuilder nameStr = new StringBuilder(1024), fileStr = new StringBuilder(WIN_MAX_PATH);
            int iret;
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                // Both buffers are refilled on every pass, so the name and the file always come
                // from the same native call.
                iret = MCad.CadGetPrefNextTemplateWF(nameStr, nameStr.Capacity, fileStr, fileStr.Capacity);
                // A zero return can mean there is no next template, not only a failure.
                // ApiErrorExceptionIfAny throws only when the native side actually recorded an
                // error, and otherwise lets the method return false.
                if (iret == 0)
                {
                    ApiErrorExceptionIfAny("Cad.GetPrefNextTemplate");
                }
                // The two buffers are checked separately. If either one may be truncated, both are
                // fetched again on the next pass.
                if (nameStr.Length >= nameStr.Capacity - 1)
                {
                    nameStr.Capacity = nameStr.Capacity * 2;
                    done = false;
                }
                if (fileStr.Length >= fileStr.Capacity - 1)
                {
                    fileStr.Capacity = fileStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            name = nameStr.ToString();
            file = fileStr.ToString();
            // The return value is false when the native call found no next template. In that case
            // the out strings hold whatever the last pass left in the buffers.
            return (iret != 0);
        }

        /// <summary>
        /// Gets the nudge amount used when the mouse wheel is spun.
        /// </summary>
        /// <param name="move">The amount that objects are moved by.</param>
        /// <param name="shiftMove">The amount the objects are moved by when the SHIFT key is held down.</param>
        public static void GetPrefNudgeMoveBy(out double move, out double shiftMove)
        {
            MCad.CadClearErrors();
            // The native call returns 0 on failure. The out values are filled by the native call
            // either way, but they should only be relied on if no exception is thrown.
            if (MCad.CadGetPrefNudgeMoveBy(out move, out shiftMove) == 0)
            {
                ApiErrorException("Cad.GetPrefNudgeMoveBy");
            }
        }

        /// <summary>
        /// Gets the nudge move mode.
        /// </summary>
        /// <returns>The move mode used when nudge moving.</returns>
        public static NudgeParam GetPrefNudgeMoveMode()
        {
            MCad.CadClearErrors();
            // For integer and enum results, the native side uses -1 as its failure sentinel. Any
            // other value is passed through unchecked.
            int moveMode = MCad.CadGetPrefNudgeMoveMode();
            if (moveMode == -1)
            {
                ApiErrorException("Cad.GetPrefNudgeMoveMode");
            }
            // The integer is cast to NudgeParam without a range check. An unknown native value
            // becomes an undefined enum value rather than an error.
            return (NudgeParam)moveMode;
        }

        /// <summary>
        /// Gets the nudge amount as a percentage of the window size.
        /// </summary>
        /// <param name="move">The amount objects are nudged by.</param>
        /// <param name="shiftMove">The amount objects are moved by when the SHIFT key is held down.</param>
        public static void GetPrefNudgeMovePercent(out double move, out double shiftMove)
        {
            MCad.CadClearErrors();
            if (MCad.CadGetPrefNudgeMovePercent(out move, out shiftMove) == 0)
            {
                ApiErrorException("Cad.GetPrefNudgeMovePercent");
            }
        }

        /// <summary>
        /// Gets the amount to change the clockwise orientation when the mouse wheel is spun.
        /// </summary>
        /// <param name="ang">The amount to change the clockwise orientation.</param>
        /// <param name="shiftAng">The amount to  change the clockwise orientation when the SHIFT key is held down.</param>
        public static void GetPrefNudgeSwing(out double ang, out double shiftAng)
        {
            MCad.CadClearErrors();
            if (MCad.CadGetPrefNudgeSwing(out ang, out shiftAng) == 0)
            {
                ApiErrorException("Cad.GetPrefNudgeSwing");
            }
        }

        /// <summary>
        /// Gets the amount changes in zoom occur when the mouse wheel is spun.
        /// </summary>
        /// <param name="zoom">The amount changes that occur when the mouse wheel is spun.</param>
        /// <param name="shiftZoom">The amount changes that occur when the mouse wheel is spun with the SHIFT key held down.</param>
        public static void GetPrefNudgeZoom(out double zoom, out double shiftZoom)
        {
            MCad.CadClearErrors();
            if (MCad.CadGetPrefNudgeZoom(out zoom, out shiftZoom) == 0)
            {
                ApiErrorException("Cad.GetPrefNudgeZoom");
            }
        }

        /// <summary>
        /// Gets the new object naming support mode.
        /// </summary>
        /// <returns>New object naming support mode.</returns>
        public static NameAssist GetPrefObjAssistApplic()
        {
            MCad.CadClearErrors();
            int mode = MCad.CadGetPrefObjAssistApplic();
            if (mode == -1)
            {
                ApiErrorException("Cad.GetPrefObjAssistApplic");
            }
            // This is an unchecked cast. Values outside NameAssist are passed through as they are.
            return (NameAssist)mode;
        }

        /// <summary>
        /// Gets the new object assist configuration file name.
        /// </summary>
        /// <param name="fileName">The file name of the new object assist configuration file.</param>
        public static void GetPrefObjAssistCfg(out string fileName)
        {
            // The same doubling read is used as for the menu configuration file.
            StringBuilder assistStr = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefObjAssistCfgWF(assistStr, assistStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefObjAssistCfg");
                }
                if (assistStr.Length >= assistStr.Capacity - 1)
                {
                    assistStr.Capacity = assistStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            fileName = assistStr.ToString();
        }

        /// <summary>
        /// Gets the Open Dialog's open as flag.
        /// </summary>
        /// <returns>True if read-only is enabled, otherwise False.</returns>
        public static bool GetPrefOpenAs()
        {
            MCad.CadClearErrors();
            // -1 means failure. Every other value, not just 1, is read as true.
            int flg = MCad.CadGetPrefOpenAs();
            if (flg == -1)
            {
                ApiErrorException("Cad.GetPrefOpenAs");
            }
            return (flg != 0);
        }

        /// <summary>
        /// Gets the Print Layout's hatch spacing.
        /// </summary>
        /// <param name="spacing">The pixel spacing of the hatching.</param>
        [Obsolete]
        public static void GetPrefPLOHatchSpacing(out double spacing)
        {
            MCad.CadClearErrors();
            if (MCad.CadGetPrefPLOHatchSpacing(out spacing) == 0)
            {
                ApiErrorException("Cad.GetPrefPLOHatchSpacing");
            }
        }

        /// <summary>
        /// Gets the Print Layout's pen count.
        /// </summary>
        /// <returns>The number of pens available.</returns>
        [Obsolete]
        public static int GetPrefPLOPens()
        {
            MCad.CadClearErrors();
            // A count of -1 means failure. Zero is a valid pen count and is returned without an
            // error.
            int pens = MCad.CadGetPrefPLOPens();
            if (pens == -1)
            {
                ApiErrorException("Cad.GetPrefPLOPens");
            }
            return pens;
        }

        /// <summary>
        /// Gets the width and height of the current paper size, zero indicates paper of variable length.
        /// </summary>
        /// <param name="width">The width of the paper.</param>
        /// <param name="height">The height of the paper.</param>
        [Obsolete]
        public static void GetPrefPLOSize(out double width, out double height)
        {
            MCad.CadClearErrors();
            if (MCad.CadGetPrefPLOSize(out width, out height) == 0)
            {
                ApiErrorException("Cad.GetPrefPLOSize");
            }
        }

        /// <summary>
        /// Gets the name of the Project Directories file.
        /// </summary>
        /// <param name="directory">The name of the Project Directories file.</param>
        public static void GetPrefProjectDefault(out string directory)
        {
            StringBuilder projectDefault = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefProjectDefaultWF(projectDefault, projectDefault.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefProjectDefault");
                }
                if (projectDefault.Length >= projectDefault.Capacity - 1)
                {
                    projectDefault.Capacity = projectDefault.Capacity * 2;
                    done = false;
                }
            } while (!done);
            directory = projectDefault.ToString();
        }

        /// <summary>
        /// Gets the size of the raster data cache size in megabytes.
        /// </summary>
        /// <returns>The size of the raster data cache in megabytes.</returns>
        public static int GetPrefRasterCache()
        {
            MCad.CadClearErrors();
            int size = MCad.CadGetPrefRasterCache();
            // A size of -1 means failure. Zero megabytes is returned as a normal value.
            if (size == -1)
            {
                ApiErrorException("Cad.GetPrefRasterCache");
            }
            return size;
        }

        /// <summary>
        /// Gets the Place Raster setting value for a flag to allow disconnecting the raster from its image file to read it.
        /// </summary>
        /// <returns>Returns True if the raster will be permanently embedded, otherwise False.</returns>
        public static bool GetPrefRasterOpt1()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefRasterOpt1();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefRasterOpt1");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the Place Raster setting value for a flag to allow displaying rasters transparently.
        /// </summary>
        /// <returns>Returns True if the raster will be displayed transparently, otherwise False.</returns>
        public static bool GetPrefRasterOpt2()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefRasterOpt2();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefRasterOpt2");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the setting that controls conversion of rendered scenes from raster images into the current c-block.
        /// </summary>
        /// <returns>The method to be used when converting an image to a c-block.</returns>
        public static RenderConversion GetPrefRenderConversion()
        {
            MCad.CadClearErrors();
            // An unchecked cast follows. -1 is the only value rejected.
            int ftype = MCad.CadGetPrefRenderConversion();
            if (ftype == -1)
            {
                ApiErrorException("Cad.GetPrefRenderConversion");
            }
            return (RenderConversion)ftype;
        }

        /// <summary>
        /// Gets the render image size.
        /// </summary>
        /// <param name="imgSize">The size used for the render image, either Pixels, Inches, or Centimeters.</param>
        /// <param name="fixAspect">True if aspect ratio is enabled, otherwise False.</param>
        /// <param name="imgW">The width of the image.</param>
        /// <param name="imgH">The height of the image.</param>
        public static void GetPrefRenderImageSize(out RenderSize imgSize, out bool fixAspect, out int imgW, out int imgH)
        {
            MCad.CadClearErrors();
            // The enum and bool are marshalled directly as out parameters, so their native layout
            // must match RenderSize and bool as declared on the interop method.
            if (MCad.CadGetPrefRenderImageSize(out imgSize, out fixAspect, out imgW, out imgH) == 0)
            {
                ApiErrorException("Cad.GetPrefRenderImageSize");
            }
        }

        /// <summary>
        /// Gets the right button state.
        /// </summary>
        /// <returns>The state of the right button.</returns>
        public static RightButton GetPrefRightBtn()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefRightBtn();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefRightBtn");
            }
            return (RightButton)ival;
        }

        /// <summary>
        /// Gets the highlight colour for selected images.
        /// </summary>
        /// <returns>The highlight colour for selected images.</returns>
        public static int GetPrefSelectCol()
        {
            MCad.CadClearErrors();
            // A colour of -1 is taken as failure, so -1 can never be returned as a colour.
            int colour = MCad.CadGetPrefSelectCol();
            if (colour == -1)
            {
                ApiErrorException("Cad.GetPrefSelectCol");
            }
            return colour;
        }

        /// <summary>
        /// Gets the auto-name facet setting.
        /// </summary>
        /// <param name="sn_type">The type of object to be queried.</param>
        /// <returns>The auto-name facet of the specified object.</returns>
        public static SetNameFacet GetPrefSetName(SetNameType sn_type)
        {
            MCad.CadClearErrors();
            // The setting is looked up per object type. -1 means failure for any type.
            int iret = MCad.CadGetPrefSetName(sn_type);
            if (iret == -1)
            {
                ApiErrorException("Cad.GetPrefSetName");
            }
            return (SetNameFacet)iret;
        }

        /// <summary>
        /// Gets the flag that controls if snap errors will be displayed.
        /// </summary>
        /// <returns>The state of the flag that controls if snap errors will be displayed.</returns>
        public static bool GetPrefShowSnapErrors()
        {
            MCad.CadClearErrors();
            int flg = MCad.CadGetPrefShowSnapErrors();
            if (flg == -1)
            {
                ApiErrorException("Cad.GetPrefShowSnapErrors");
            }
            return (flg != 0);
        }

        /// <summary>
        /// Gets the setting that controls if text formulas are displayed.
        /// </summary>
        /// <returns>True if text formulas will be displayed, otherwise False.</returns>
        public static bool GetPrefShowTextFormulas()
        {
            MCad.CadClearErrors();
            int flg = MCad.CadGetPrefShowTextFormulas();
            if (flg == -1)
            {
                ApiErrorException("Cad.GetPrefShowTextFormulas");
            }
            return (flg != 0);
        }

        /// <summary>
        /// Gets the setting that determines if zero-valued suffixes are truncated.
        /// </summary>
        /// <returns>True if zero-valued suffixes are displayed, otherwise False.</returns>
        public static bool GetPrefShowZeroInches()
        {
            MCad.CadClearErrors();
            int flg = MCad.CadGetPrefShowZeroInches();
            if (flg == -1)
            {
                ApiErrorException("Cad.GetPrefShowZeroInches");
            }
            return (flg != 0);
        }

        /// <summary>
        /// Gets the snap cycling method.
        /// </summary>
        /// <returns>The current snap cycling method.</returns>
        public static SnapCycle GetPrefSnapCycle()
        {
            MCad.CadClearErrors();
            int cycle = MCad.CadGetPrefSnapCycle();
            if (cycle == -1)
            {
                ApiErrorException("Cad.GetPrefSnapCycle");
            }
            return (SnapCycle)cycle;
        }

        /// <summary>
        /// Gets the regeneration method.
        /// </summary>
        /// <returns>True if the hidden line method is being used, otherwise False.</returns>
        /// <remarks>If the auto regeneration method is being used, then this function returns the method to be used when the auto regen mode is cancelled.</remarks>
        public static bool GetPrefSnapHiddenLine()
        {
            MCad.CadClearErrors();
            int flg = MCad.CadGetPrefSnapHiddenLine();
            if (flg == -1)
            {
                ApiErrorException("Cad.GetPrefSnapHiddenLine");
            }
            return (flg != 0);
        }

        /// <summary>
        /// Gets the setting that controls the display of snaps as crosses or words.
        /// </summary>
        /// <returns>True if snaps are displayed as words, otherwise False.</returns>
        public static bool GetPrefSnapsAsWords()
        {
            MCad.CadClearErrors();
            int flg = MCad.CadGetPrefSnapsAsWords();
            if (flg == -1)
            {
                ApiErrorException("Cad.GetPrefSnapsAsWords");
            }
            return (flg != 0);
        }

        /// <summary>
        /// Gets the setting that controls if attribute values are displayed as a '*' or in full.
        /// </summary>
        /// <returns>True if attribute values will be displayed as an * (star), otherwise False.</returns>
        public static bool GetPrefStarAttrib()
        {
            MCad.CadClearErrors();
            int star = MCad.CadGetPrefStarAttrib();
            if (star == -1)
            {
                ApiErrorException("Cad.GetPrefStarAttrib");
            }
            return (star != 0);
        }

        /// <summary>
        /// Gets the template directory.
        /// </summary>
        /// <param name="directory">The name of the template directory.</param>
        public static void GetPrefTemplates(out string directory)
        {
            StringBuilder directoryStr = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefTemplatesWF(directoryStr, directoryStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefTemplates");
                }
                // The same doubling read is used as for the menu configuration file.
                if (directoryStr.Length >= directoryStr.Capacity - 1)
                {
                    directoryStr.Capacity = directoryStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            directory = directoryStr.ToString();
        }

        /// <summary>
        /// Gets the format for text strings.
        /// </summary>
        /// <param name="txtDir">The text direction option controlling the orientation.</param>
        public static void GetPrefTextDir(out string txtDir)
        {
            // The direction text starts at WIN_MAX_PATH characters and doubles when it fills.
            StringBuilder txtDirStr = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefTextDirWF(txtDirStr, txtDirStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefTextDir");
                }
                if (txtDirStr.Length >= txtDirStr.Capacity - 1)
                {
                    txtDirStr.Capacity = txtDirStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            txtDir = txtDirStr.ToString();
        }

        /// <summary>
        /// Gets the Tiff Editor.
        /// </summary>
        /// <param name="fileName">The name of the Tiff Editor.</param>
        public static void GetPrefTiffEditor(out string fileName)
        {
            StringBuilder editorStr = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrefTiffEditorWF(editorStr, editorStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrefTiffEditor");
                }
                if (editorStr.Length >= editorStr.Capacity - 1)
                {
                    editorStr.Capacity = editorStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            fileName = editorStr.ToString();
        }

        /// <summary>
        /// Gets the 2D follows 3D option setting for the Views command.
        /// </summary>
        /// <returns>True if the 2D views are following 3D views, otherwise False.</returns>
        public static bool GetPrefViewC2D3D()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefViewC2D3D();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefViewC2D3D");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the 3D View horizontal menu setting.
        /// </summary>
        /// <returns>True if the 3D View horizontal menu is displayed, otherwise False.</returns>
        public static bool GetPrefViewC3dHoriz()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefViewC3dHoriz();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefViewC3dHoriz");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the 3D View vertical menu setting.
        /// </summary>
        /// <returns>True if the 3D View vertical menu is displayed, otherwise False.</returns>
        public static bool GetPrefViewC3dVert()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefViewC3dVert();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefViewC3dVert");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the Change View Centre check button setting.
        /// </summary>
        /// <returns>True if the Change View Centre check button is set, otherwise False.</returns>
        public static bool GetPrefViewCChgCentre()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefViewCChgCentre();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefViewCChgCentre");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the View Controls expanded check button setting.
        /// </summary>
        /// <returns>True if the View Controls check button is set, otherwise False.</returns>
        public static bool GetPrefViewCExpanded()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefViewCExpanded();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefViewCExpanded");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the View Controls New View check button setting.
        /// </summary>
        /// <returns>True if the New View check button is set, otherwise False.</returns>
        public static bool GetPrefViewCNew()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefViewCNew();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefViewCNew");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the visibility state of a control client button.
        /// </summary>
        /// <param name="buttonID">The buttonID.</param>
        /// <returns>The visibility state of the specified button.</returns>
        public static ButtonVis GetPrefViewControl(PrefViewControl buttonID)
        {
            MCad.CadClearErrors();
            // Visibility is read per button. -1 means failure, and other values are cast to
            // ButtonVis unchecked.
            int acc = MCad.CadGetPrefViewControl(buttonID);
            if (acc == -1)
            {
                ApiErrorException("Cad.GetPrefViewControl");
            }
            return (ButtonVis)acc;
        }

        /// <summary>
        /// Gets the View Controls orientation setting.
        /// </summary>
        /// <returns>The View Controls orientation setting.</returns>
        public static ViewControlOrient GetPrefViewCOrient()
        {
            MCad.CadClearErrors();
            int orient = MCad.CadGetPrefViewCOrient();
            if (orient == -1)
            {
                ApiErrorException("Cad.GetPrefViewCOrient");
            }
            return (ViewControlOrient)orient;
        }

        /// <summary>
        /// Gets the Previous View check button setting.
        /// </summary>
        /// <returns>True if the Previous View check button is set, otherwise False.</returns>
        public static bool GetPrefViewCPrevious()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefViewCPrevious();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefViewCPrevious");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the To Back check button setting.
        /// </summary>
        /// <returns>True if the To Back check button is set, otherwise False.</returns>
        public static bool GetPrefViewCToBack()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefViewCToBack();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefViewCToBack");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the Zoom Bar check button setting.
        /// </summary>
        /// <returns>True if the Zoom Bar check button is set, otherwise False.</returns>
        public static bool GetPrefViewCZoomBar()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefViewCZoomBar();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefViewCZoomBar");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the Zoom Extents check button setting.
        /// </summary>
        /// <returns>True if the Zoom Extents check button is set, otherwise False.</returns>
        public static bool GetPrefViewCZoomExtents()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefViewCZoomExtents();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefViewCZoomExtents");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the Zoom In check button setting.
        /// </summary>
        /// <returns>True if the Zoom In check button is set, otherwise False.</returns>
        public static bool GetPrefViewCZoomIn()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefViewCZoomIn();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefViewCZoomIn");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the Zoom Out check button setting.
        /// </summary>
        /// <returns>True if the Zoom Out check button is set, otherwise False.</returns>
        public static bool GetPrefViewCZoomOut()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefViewCZoomOut();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefViewCZoomOut");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the Pop up Zoom Window check button setting.
        /// </summary>
        /// <returns>True if the Pop up Zoom Window check button is set, otherwise False.</returns>
        public static bool GetPrefViewCZoomPopup()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefViewCZoomPopup();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefViewCZoomPopup");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the Zoom Rectangle check button setting.
        /// </summary>
        /// <returns>True if the Zoom Rectangle check button is set, otherwise False.</returns>
        public static bool GetPrefViewCZoomRect()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefViewCZoomRect();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefViewCZoomRect");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the Zoom Selection check button setting.
        /// </summary>
        /// <returns>True if the Zoom Selection check button is set, otherwise False.</returns>
        public static bool GetPrefViewCZoomSel()
        {
            MCad.CadClearErrors();
            int ival = MCad.CadGetPrefViewCZoomSel();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetPrefViewCZoomSel");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the number of primitives required for the last command execution.
        /// </summary>
        /// <returns>The number of primitives required for the last command execution.</returns>
        public static int GetPriCount()
        {
            MCad.CadClearErrors();
            // -1 means failure. Zero means the last command needed no primitives and is returned
            // normally.
            int count = MCad.CadGetPriCount();
            if (count == -1)
            {
                ApiErrorException("Cad.GetPriCount");
            }
            return count;
        }

        /// <summary>
        /// Gets the primitive LinkIDs for the last command execution.
        /// </summary>
        /// <returns>The primitive LinkIDs for the last command execution.</returns>
        public static int[] GetPriLinks()
        {
            // The links are collected into a list because their number is only known once the
            // buffer has been unpacked.
            List<int> links = new List<int>();
            // The buffer is disposed when the block ends, even if Execute or unpacking throws. The
            // results have already been copied into the list by then.
            using (ApiBuffer buffer = new ApiBuffer(567, "Cad.GetPriLinks"))
            {
                buffer.Execute();
                int nlink;
                // Unpacking stops when UnpackPLink returns false. An empty buffer gives an empty
                // array, not an error.
                while (buffer.UnpackPLink(out nlink))
                {
                    links.Add(nlink);
                }
            }
            return links.ToArray();
        }

        /// <summary>
        /// Gets the primitive LinkIDs for the last command executed.
        /// </summary>
        /// <param name="linkArray">Receives the array of LinkIDs.  Caller must insure that no more than <paramref name="maxLinks"/> is returned.</param>
        /// <param name="maxLinks">The maximum size of the <paramref name="linkArray"/>.</param>
        /// <returns>The number of links returned.</returns>
        public static unsafe int GetPriLinks(int[] linkArray, int maxLinks)
        {
            // The array must hold at least maxLinks elements. The native side may write up to
            // maxLinks entries through the pinned pointer, so a shorter array would be overrun.
            if (linkArray.Length < maxLinks)
            {
                ApiArraySizeError("Cad.GetPriLinks", "linkArray");
            }
            MCad.CadClearErrors();
            int cnt;
            // The array is pinned so the garbage collector cannot move it while the native call
            // writes through the pointer. The pointer must not be used after the fixed block ends.
            fixed (int* pnarr = linkArray)
            {
                cnt = MCad.CadGetPriLinks(pnarr, maxLinks);
            }
            // -1 means failure. Zero links is a valid result.
            if (cnt == -1)
            {
                ApiErrorException("Cad.GetPriLinks");
            }
            // Only the first cnt elements were written. Elements beyond that keep their earlier
            // contents.
            return cnt;
        }

        /// <summary>
        /// Gets the name of the principal window.
        /// </summary>
        /// <param name="wndName">The name of the window.</param>
        /// <remarks>The term principal window is being used as a replacement for Mainframe window.
        /// Therefore this call is an alias for the standard call to CadGetMainframeWndName.
        /// Both calls should should give exactly the same result.
        /// </remarks>
        public static void GetPrincipalWndName(out string wndName)
        {
            // The same doubling read is used as for the menu configuration file.
            StringBuilder wndNameStr = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrincipalWndNameWF(wndNameStr, wndNameStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrincipalWndName");
                }
                if (wndNameStr.Length >= wndNameStr.Capacity - 1)
                {
                    wndNameStr.Capacity = wndNameStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            wndName = wndNameStr.ToString();
        }

        /// <summary>
        /// Gets the Printer Driver file setup.
        /// </summary>
        /// <param name="printOption">The printer option.</param>
        /// <param name="value">The printer driver value.</param>
        public static void GetPrinterSetup(string printOption, out string value)
        {
            // The driver value starts at 1024 characters. printOption is passed unchanged on every
            // pass, so each repeat asks for the same option.
            StringBuilder driverStr = new StringBuilder(1024);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetPrinterSetupWF(printOption, driverStr, driverStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetPrinterSetup");
                }
                if (driverStr.Length >= driverStr.Capacity - 1)
                {
                    driverStr.Capacity = driverStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            value = driverStr.ToString();
        }

        /// <summary>
        /// Gets the details of every primitive selected by the point selection or rectangle/polygon selection command.
        /// </summary>
        /// <param name="nPrims">The number of primitives to fetch.</param>
        /// <param name="primArray">Pre allocated array to fill with retrieved primitives.</param>
        /// <remarks>
        /// This function can be used to fetch all the primitives selected by a selection call.
        /// The primTriple structure is filled for each primitive selected.
        /// The calling function is responsible for allocating an array of the #CADPRIMTRIPLE structure to hold all primitives selected.
        /// Typically this function is called after a call to the selection API to return primitive selection detail.
        /// </remarks>
        public static unsafe void GetPriSelections(int nPrims, PriTriple[] primArray)
        {
            // The array must hold at least nPrims entries before it is pinned, because the native
            // side fills nPrims structures through the pointer.
            if( primArray.Length < nPrims )
            {
                ApiArraySizeError("Cad.GetPriSelections", "primArray");
            }
            MCad.CadClearErrors();
            int cnt;
            // The array is pinned only for the duration of the native call.
            fixed (PriTriple* pptrip = primArray)
            {
                cnt = MCad.CadGetPriSelections(nPrims, pptrip);
            }
            // Unlike the count-returning calls, 0 is the failure value here, and the count itself
            // is not returned.
            if (cnt == 0)
            {
                ApiErrorException("Cad.GetPriSelections");
            }
        }

        /// <summary>
        /// Gets the name of the prefrence profile.
        /// </summary>
        /// <param name="name">The name of the preference profile, if name is "", then it is reset to the default (which is the value found in Windows Registry).</param>
        public static void GetProfile(string name)
        {
            MCad.CadClearErrors();
            // Despite the name, this passes a profile name to the native side. An empty name
            // resets the profile to the default. 0 means failure.
            if (MCad.CadGetProfileW(name) == 0)
            {
                ApiErrorException("Cad.GetProfile");
            }
        }

        /// <summary>
        /// Gets the size of the last completed render image to the current c-block.
        /// </summary>
        /// <param name="width">The width of the rendered image.</param>
        /// <param name="height">The height of the rendered image.</param>
        public static void GetRenderFileSize(out int width, out int height)
        {
            MCad.CadClearErrors();
            // 0 means failure. Width and height come straight from the last completed render.
            if (MCad.CadGetRenderFileSize(out width, out height) == 0)
            {
                ApiErrorException("Cad.GetRenderFileSize");
            }
        }

        /// <summary>
        /// Gets the render view orientation setting.
        /// </summary>
        /// <returns>The render view orientation setting.</returns>
        public static RenderOrient GetRenderOrientation()
        {
            MCad.CadClearErrors();
            int orient = MCad.CadGetRenderOrientation();
            if (orient == -1)
            {
                ApiErrorException("Cad.GetRenderOrientation");
            }
            return (RenderOrient)orient;
        }

        /// <summary>
        /// Gets the render quality setting.
        /// </summary>
        /// <returns>The render quality setting.</returns>
        public static RenderQuality GetRenderQuality()
        {
            MCad.CadClearErrors();
            int qual = MCad.CadGetRenderQuality();
            if (qual == -1)
            {
                ApiErrorException("Cad.GetRenderQuality");
            }
            return (RenderQuality)qual;
        }

        /// <summary>
        /// Gets the scan mode selection polygon vertices.
        /// </summary>
        /// <param name="pointArray">Receives the vertex coordinates.</param>
        /// <param name="nPoints">The number of scan mode selection polygon vertices to return.</param>
        public static unsafe void GetScanPoly(Vector[] pointArray, int nPoints)
        {
            // The array is checked against nPoints before pinning, because the native side writes
            // nPoints vectors.
            if (pointArray.Length < nPoints)
            {
                ApiArraySizeError("Cad.GetScanPoly", "pointArray");
            }
            MCad.CadClearErrors();
            int nret;
            fixed (Vector* ppnt = pointArray)
            {
                nret = MCad.CadGetScanPoly(ppnt, nPoints);
            }
            // 0 is the failure value. On success, the array holds nPoints vertices.
            if (nret == 0)
            {
                ApiErrorException("Cad.GetScanPoly");
            }
        }

        /// <summary>
        /// Gets the active selection mode.
        /// </summary>
        /// <returns>The selection mode.</returns>
        public static SelectionMode GetSelectMode()
        {
            MCad.CadClearErrors();
            int mode = MCad.CadGetSelectMode();
            if (mode == -1)
            {
                ApiErrorException("Cad.GetSelectMode");
            }
            return (SelectionMode)mode;
        }

        /// <summary>
        /// Gets the selection polygon vertices.
        /// </summary>
        /// <param name="nPoints">The number of selection polygon vertices to return.</param>
        /// <param name="pointArray">Receives the vertex coordinates.</param> 
        public static unsafe void GetSelPoly(int nPoints, Vector[] pointArray)
        {
            // The parameter order here is count first and then array, which is the reverse of
            // GetScanPoly. The length is still checked before the native call writes nPoints
            // vectors.
            if (pointArray.Length < nPoints)
            {
                ApiArraySizeError("Cad.GetSelPoly", "pointArray");
            }
            MCad.CadClearErrors();
            int nret;
            fixed (Vector* ppnt = pointArray)
            {
                // The Vector array is pinned so the native side can write coordinates into it
                // directly.
                nret = MCad.CadGetSelPoly(nPoints, ppnt);
            }
            if (nret == 0)
            {
                ApiErrorException("Cad.GetSelPoly");
            }
        }

        /// <summary>
        /// Gets the number of points in the active selection polygon.
        /// </summary>
        /// <returns>The number of points in the active selection polygon.</returns>
        public static int GetSelPolyNP()
        {
            // Call this first to size the array passed to GetSelPoly.
            MCad.CadClearErrors();
            int num_pts = MCad.CadGetSelPolyNP();
            // A count of 0 is treated as failure, so an empty selection polygon raises an
            // exception rather than returning zero.
            if (num_pts == 0)
            {
                ApiErrorException("Cad.GetSelPolyNP");
            }
            return num_pts;
        }

        /// <summary>
        /// Gets the number of active sessions.
        /// </summary>
        /// <returns>The number of active sessions.</returns>
        public static int GetSessionCount()
        {
            MCad.CadClearErrors();
            int cnt = MCad.CadGetSessionCount();
            // -1 means failure. Use this count to size the array for GetSessionIDs.
            if (cnt == -1)
            {
                ApiErrorException("Cad.GetSessionCount");
            }
            return cnt;
        }

        /// <summary>
        /// Gets session identifiers.
        /// </summary>
        /// <param name="sessionIDArray">The session identifier array to be filled.</param>
        /// <param name="maxSessionIDs">The maximum number of session identifiers to place in the event array.</param>
        /// <returns>The number of session identifiers placed in the array specified by sessionIDArray.  A return of zero may be considered an error.</returns>
        public static unsafe int GetSessionIDs(int[] sessionIDArray, int maxSessionIDs)
        {
            // The array must hold maxSessionIDs elements, because up to that many identifiers are
            // written through the pinned pointer.
            if (sessionIDArray.Length < maxSessionIDs)
            {
                ApiArraySizeError("Cad.GetSessionIDs", "sessionIDArray");
            }
            MCad.CadClearErrors();
            int cnt;
            fixed (int* pid = sessionIDArray)
            {
                cnt = MCad.CadGetSessionIDs(pid, maxSessionIDs);
            }
            // A zero count raises an exception only if the native side recorded an error.
            // Otherwise zero is returned to the caller, who may treat it as an error.
            if (cnt == 0)
            {
                ApiErrorExceptionIfAny("Cad.GetSessionIDs");
            }
            return cnt;
        }

        /// <summary>
        /// Gets the name of an alias.
        /// </summary>
        /// <param name="aliasType">The type of alias handling.</param>
        /// <param name="nameOfAlias">The name of the alias.</param>
        public static void GetSetAlias(AliasName aliasType, out string nameOfAlias)
        {
            StringBuilder aliasStr = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                // aliasType is passed on every pass, so repeats re-read the same alias.
                if (MCad.CadGetSetAliasWF(aliasType, aliasStr, aliasStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetSetAlias");
                }
                if (aliasStr.Length >= aliasStr.Capacity - 1)
                {
                    aliasStr.Capacity = aliasStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            nameOfAlias = aliasStr.ToString();
        }

        /// <summary>
        /// Gets the current default angular mode.
        /// </summary>
        /// <param name="units">The current angle options or assignment to be checked against.</param>
        /// <returns>The current angular mode.</returns>
        public static int GetSetAngle(out string units)
        {
            // Units text starts at 128 characters and doubles when it fills.
            StringBuilder unitsStr = new StringBuilder(128);
            int iret;
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                // Here -1, not 0, is the failure value, because the integer result is the angular
                // mode itself. The returned mode is the one from the last pass.
                iret = MCad.CadGetSetAngleWF(unitsStr, unitsStr.Capacity);
                if (iret == -1)
                {
                    ApiErrorException("Cad.GetSetAngle");
                }
                if (unitsStr.Length >= unitsStr.Capacity - 1)
                {
                    unitsStr.Capacity = unitsStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            units = unitsStr.ToString();

            return iret;
        }

        /// <summary>
        /// Gets the current axes configuration for a block.
        /// </summary>
        /// <param name="axes">Receives the axes configuration.</param>
        public static void GetSetAxes(out Axes axes)
        {
            MCad.CadClearErrors();
            // The Axes structure is marshalled as a single out parameter. 0 means failure.
            if (MCad.CadGetSetAxes(out axes) == 0)
            {
                ApiErrorException("Cad.GetSetAxes");
            }
        }

        /// <summary>
        /// Gets the current axes angle.
        /// </summary>
        /// <param name="orient">Receives the axes angle.For 3D blocks, the x, y and z components are rotations about the x, y and z axes.  
        /// For 2D blocks only the z component is used.</param>
        public static void GetSetAxesAngle(out Vector orient)
        {
            MCad.CadClearErrors();
            // For 2D blocks, only the z component of the vector is meaningful.
            if (MCad.CadGetSetAxesAngle(out orient) == 0)
            {
                ApiErrorException("Cad.GetSetAxesAngle");
            }
        }

        /// <summary>
        /// Gets the current axes position.
        /// </summary>
        /// <param name="org">Receives the origin of the axes.</param>
        public static void GetSetAxesOrg(out Vector org)
        {
            MCad.CadClearErrors();
            if (MCad.CadGetSetAxesOrg(out org) == 0)
            {
                ApiErrorException("Cad.GetSetAxesOrg");
            }
        }

        /// <summary>
        /// Gets the current axes scale.
        /// </summary>
        /// <param name="axesScale">Receives the scaling factor for the axes.</param>
        public static void GetSetAxesScale(out double axesScale)
        {
            MCad.CadClearErrors();
            if (MCad.CadGetSetAxesScale(out axesScale) == 0)
            {
                ApiErrorException("Cad.GetSetAxesScale");
            }
        }

        /// <summary>
        /// Gets the current use axes state.
        /// </summary>
        /// <returns>True if axes are applied to the cursor to-block transformations, otherwise False.</returns>
        public static bool GetSetAxesShow()
        {
            MCad.CadClearErrors();
            // -1 means failure. Any other non-zero value means the axes are applied.
            int ival = MCad.CadGetSetAxesShow();
            if (ival == -1)
            {
                ApiErrorException("Cad.GetSetAxesShow");
            }
            return (ival != 0);
        }

        /// <summary>
        /// Gets the current character style.
        /// </summary>
        /// <param name="cstyle">Contains the name of the current character style.</param>
        public static void GetSetCharStyle(out string cstyle)
        {
            // Style names start at 256 characters and double when they fill.
            StringBuilder styleStr = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetSetCharStyleWF(styleStr, styleStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetSetCharStyle");
                }
                if (styleStr.Length >= styleStr.Capacity - 1)
                {
                    styleStr.Capacity = styleStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            cstyle = styleStr.ToString();
        }

        /// <summary>
        /// Gets the current colour.
        /// </summary>
        /// <returns>The current colour.</returns>
        public static int GetSetColour()
        {
            MCad.CadClearErrors();
            // -1 means failure, so this call cannot report -1 as a colour. GetSetColourEx uses -1
            // in colourIndex to mean the colour is not an indexed colour.
            int colour = MCad.CadGetSetColour();
            if (colour == -1)
            {
                ApiErrorException("Cad.GetSetColour");
            }
            return colour;
        }

        /// <summary>
        /// Gets the current colour, including both colour and alpha values.
        /// </summary>
        /// <param name="colourIndex">Receives the colour index for the current colour, set to -1, if the current colour is not an index colour.</param>
        /// <param name="red">Receives the red component of the RGB colour.</param>
        /// <param name="green">Receives the green component of the RGB colour.</param>
        /// <param name="blue">Receives the blue component of the RGB colour.</param>
        /// <param name="alpha">Receives alpha value when transparent colour is enabled.</param>
        public static void GetSetColourEx(out int colourIndex, out int red, out int green, out int blue, out int alpha)
        {
            MCad.CadClearErrors();
            // 0 means failure. colourIndex of -1 is a valid success value here, meaning an RGB
            // colour.
            if (MCad.CadGetSetColourEx(out colourIndex, out red, out green, out blue, out alpha) == 0)
            {
                ApiErrorException("Cad.GetSetColourEx");
            }
        }

        /// <summary>
        /// Gets the name of the working project.
        /// </summary>
        /// <param name="project">The name of the project.</param>
        public static void GetSetData(out string project)
        {
            // The project name starts at WIN_MAX_PATH characters and doubles when it fills.
            StringBuilder projectStr = new StringBuilder(WIN_MAX_PATH);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetSetDataWF(projectStr, projectStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetSetData");
                }
                if (projectStr.Length >= projectStr.Capacity - 1)
                {
                    projectStr.Capacity = projectStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            project = projectStr.ToString();
        }

        /// <summary>
        /// Gets the current edit line style.
        /// </summary>
        /// <param name="lstyle">Contains the name of the current edit line style.</param>
        public static void GetSetEditLineStyle(out string lstyle)
        {
            StringBuilder styleStr = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetSetEditLineStyleWF(styleStr, styleStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetSetEditLineStyle");
                }
                if (styleStr.Length >= styleStr.Capacity - 1)
                {
                    styleStr.Capacity = styleStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            lstyle = styleStr.ToString();
        }

        /// <summary>
        /// Gets the current render material name.    The current render material is applied to all rendered objects.
        /// </summary>
        /// <param name="material">Contains the name of the current render material.</param>
        public static void GetSetEditMaterial(out string material)
        {
            // The same 256-character doubling read is used as for the style names.
            StringBuilder mtrlStr = new StringBuilder(256);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetSetEditMaterialWF(mtrlStr, mtrlStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetSetEditMaterial");
                }
                if (mtrlStr.Length >= mtrlStr.Capacity - 1)
                {
                    mtrlStr.Capacity = mtrlStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            material = mtrlStr.ToString();
        }

        /// <summary>
        /// Gets the current viewable colour state.
        /// </summary>
        /// <param name="colour">Contains the current viewable colour state.</param>
        public static void GetSetEditColour(out string colour)
        {
            // The viewable colour state is returned as text and read with the same 256-character
            // doubling buffer.
            StringBuilder colrStr = new StringBuilder(256);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetSetEditColourWF(colrStr, colrStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetSetEditColour");
                }
                if (colrStr.Length >= colrStr.Capacity - 1)
                {
                    colrStr.Capacity = colrStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            colour = colrStr.ToString();
        }

        /// <summary>
        /// Gets the current object state.
        /// </summary>
        /// <param name="objName">Receives the current object state in objName.</param>
        public static void GetSetEditObj(out string objName)
        {
            // The object state text is read with the same 256-character doubling buffer.
            StringBuilder objStr = new StringBuilder(256);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetSetEditObjWF(objStr, objStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetSetEditObj");
                }
                if (objStr.Length >= objStr.Capacity - 1)
                {
                    objStr.Capacity = objStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            objName = objStr.ToString();
        }

        /// <summary>
        /// Gets the current text style.
        /// </summary>
        /// <param name="cstyle">Contains the name of the current text style.</param>
        public static void GetSetEditText(out string cstyle)
        {
            StringBuilder styleStr = new StringBuilder(256);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetSetEditTextWF(styleStr, styleStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetSetEditText");
                }
                if (styleStr.Length >= styleStr.Capacity - 1)
                {
                    styleStr.Capacity = styleStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            cstyle = styleStr.ToString();
        }

        /// <summary>
        /// Gets the current fill pattern.
        /// </summary>
        /// <returns>The current fill pattern.</returns>
        public static int GetSetFacet()
        {
            MCad.CadClearErrors();
            // -1 means failure. Other values are returned as the raw fill pattern number.
            int facet = MCad.CadGetSetFacet();
            if (facet == -1)
            {
                ApiErrorException("Cad.GetSetFacet");
            }
            return facet;
        }

        /// <summary>
        /// Gets the state of the grid lines.
        /// </summary>
        /// <param name="xgrid">The x-direction grid spacing.</param>
        /// <param name="ygrid">The y-direction grid spacing.</param>
        /// <returns>The state of the grid lines.</returns>
        public static GridStatus GetSetGrid(out double xgrid, out double ygrid)
        {
            MCad.CadClearErrors();
            // The grid spacings are written through the out parameters. The return value is the
            // grid status, with -1 meaning failure.
            int vst = MCad.CadGetSetGrid(out xgrid, out ygrid);
            if (vst == -1)
            {
                ApiErrorException("Cad.GetSetGrid");
            }
            return (GridStatus)vst;
        }

        /// <summary>
        /// Gets the grid state.
        /// </summary>
        /// <param name="xgrid">The x-direction grid spacing.</param>
        /// <param name="ygrid">The y-direction grid spacing.</param>
        /// <param name="options">The grid state options.</param>
        public static void GetSetGridEx(out double xgrid, out double ygrid, out string options)
        {
            // The options text starts at 1024 characters. xgrid and ygrid are rewritten on every
            // pass, so their final values come from the same call as the final options text.
            StringBuilder optsStr = new StringBuilder(1024);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetSetGridExWF(out xgrid, out ygrid, optsStr, optsStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetSetGridEx");
                }
                if (optsStr.Length >= optsStr.Capacity - 1)
                {
                    optsStr.Capacity = optsStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            options = optsStr.ToString();
        }

        /// <summary>
        /// Gets the current just option.
        /// </summary>
        /// <param name="just">The current just options.</param>
        public static void GetSetJust(out string just)
        {
            // The justification text starts at 128 characters and doubles when it fills.
            StringBuilder justStr = new StringBuilder(128);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetSetJustWF(justStr, justStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetSetJust");
                }
                if (justStr.Length >= justStr.Capacity - 1)
                {
                    justStr.Capacity = justStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            just = justStr.ToString();
        }

        /// <summary>
        /// Gets the current layer LinkID.
        /// </summary>
        /// <returns>The current layer LinkID.</returns>
        public static int GetSetLayLink()
        {
            MCad.CadClearErrors();
            int linlink = MCad.CadGetSetLayLink();
            // -1 may mean there is no current layer. It raises an exception only if the native
            // side recorded an error; otherwise -1 is returned to the caller.
            if (linlink == -1)
            {
                ApiErrorExceptionIfAny("Cad.GetSetLayLink");
            }
            return linlink;
        }

        /// <summary>
        /// Gets the current light source.
        /// </summary>
        /// <param name="light">Contains the name of the current light source.</param>
        public static void GetSetLight(out string light)
        {
            // The light source name is read with the same 256-character doubling buffer.
            StringBuilder lightStr = new StringBuilder(256);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetSetLightWF(lightStr, lightStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetSetLight");
                }
                if (lightStr.Length >= lightStr.Capacity - 1)
                {
                    lightStr.Capacity = lightStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            light = lightStr.ToString();
        }

        /// <summary>
        /// Gets the current line style.
        /// </summary>
        /// <param name="lstyle">Contains the name of the current line style.</param>
        public static void GetSetLineStyle(out string lstyle)
        {
            StringBuilder styleStr = new StringBuilder(STYLE_NAME_BUFSIZE);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetSetLineStyleWF(styleStr, styleStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetSetLineStyle");
                }
                if (styleStr.Length >= styleStr.Capacity - 1)
                {
                    styleStr.Capacity = styleStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            lstyle = styleStr.ToString();
        }

        /// <summary>
        /// Gets the name of the current render material.
        /// </summary>
        /// <param name="material">Contains the name of the current render material.</param>
        public static void GetSetMaterial(out string material)
        {
            // The material name is read with the same 256-character doubling buffer.
            StringBuilder mtrlStr = new StringBuilder(256);
            bool done;
            do
            {
                done = true;
                MCad.CadClearErrors();
                if (MCad.CadGetSetMaterialWF(mtrlStr, mtrlStr.Capacity) == 0)
                {
                    ApiErrorException("Cad.GetSetMaterial");
                }
                if (mtrlStr.Length >= mtrlStr.Capacity - 1)
                {
                    mtrlStr.Capacity = mtrlStr.Capacity * 2;
                    done = false;
                }
            } while (!done);
            material = mtrlStr.ToString();
        }

        /// <summary>
        /// Gets the current object LinkID.
        /// </summary>
        /// <returns>The current object LinkID.</returns>
        public static int GetSetObjLink()
        {
            MCad.CadClearErrors();
            int objlink = MCad.CadGetSetObjLink();
            // -1 may mean there is no current object. It raises an exception only if the native
            // side recorded an error; otherwise -1 is returned.
            if (objlink == -1)
            {
                ApiErrorExceptionIfAny("Cad.GetSetObjLink");
            }
            return objlink;
        }
        #endregion
    }
}
