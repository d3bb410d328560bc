using System;
using System.Text;
using System.Windows.Forms;

namespace Dravarel.MGDS
{
	/// <summary>.NET Wrapper class for Dravarel.MGDS.API.PI.Cad
	///	<para>See MGDS.Link help for documentation</para></summary>
	public partial class Cad
    {
        #region Dravarel.MGDS Member list

        /// <summary>Dravarel.MGDS method CadGetSetUnitsWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static int GetSetUnits(out string units)
        {
            StringBuilder result = new StringBuilder(128);
            int returnValue;

            bool done_get_string;
            do
            {
                // Each pass assumes the buffer is large enough; the length check below clears the
                // flag only when the result may have been cut off.
                done_get_string = true;  // optimism.
                // Errors are cleared on every pass so that a failure reported by an earlier,
                // too-small call cannot be taken as a failure of the retry.
                MCad.CadClearErrors();
                // The buffer capacity is passed as the size limit, so the native side writes at
                // most Capacity characters including the terminator.
                returnValue = MCad.CadGetSetUnitsWF(result, result.Capacity);

                // Here -1 marks failure, not 0, because the return value is also handed back to
                // the caller as data.
                if (returnValue == -1) ApiErrorException("Cad.GetSetUnits");

                // A result of Capacity - 1 characters fills the buffer up to the terminator, so it
                // cannot be told apart from a truncated string; this is treated as truncation.
                // With 128 the check fires at 127 characters, the capacity becomes 256, and the
                // call runs again.
                if (result.Length >= result.Capacity - 1)
                {
                    // Doubling keeps the number of retries logarithmic in the string length: 128,
                    // then 256, then 512.
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            // Only the final pass's returnValue is returned, which matches the string produced by
            // that same pass.
            units = result.ToString();
            return returnValue;
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndAngle. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetSetWndAngle(out double wndAngle)
        {
            MCad.CadClearErrors();

            if (MCad.CadGetSetWndAngle(out wndAngle) == 0)
                ApiErrorException("Cad.GetSetWndAngle");
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndDefaultViewNameWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetSetWndDefaultViewName(out string viewName)
        {
            // The initial size only affects how many retries happen; the loop below grows the
            // buffer for longer names.
            StringBuilder result = new StringBuilder(256);

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                if (MCad.CadGetSetWndDefaultViewNameWF(result, result.Capacity) == 0)
                    ApiErrorException("Cad.GetSetWndDefaultViewName");

                // Same truncation rule as in GetSetUnits: reaching Capacity - 1 characters
                // triggers a doubling and another call, so a 255-character name at 256 is fetched
                // a second time with 512.
                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            viewName = result.ToString();
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndDimension. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static WndDimension GetSetWndDimension()
        {
            MCad.CadClearErrors();

            // For this getter and the other enum-returning getters, -1 marks failure and every
            // other value is cast directly to the enum without range checking, so an unexpected
            // code becomes an undefined enum value, not an exception.
            int returnValue = MCad.CadGetSetWndDimension();

            if (returnValue == -1) ApiErrorException("Cad.GetSetWndDimension");

            return (WndDimension)returnValue;
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndExtent. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetSetWndExtent(out double xlo, out double ylo, out double xhi, out double yhi)
        {
            MCad.CadClearErrors();

            if (MCad.CadGetSetWndExtent(out xlo, out ylo, out xhi, out yhi) == 0)
                ApiErrorException("Cad.GetSetWndExtent");
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndEye. 
        ///	<para>Overload - See alternative method: GetSetWndEye</para>
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetSetWndEye(out Cad.Vector eyePos)
        {
            MCad.CadClearErrors();

            if (MCad.CadGetSetWndEye(out eyePos) == 0)
                ApiErrorException("Cad.GetSetWndEye");
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndHandle. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static int GetSetWndHandle()
        {
            MCad.CadClearErrors();

            // A handle of 0 is treated as failure, so any non-zero handle is returned unchanged.
            int returnValue = MCad.CadGetSetWndHandle();

            if (returnValue == 0) ApiErrorException("Cad.GetSetWndHandle");

            return returnValue;
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndHide. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static HideMode GetSetWndHide()
        {
            MCad.CadClearErrors();

            int returnValue = MCad.CadGetSetWndHide();

            if (returnValue == -1) ApiErrorException("Cad.GetSetWndHide");

            return (HideMode)returnValue;
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndLabelWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetSetWndLabel(out string wndLabel)
        {
            StringBuilder result = new StringBuilder(MAX_LABEL_LENGTH);

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                if (MCad.CadGetSetWndLabelWF(result, result.Capacity) == 0)
                    ApiErrorException("Cad.GetSetWndLabel");

                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            wndLabel = result.ToString();
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndLook. 
        ///	<para>Overload - See alternative method: GetSetWndLook</para>
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetSetWndLook(out Cad.Vector lookAt)
        {
            MCad.CadClearErrors();

            if (MCad.CadGetSetWndLook(out lookAt) == 0)
                ApiErrorException("Cad.GetSetWndLook");
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndNameWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetSetWndName(out string wndName)
        {
            // WIN_MAX_PATH is only a starting size; the doubling loop still handles longer names.
            StringBuilder result = new StringBuilder(WIN_MAX_PATH);

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                if (MCad.CadGetSetWndNameWF(result, result.Capacity) == 0)
                    ApiErrorException("Cad.GetSetWndName");

                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            wndName = result.ToString();
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndPaperWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetSetWndPaper(string arg, out string value)
        {
            // arg is passed unchanged on every retry, so growing the buffer repeats the same
            // query.
            StringBuilder result = new StringBuilder(1024);

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                if (MCad.CadGetSetWndPaperWF(arg, result, result.Capacity) == 0)
                    ApiErrorException("Cad.GetSetWndPaper");

                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            value = result.ToString();
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndPos. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetSetWndPos(out int left, out int top, out int right, out int bottom)
        {
            MCad.CadClearErrors();

            if (MCad.CadGetSetWndPos(out left, out top, out right, out bottom) == 0)
                ApiErrorException("Cad.GetSetWndPos");
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndPreviousViews. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetSetWndPreviousViews(out int nViews, out int iPrev)
        {
            MCad.CadClearErrors();

            if (MCad.CadGetSetWndPreviousViews(out nViews, out iPrev) == 0)
                ApiErrorException("Cad.GetSetWndPreviousViews");
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndProjection. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static WndProjection GetSetWndProjection()
        {
            MCad.CadClearErrors();

            int returnValue = MCad.CadGetSetWndProjection();

            if (returnValue == -1) ApiErrorException("Cad.GetSetWndProjection");

            return (WndProjection)returnValue;
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndQuality. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static Quality GetSetWndQuality()
        {
            MCad.CadClearErrors();

            int returnValue = MCad.CadGetSetWndQuality();

            if (returnValue == -1) ApiErrorException("Cad.GetSetWndQuality");

            return (Quality)returnValue;
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndShowIntersect. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static bool GetSetWndShowIntersect()
        {
            MCad.CadClearErrors();

            // -1 marks failure; any other non-zero value counts as true, not just 1.
            int returnValue = MCad.CadGetSetWndShowIntersect();

            if (returnValue == -1) ApiErrorException("Cad.GetSetWndShowIntersect");

            return (returnValue != 0);
        }

        /// <summary>Dravarel.MGDS method CadGetSetWndShowSmooth. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static SmoothFade GetSetWndShowSmooth()
        {
            MCad.CadClearErrors();

            int returnValue = MCad.CadGetSetWndShowSmooth();

            if (returnValue == -1) ApiErrorException("Cad.GetSetWndShowSmooth");

            return (SmoothFade)returnValue;
        }

        /// <summary>Dravarel.MGDS method CadGetSnapHit. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetSnapHit(int hitNumber, out Hit hit)
        {
            MCad.CadClearErrors();

            if (MCad.CadGetSnapHit(hitNumber, out hit) == 0)
                ApiErrorException("Cad.GetSnapHit");
        }

        /// <summary>Dravarel.MGDS method CadGetSnapPos. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetSnapPos(out Cad.Vector pos)
        {
            MCad.CadClearErrors();

            if (MCad.CadGetSnapPos(out pos) == 0)
                ApiErrorException("Cad.GetSnapPos");
        }

        /// <summary>Dravarel.MGDS method CadGetStyleMapNameWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        [Obsolete]
        public static void GetStyleMapName(out string filename)
        {
            StringBuilder result = new StringBuilder(WIN_MAX_PATH);

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                if (MCad.CadGetStyleMapNameWF(result, result.Capacity) == 0)
                    ApiErrorException("Cad.GetStyleMapName");

                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            filename = result.ToString();
        }

        /// <summary>Dravarel.MGDS method CadGetStylePathWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetStylePath(out string path)
        {
            StringBuilder result = new StringBuilder(WIN_MAX_PATH);

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                if (MCad.CadGetStylePathWF(result, result.Capacity) == 0)
                    ApiErrorException("Cad.GetStylePath");

                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            path = result.ToString();
        }

        /// <summary>Dravarel.MGDS method CadGetSystemType. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static Sys GetSystemType(out int majVer, out int minVer)
        {
            MCad.CadClearErrors();

            // Failure is decided by error state here, not by the return code alone: a zero return
            // raises only if the application actually logged an error, and a non-zero return is
            // never checked.
            int returnValue = MCad.CadGetSystemType(out majVer, out minVer);

            // CadGetSystemType is one of those weird functions that might validly throw an
            // error (VMS) and also return a non-zero value. Just be aware of that...
            if (returnValue == 0) ApiErrorExceptionIfAny("Cad.GetSystemType");

            // A zero return with no logged error is passed through and cast to Sys as value 0.
            return (Sys)returnValue;
        }

        /// <summary>Dravarel.MGDS method CadGetTitleWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetTitle(out string cadTitle)
        {
            StringBuilder result = new StringBuilder(1024);

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                if (MCad.CadGetTitleWF(result, result.Capacity) == 0)
                    ApiErrorException("Cad.GetTitle");

                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            cadTitle = result.ToString();
        }

        /// <summary>Dravarel.MGDS method CadGetViewNudgeMode. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static ViewNudge GetViewNudgeMode()
        {
            MCad.CadClearErrors();

            int returnValue = MCad.CadGetViewNudgeMode();

            if (returnValue == -1) ApiErrorException("Cad.GetViewNudgeMode");

            return (ViewNudge)returnValue;
        }

        /// <summary>Dravarel.MGDS method CadGetViewPaperSize. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetViewPaperSize(out double width, out double height)
        {
            MCad.CadClearErrors();

            if (MCad.CadGetViewPaperSize(out width, out height) == 0)
                ApiErrorException("Cad.GetViewPaperSize");
        }

        /// <summary>Dravarel.MGDS method CadGetWarningsWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static String GetWarnings()
        {
            // Errors are cleared once, before the loop, not on each pass; a retry after the buffer
            // grows starts with whatever the previous pass logged.
            MCad.CadClearErrors();

            StringBuilder sb = new StringBuilder(1024);
            bool done_get_string = false;

            // This loop inverts the flag used by the other string getters: here done_get_string
            // set to true means "buffer was full, call again", so the loop repeats while it is
            // true.
            do
            {
                done_get_string = false;
                // The unqualified CadGetWarningsWF call follows the same buffer-and-capacity
                // convention as the MCad calls.
                if (CadGetWarningsWF(sb, sb.Capacity) == 0)
                    ApiErrorException("Cad.GetWarnings");

                // Same growth rule as the other getters: a result that reaches Capacity - 1
                // characters is treated as possibly cut off, the capacity is doubled and the call
                // is repeated. For example 1024 becomes 2048, then 4096, until the text fits with
                // room to spare.
                if (sb.Length >= sb.Capacity - 1)
                {
                    sb.Capacity = sb.Capacity * 2;
                    done_get_string = true;
                }
            } while (done_get_string);

            return sb.ToString();
        }

        /// <summary>Dravarel.MGDS method CadGetXMLAttrstyleWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetXMLAttrstyle(out string defn, string name)
        {
            StringBuilder result = new StringBuilder(1024);

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                if (MCad.CadGetXMLAttrstyleWF(result, result.Capacity, name) == 0)
                    ApiErrorException("Cad.GetXMLAttrstyle");

                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            defn = result.ToString();
        }

        /// <summary>Dravarel.MGDS method CadGetXMLCharstyleWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetXMLCharstyle(out string defn, string name)
        {
            StringBuilder result = new StringBuilder(1024);

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                if (MCad.CadGetXMLCharstyleWF(result, result.Capacity, name) == 0)
                    ApiErrorException("Cad.GetXMLCharstyle");

                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            defn = result.ToString();
        }

        /// <summary>Dravarel.MGDS method CadGetXMLCurProjectionWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetXMLCurProjection(out string xml)
        {
            StringBuilder result = new StringBuilder(1024);

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                if (MCad.CadGetXMLCurProjectionWF(result, result.Capacity) == 0)
                    ApiErrorException("Cad.GetXMLCurProjection");

                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            xml = result.ToString();
        }

        /// <summary>Dravarel.MGDS method CadGetXMLDoctypeWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetXMLDoctype(out string doctype, string element)
        {
            StringBuilder result = new StringBuilder(1024);

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                if (MCad.CadGetXMLDoctypeWF(result, result.Capacity, element) == 0)
                    ApiErrorException("Cad.GetXMLDoctype");

                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            doctype = result.ToString();
        }

        /// <summary>Dravarel.MGDS method CadGetXMLLightstyleWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetXMLLightstyle(out string defn, string name)
        {
            StringBuilder result = new StringBuilder(1024);

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                if (MCad.CadGetXMLLightstyleWF(result, result.Capacity, name) == 0)
                    ApiErrorException("Cad.GetXMLLightstyle");

                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            defn = result.ToString();
        }

        /// <summary>Dravarel.MGDS method CadGetXMLLinestyleWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetXMLLinestyle(out string defn, string name)
        {
            StringBuilder result = new StringBuilder(1024);

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                if (MCad.CadGetXMLLinestyleWF(result, result.Capacity, name) == 0)
                    ApiErrorException("Cad.GetXMLLinestyle");

                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            defn = result.ToString();
        }

        /// <summary>Dravarel.MGDS method CadGetXMLMatstyleWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetXMLMatstyle(out string defn, string name)
        {
            StringBuilder result = new StringBuilder(1024);

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                if (MCad.CadGetXMLMatstyleWF(result, result.Capacity, name) == 0)
                    ApiErrorException("Cad.GetXMLMatstyle");

                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            defn = result.ToString();
        }

        /// <summary>Dravarel.MGDS method CadGetXMLSchemaWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetXMLSchema(out string defn, string name)
        {
            StringBuilder result = new StringBuilder(1024);

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                if (MCad.CadGetXMLSchemaWF(result, result.Capacity, name) == 0)
                    ApiErrorException("Cad.GetXMLSchema");

                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            defn = result.ToString();
        }

        /// <summary>Dravarel.MGDS method CadGetZoomArea. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void GetZoomArea(out double left, out double top, out double right, out double bottom)
        {
            MCad.CadClearErrors();

            if (MCad.CadGetZoomArea(out left, out top, out right, out bottom) == 0)
                ApiErrorException("Cad.GetZoomArea");
        }

        /// <summary>Dravarel.MGDS method CadHatchSel. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void HatchSel(double spacing)
        {
            MCad.CadClearErrors();

            if (MCad.CadHatchSel(spacing) == 0)
                ApiErrorException("Cad.HatchSel");
        }

        /// <summary>Dravarel.MGDS method CadImportWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static String Import(String fileName, String formatOptions)
        {
            MCad.CadClearErrors();

            // The buffer is sized once with LONG_BUFSIZE and is not grown, so any text longer than
            // that limit comes back truncated with no retry.
            StringBuilder sb = new StringBuilder(LONG_BUFSIZE);
            if (CadImportWF(fileName, formatOptions, sb, sb.Capacity) == 0)
                ApiErrorException("Cad.Import");

            return sb.ToString();
        }

        /// <summary>Dravarel.MGDS method CadImportFileW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void ImportFile(string fileName, ConfirmFileImport prompt)
        {
            MCad.CadClearErrors();

            if (MCad.CadImportFileW(fileName, prompt) == 0)
                ApiErrorException("Cad.ImportFile");
        }

        /// <summary>Dravarel.MGDS method CadImportThingW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void ImportThing(string fileName)
        {
            MCad.CadClearErrors();

            if (MCad.CadImportThingW(fileName) == 0)
                ApiErrorException("Cad.ImportThing");
        }

        /// <summary>Dravarel.MGDS method CadInfoBarButton. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void InfoBarButton(InfoBar button, bool setting)
        {
            MCad.CadClearErrors();

            if (MCad.CadInfoBarButton(button, setting) == 0)
                ApiErrorException("Cad.InfoBarButton");
        }

        /// <summary>Dravarel.MGDS method CadInsertMenuCommandW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void InsertMenuCommand(string InsBefore, string NewItem, string cmdline)
        {
            MCad.CadClearErrors();

            if (MCad.CadInsertMenuCommandW(InsBefore, NewItem, cmdline) == 0)
                ApiErrorException("Cad.InsertMenuCommand");
        }

        /// <summary>Dravarel.MGDS method CadIsCurLayOwned. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static bool IsCurLayOwned()
        {
            MCad.CadClearErrors();

            int rval = MCad.CadIsCurLayOwned();

            if (rval == -1) ApiErrorException("Cad.IsCurLayOwned");

            return (rval != 0);
        }

        /// <summary>Dravarel.MGDS method CadIsCurLayTemp. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static bool IsCurLayTemp()
        {
            MCad.CadClearErrors();

            int rval = MCad.CadIsCurLayTemp();

            if (rval == -1) ApiErrorException("Cad.IsCurLayTemp");

            return (rval != 0);
        }

        /// <summary>Dravarel.MGDS method CadIsCurObjSelected. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static ObjectSelected IsCurObjSelected()
        {
            MCad.CadClearErrors();

            int rval = MCad.CadIsCurObjSelected();

            if (rval == -1) ApiErrorException("Cad.IsCurObjSelected");

            return (ObjectSelected)rval;
        }

        /// <summary>Dravarel.MGDS method CadIsCurPriMirrored. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static bool IsCurPriMirrored()
        {
            MCad.CadClearErrors();

            // We do not want to interpret '2' as an error. At this point, 
            // any error value should mean that PM failed.
            int rval = MCad.CadIsCurPriMirrored();

            // Only 0 is a failure here; values other than 0 and 1 (such as 2) come back as false
            // instead of raising.
            if (rval == 0) ApiErrorException("Cad.IsCurPriMirrored");

            // The result is true only for exactly 1, so any other non-failure code reads as not
            // mirrored.
            return (rval == 1);
        }

        /// <summary>Dravarel.MGDS method CadIsCurPrimReadonly. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static Primitive IsCurPrimReadonly()
        {
            MCad.CadClearErrors();

            int rval = MCad.CadIsCurPrimReadonly();

            if (rval == -1) ApiErrorException("Cad.IsCurPrimReadonly");

            return (Primitive)rval;
        }

        /// <summary>Dravarel.MGDS method CadIsCurPriSelected. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static bool IsCurPriSelected()
        {
            MCad.CadClearErrors();

            int rval = MCad.CadIsCurPriSelected();

            if (rval == -1) ApiErrorException("Cad.IsCurPriSelected");

            return (rval != 0);
        }

        /// <summary>Dravarel.MGDS method CadIsEntityTableLoaded. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        [Obsolete]
        public static bool IsEntityTableLoaded()
        {
            MCad.CadClearErrors();

            int rval = MCad.CadIsEntityTableLoaded();

            // Here 0 is the failure code and only 2 means loaded; 1 or any other non-zero value
            // returns false.
            if (rval == 0) ApiErrorException("Cad.IsEntityTableLoaded");

            return (rval == 2);
        }

        /// <summary>Dravarel.MGDS method CadIsObjectIncludedW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static bool IsObjectIncluded(string objname, string inclusionlist)
        {
            MCad.CadClearErrors();

            int rval = MCad.CadIsObjectIncludedW(objname, inclusionlist);

            if (rval == -1) ApiErrorException("Cad.IsObjectIncluded");

            return (rval != 0);
        }

        /// <summary>Dravarel.MGDS method CadIsStyleTableLoaded. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        [Obsolete]
        public static bool IsStyleTableLoaded()
        {
            MCad.CadClearErrors();

            int rval = MCad.CadIsStyleTableLoaded();

            // Same mapping as IsEntityTableLoaded: 0 raises, 2 is true, and every other value is
            // false.
            if (rval == 0) ApiErrorException("Cad.IsStyleTableLoaded");

            return (rval == 2);
        }

        /// <summary>Dravarel.MGDS method CadKillInteractiveCmd. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void KillInteractiveCmd()
        {
            MCad.CadClearErrors();

            if (MCad.CadKillInteractiveCmd() == 0)
                ApiErrorException("Cad.KillInteractiveCmd");
        }

        /// <summary>Dravarel.MGDS method CadLayerPathFromLinkWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void LayerPathFromLink(int llink, out string layPath)
        {
            StringBuilder result = new StringBuilder(1024);

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                if (MCad.CadLayerPathFromLinkWF(llink, result, result.Capacity) == 0)
                    ApiErrorException("Cad.LayerPathFromLink");

                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            layPath = result.ToString();
        }

        /// <summary>Dravarel.MGDS method CadLayerLinkFromPathW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static int LayerLinkFromPath(string layPath)
        {
            MCad.CadClearErrors();

            int returnValue = MCad.CadLayerLinkFromPathW(layPath);

            if (returnValue == -1) ApiErrorException("Cad.LayerLinkFromPath");

            return returnValue;
        }

        /// <summary>Dravarel.MGDS method CadLayerNextWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static bool LayerNext(out string layername, out int llink)
        {
            StringBuilder result = new StringBuilder(LAYER_NAME_BUFSIZE);
            int returnValue;

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                returnValue = MCad.CadLayerNextWF(result, result.Capacity, out llink);

                // I *believe* that CadLayerNext returns false AND logs an error on last element.
                if (returnValue == 0) ApiErrorExceptionIfAny("Cad.LayerNext");

                // The truncation retry calls CadLayerNextWF again, so it relies on a repeated call
                // returning the same layer; on that retry llink and returnValue are taken from the
                // repeat call.
                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            layername = result.ToString();

            // false means the end of the scan, provided no error was logged, and the out values
            // from that final call are still assigned.
            return (returnValue != 0);
        }

        /// <summary>Dravarel.MGDS method CadLayerScanStartWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static bool LayerScanStart(string scanWild, out string layername, out int llink)
        {
            StringBuilder result = new StringBuilder(LAYER_NAME_BUFSIZE);
            int returnValue;

            bool done_get_string;
            do
            {
                done_get_string = true;  // optimism.
                MCad.CadClearErrors();
                returnValue = MCad.CadLayerScanStartWF(scanWild, result, result.Capacity, out llink);

                // I *believe* that CadLayerScanStart returns false AND logs an error on last element.
                if (returnValue == 0) ApiErrorExceptionIfAny("Cad.LayerScanStart");

                // A retry here restarts the scan with the same wildcard, so only the last start
                // call defines where the scan stands.
                if (result.Length >= result.Capacity - 1)
                {
                    result.Capacity = result.Capacity * 2;
                    done_get_string = false;
                }
            } while (!done_get_string);

            layername = result.ToString();

            return (returnValue != 0);
        }

        /// <summary>Dravarel.MGDS method CadLinesFromCurPhoto. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void LinesFromCurPhoto()
        {
            MCad.CadClearErrors();

            if (MCad.CadLinesFromCurPhoto() == 0)
                ApiErrorException("Cad.LinesFromCurPhoto");
        }

        /// <summary>Dravarel.MGDS method CadLinesFromCurText. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void LinesFromCurText()
        {
            MCad.CadClearErrors();

            if (MCad.CadLinesFromCurText() == 0)
                ApiErrorException("Cad.LinesFromCurText");
        }

        /// <summary>Dravarel.MGDS method CadLineTo. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void LineTo(Cad.Vector pos)
        {
            MCad.CadClearErrors();

            // pos is a by-value copy, so the caller's vector is unaffected by the ref pass.
            if (MCad.CadLineTo(ref pos) == 0)
                ApiErrorException("Cad.LineTo");
        }

        /// <summary>Dravarel.MGDS method CadLoadEntityTableW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        [Obsolete]
        public static void LoadEntityTable(string filename)
        {
            MCad.CadClearErrors();

            if (MCad.CadLoadEntityTableW(filename) == 0)
                ApiErrorException("Cad.LoadEntityTable");
        }

        /// <summary>Dravarel.MGDS method CadLoadFormatFileW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void LoadFormatFile(string filename)
        {
            MCad.CadClearErrors();

            if (MCad.CadLoadFormatFileW(filename) == 0)
                ApiErrorException("Cad.LoadFormatFile");
        }

        /// <summary>Dravarel.MGDS method CadLoadMenuW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void LoadMenu(string filename, string section)
        {
            MCad.CadClearErrors();

            if (MCad.CadLoadMenuW(filename, section) == 0)
                ApiErrorException("Cad.LoadMenu");
        }

        /// <summary>Dravarel.MGDS method CadLoadStyleTableW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        [Obsolete]
        public static void LoadStyleTable(string filename)
        {
            MCad.CadClearErrors();

            if (MCad.CadLoadStyleTableW(filename) == 0)
                ApiErrorException("Cad.LoadStyleTable");
        }

        /// <summary>Dravarel.MGDS method CadLocateHitW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void LocateHit(ref Cad.Vector pos, string hitcode, bool editflag)
        {
            MCad.CadClearErrors();

            // pos is the caller's own variable here, so any position written back by CadLocateHitW
            // reaches the caller even when the call fails.
            if (MCad.CadLocateHitW(ref pos, hitcode, editflag) == 0)
                ApiErrorException("Cad.LocateHit");
        }

        /// <summary>Dravarel.MGDS method CadMaterialSubs. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void MaterialSubs(MatSubs matSubs)
        {
            MCad.CadClearErrors();

            if (MCad.CadMaterialSubs(matSubs) == 0)
                ApiErrorException("Cad.MaterialSubs");
        }

        /// <summary>Dravarel.MGDS method CadMnemDefDelW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void MnemDefDel(string mnem)
        {
            MCad.CadClearErrors();

            if (MCad.CadMnemDefDelW(mnem) == 0)
                ApiErrorException("Cad.MnemDefDel");
        }

        /// <summary>Dravarel.MGDS method CadMnemDefLVW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void MnemDefLV(string mnem, AttributeType attType, int maxNumList, int min, int max, string prompt, string wordlist)
        {
            MCad.CadClearErrors();

            if (MCad.CadMnemDefLVW(mnem, attType, maxNumList, min, max, prompt, wordlist) == 0)
                ApiErrorException("Cad.MnemDefLV");
        }

        /// <summary>Dravarel.MGDS method CadMoveTo. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void MoveTo(Cad.Vector pos)
        {
            MCad.CadClearErrors();

            if (MCad.CadMoveTo(ref pos) == 0)
                ApiErrorException("Cad.MoveTo");
        }

        /// <summary>Dravarel.MGDS method CadNameSetWndW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void NameSetWnd(string newname)
        {
            MCad.CadClearErrors();

            if (MCad.CadNameSetWndW(newname) == 0)
                ApiErrorException("Cad.NameSetWnd");
        }

        /// <summary>Dravarel.MGDS method CadObjectAxes. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void ObjectAxes(ref Cad.Axes axes)
        {
            MCad.CadClearErrors();

            // axes is passed by ref, so whatever the native side writes into it reaches the caller
            // even when the call fails.
            if (MCad.CadObjectAxes(ref axes) == 0)
                ApiErrorException("Cad.ObjectAxes");
        }

        /// <summary>Dravarel.MGDS method CadObjectGet. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void ObjectGet(int llink, int olink, bool copy)
        {
            MCad.CadClearErrors();

            if (MCad.CadObjectGet(llink, olink, copy) == 0)
                ApiErrorException("Cad.ObjectGet");
        }

        /// <summary>Dravarel.MGDS method CadObjectList. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void ObjectList()
        {
            MCad.CadClearErrors();

            if (MCad.CadObjectList() == 0)
                ApiErrorException("Cad.ObjectList");
        }

        /// <summary>Dravarel.MGDS method CadObjectNext. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static bool ObjectNext()
        {
            MCad.CadClearErrors();

            // 0 with no logged error ends the iteration; 0 with an error logged raises, so loops
            // that call this until it returns false also stop on failure.
            int rval = MCad.CadObjectNext();

            // I *believe* that CadObjectNext returns false AND logs an error on last element.
            if (rval == 0) ApiErrorExceptionIfAny("Cad.ObjectNext");

            return (rval != 0);
        }

        /// <summary>Dravarel.MGDS method CadObjectScanW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static bool ObjectScan(string scanEH)
        {
            MCad.CadClearErrors();

            // Same end-of-scan rule as ObjectNext: false without an exception means nothing more
            // was found.
            int rval = MCad.CadObjectScanW(scanEH);

            // I *believe* that CadObjectScan returns false AND logs an error on last element.
            if (rval == 0) ApiErrorExceptionIfAny("Cad.ObjectScan");

            return (rval != 0);
        }

        /// <summary>Dravarel.MGDS method CadObjectScanAreaW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static bool ObjectScanArea(string scanEH, string wild, double left, double top, double right, double bottom)
        {
            MCad.CadClearErrors();

            int rval = MCad.CadObjectScanAreaW(scanEH, wild, left, top, right, bottom);

            // I *believe* that CadObjectScanArea returns false AND logs an error on last element.
            if (rval == 0) ApiErrorExceptionIfAny("Cad.ObjectScanArea");

            return (rval != 0);
        }

        /// <summary>Dravarel.MGDS method CadObjectScanLayerW. 
        ///	<para>Overload - See alternative method: ObjectScanLayer</para>
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static bool ObjectScanLayer(int llink, string scanE, string wild, ScanMode extentType, Cad.Vector lo, Cad.Vector hi)
        {
            MCad.CadClearErrors();

            // lo and hi are passed by ref to the native call, but because they arrive here by
            // value, any change the native side makes does not reach the caller.
            int rval = MCad.CadObjectScanLayerW(llink, scanE, wild, extentType, ref lo, ref hi);

            // I *believe* that CadObjectScanLayer returns false AND logs an error on last element.
            if (rval == 0) ApiErrorExceptionIfAny("Cad.ObjectScanLayer");

            return (rval != 0);
        }

        /// <summary>Dravarel.MGDS method CadObjectScanPolyW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static bool ObjectScanPoly(ScanPoly scan, string scanEH, string wild)
        {
            MCad.CadClearErrors();

            int rval = MCad.CadObjectScanPolyW(scan, scanEH, wild);

            // I *believe* that CadObjectScanPoly returns false AND logs an error on last element.
            if (rval == 0) ApiErrorExceptionIfAny("Cad.ObjectScanPoly");

            return (rval != 0);
        }

        /// <summary>Dravarel.MGDS method CadObjectScanPrimPolyW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static bool ObjectScanPrimPoly(ScanPoly scan, string scanEH, string wild, int llink, int olink, int plink)
        {
            MCad.CadClearErrors();

            int rval = MCad.CadObjectScanPrimPolyW(scan, scanEH, wild, llink, olink, plink);

            // I *believe* that CadObjectScanPrimPoly returns false AND logs an error on last element.
            if (rval == 0) ApiErrorExceptionIfAny("Cad.ObjectScanPrimPoly");

            return (rval != 0);
        }

        /// <summary>Dravarel.MGDS method CadObjectScanVolumeW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static bool ObjectScanVolume(string scanEH, string wild, Cad.Vector pt1, Cad.Vector pt2)
        {
            MCad.CadClearErrors();

            // pt1 and pt2 are local copies, so native changes made through ref are not seen by the
            // caller.
            int rval = MCad.CadObjectScanVolumeW(scanEH, wild, ref pt1, ref pt2);

            // I *believe* that CadObjectScanVolume returns false AND logs an error on last element.
            if (rval == 0) ApiErrorExceptionIfAny("Cad.ObjectScanVolume");

            return (rval != 0);
        }

        /// <summary>Dravarel.MGDS method CadOpenWF. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static String Open(String fileName, String formatOptions)
        {
            MCad.CadClearErrors();

            // As with Import, the buffer is fixed at LONG_BUFSIZE with no retry, so longer output
            // is cut off.
            StringBuilder sb = new StringBuilder(LONG_BUFSIZE);
            if (CadOpenWF(fileName, formatOptions, sb, sb.Capacity) == 0)
                ApiErrorException("Cad.Open");

            return sb.ToString();
        }

        /// <summary>Dravarel.MGDS method CadOpenBifInLayerW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void OpenBifInLayer(string fileName, int llink, bool replaceFlag)
        {
            MCad.CadClearErrors();

            if (MCad.CadOpenBifInLayerW(fileName, llink, replaceFlag) == 0)
                ApiErrorException("Cad.OpenBifInLayer");
        }

        /// <summary>Dravarel.MGDS method CadOpenFileW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void OpenFile(string fileName)
        {
            MCad.CadClearErrors();

            if (MCad.CadOpenFileW(fileName) == 0)
                ApiErrorException("Cad.OpenFile");
        }

        /// <summary>Dravarel.MGDS method CadOpenMANFileW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void OpenMANFile(string manFile, bool isReadOnly)
        {
            MCad.CadClearErrors();

            if (MCad.CadOpenMANFileW(manFile, isReadOnly) == 0)
                ApiErrorException("Cad.OpenMANFile");
        }

        /// <summary>Dravarel.MGDS method CadOpenProjectW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void OpenProject(string prjName)
        {
            MCad.CadClearErrors();

            if (MCad.CadOpenProjectW(prjName) == 0)
                ApiErrorException("Cad.OpenProject");
        }

        /// <summary>Dravarel.MGDS method CadOpenWndNamedViewW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void OpenWndNamedView(string wndFile, bool isReadOnly, string viewName)
        {
            MCad.CadClearErrors();

            if (MCad.CadOpenWndNamedViewW(wndFile, isReadOnly, viewName) == 0)
                ApiErrorException("Cad.OpenWndNamedView");
        }

        /// <summary>Dravarel.MGDS method CadOpenWndW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void OpenWnd(string wndFile, bool isReadOnly)
        {
            MCad.CadClearErrors();

            if (MCad.CadOpenWndW(wndFile, isReadOnly) == 0)
                ApiErrorException("Cad.OpenWnd");
        }

        /// <summary>Dravarel.MGDS method CadOpenWndFromCurProjectionW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void OpenWndFromCurProjection(string wndFile, bool isReadOnly)
        {
            MCad.CadClearErrors();

            if (MCad.CadOpenWndFromCurProjectionW(wndFile, isReadOnly) == 0)
                ApiErrorException("Cad.OpenWndFromCurProjection");
        }

        /// <summary>Dravarel.MGDS method CadOptWindowStatus. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void OptWindowStatus(OptWindow options)
        {
            MCad.CadClearErrors();

            if (MCad.CadOptWindowStatus(options) == 0)
                ApiErrorException("Cad.OptWindowStatus");
        }

        /// <summary>Dravarel.MGDS method CadOwnLayer. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void OwnLayer(int llink)
        {
            MCad.CadClearErrors();

            if (MCad.CadOwnLayer(llink) == 0)
                ApiErrorException("Cad.OwnLayer");
        }

        /// <summary>Dravarel.MGDS method CadPaste. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void Paste()
        {
            MCad.CadClearErrors();

            if (MCad.CadPaste() == 0)
                ApiErrorException("Cad.Paste");
        }

        /// <summary>Dravarel.MGDS method CadPasteSpecial. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void PasteSpecial(PasteFormat desiredFormat)
        {
            MCad.CadClearErrors();

            if (MCad.CadPasteSpecial(desiredFormat) == 0)
                ApiErrorException("Cad.PasteSpecial");
        }

        /// <summary>Dravarel.MGDS method CadPlotOverrides. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void PlotOverrides(PrintFlag plotBits, PaperOrient plot_Orient,
                                         int plotLength, int plotWidth, int plotQuality, int plotColour)
        {
            MCad.CadClearErrors();

            if (MCad.CadPlotOverrides(plotBits, plot_Orient, plotLength, plotWidth, plotQuality, plotColour) == 0)
                ApiErrorException("Cad.PlotOverrides");
        }

        /// <summary>Dravarel.MGDS method CadPlotResetToDefault. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void PlotResetToDefault()
        {
            MCad.CadClearErrors();

            if (MCad.CadPlotResetToDefault() == 0)
                ApiErrorException("Cad.PlotResetToDefault");
        }

        /// <summary>Dravarel.MGDS method CadPlotSetup. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static DialogResult PlotSetup()
        {
            MCad.CadClearErrors();

            int rval = MCad.CadPlotSetup();

            // 0 is the failure code; any other value is passed to FN.DialogResult to be mapped to
            // a DialogResult.
            if (rval == 0) ApiErrorException("Cad.PlotSetup");

            return FN.DialogResult(rval, "Cad.PlotSetup");
        }

        /// <summary>Dravarel.MGDS method CadPlotView. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void PlotView(double scaleFactor)
        {
            MCad.CadClearErrors();

            if (MCad.CadPlotView(scaleFactor) == 0)
                ApiErrorException("Cad.PlotView");
        }

        /// <summary>Dravarel.MGDS method CadPlotViewExW. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static void PlotViewEx(string options)
        {
            MCad.CadClearErrors();

            if (MCad.CadPlotViewExW(options) == 0)
                ApiErrorException("Cad.PlotViewEx");
        }

        /// <summary>Dravarel.MGDS method CadPlotWnd. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static DialogResult PlotWnd()
        {
            MCad.CadClearErrors();

            int rval = MCad.CadPlotWnd();

            if (rval == 0) ApiErrorException("Cad.PlotWnd");

            return FN.DialogResult(rval, "Cad.PlotWnd");
        }

        /// <summary>Dravarel.MGDS method CadPointInPoly. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static PolyTest PointInPoly(Cad.Vector pos)
        {
            MCad.CadClearErrors();

            // pos is a by-value copy passed by ref, so the caller's vector is left unchanged
            // whatever the native side writes.
            int rval = MCad.CadPointInPoly(ref pos);

            // Zero is a failure, so every valid PolyTest result is expected to be non-zero.
            if (rval == 0) ApiErrorException("Cad.PointInPoly");

            return (PolyTest)rval;
        }

        /// <summary>Dravarel.MGDS method CadPointInPrimPoly. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static PolyTest PointInPrimPoly(Cad.Vector pos, int llink, int olink, int plink)
        {
            MCad.CadClearErrors();

            int rval = MCad.CadPointInPrimPoly(ref pos, llink, olink, plink);

            if (rval == 0) ApiErrorException("Cad.PointInPrimPoly");

            return (PolyTest)rval;
        }

        /// <summary>Dravarel.MGDS method CadPolyline. 
        ///	<para>See MGDS.Link help for syntax details</para></summary>
        public static unsafe void Polyline(int nPoints, Cad.Vector[] pointArray)
        {
            // Checked before the fixed block pins the array: the native side reads nPoints vectors
            // from the pinned pointer, so an array shorter than nPoints would let it read past the
            // end of the managed array. A longer array is accepted and only the first nPoints
            // entries are passed.
            if (pointArray.Length < nPoints)
                ApiArraySizeError("Cad.Polyline", "pointArray");

            MCad.CadClearErrors();

            int rval;
            // The fixed statement pins pointArray so the garbage collector cannot move it while
            // CadPolyline holds the raw pointer; the pointer is valid only inside this statement,
            // so the native call must stay within it.
            fixed (Cad.Vector* pointArrayT = pointArray)
                rval = MCad.CadPolyline(nPoints, pointArrayT, null, null);

            // rval is assigned inside the fixed statement but tested after it, so the array is
            // already unpinned when the failure exception is raised.
            if (rval == 0) ApiErrorException("Cad.Polyline");
        }

        #endregion

    }

}
