/*
 * Holds the settings shared by publish exports. These are paper size groups for 2D/3D, perspective
 * and print layout scenes, plus resolution, line thickness, screen-only phases and colour choices.
 * Each value starts from a field initializer, and most properties also carry a matching
 * DefaultValue attribute. The paper size classes are property bags whose nullable members give
 * null a meaning of its own, noted on their fields. ExtraTypesStatic returns an empty array, and
 * every property here has a concrete type.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Xml.Serialization;

namespace Dravarel.MGDS.Export.PublishBase
{
    #region PaperSize

    /// <summary>
    /// ExpandableObjectConverter lets a property grid open a paper size into its individual
    /// members.
    /// </summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class TwoDThreeDPaperSize
    {
        /// <summary>
        /// Enlargement is nullable here but a plain double in PrintLayoutPaperSize, so only this
        /// class can hold the null "fit within" case.
        /// </summary>
        private double? m_Enlargement = 1.0; // Null means Fit Within
        private double? m_PaperWidth = null; // Null means printable area of paper
        private double? m_PaperHeight = null; // Null means printable area of paper
        private double? m_MarginLeft = null; // Null means no margin
        private double? m_MarginRight = null; // Null means no margin
        private double? m_MarginTop = null; // Null means no margin
        private double? m_MarginBottom = null; // Null means no margin
        /// <summary>
        /// AutoRotate starts true and FillPage false, matching their DefaultValue attributes.
        /// </summary>
        private bool m_AutoRotate = true;
        private bool m_FillPage = false;

        public TwoDThreeDPaperSize()
        {
        }

        /// <summary>
        /// When serialized with XmlSerializer, a member equal to its DefaultValue is left out of
        /// the XML, and a property grid shows it as unchanged. Each attribute therefore has to stay
        /// in step with its field initializer.
        /// </summary>
        [DefaultValue(1.0)]
        public double? Enlargement
        {
            get { return m_Enlargement; }
            set { m_Enlargement = value; }
        }

        [DefaultValue(null)]
        public double? PaperWidth
        {
            // Null means printable area of paper
            get { return m_PaperWidth; }
            set { m_PaperWidth = value; }
        }

        [DefaultValue(null)]
        public double? PaperHeight
        {
            // Null means printable area of paper
            get { return m_PaperHeight; }
            set { m_PaperHeight = value; }
        }

        [DefaultValue(null)]
        public double? MarginLeft
        {
            // Null means no margin
            get { return m_MarginLeft; }
            set { m_MarginLeft = value; }
        }

        [DefaultValue(null)]
        public double? MarginRight
        {
            // Null means no margin
            get { return m_MarginRight; }
            set { m_MarginRight = value; }
        }

        [DefaultValue(null)]
        public double? MarginTop
        {
            // Null means no margin
            get { return m_MarginTop; }
            set { m_MarginTop = value; }
        }

        [DefaultValue(null)]
        public double? MarginBottom
        {
            // Null means no margin
            get { return m_MarginBottom; }
            set { m_MarginBottom = value; }
        }

        [DefaultValue(true)]
        public bool AutoRotate
        {
            get { return m_AutoRotate; }
            set { m_AutoRotate = value; }
        }

        [DefaultValue(false)]
        public bool FillPage
        {
            get { return m_FillPage; }
            set { m_FillPage = value; }
        }
    }

    /// <summary>
    /// A smaller expandable group for print layout scenes, where null width or height stands for
    /// the scene size rather than the paper's printable area.
    /// </summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class PrintLayoutPaperSize
    {
        private double m_Enlargement = 1.0;
        private double? m_PaperWidth = null; // Null means scene width
        private double? m_PaperHeight = null; // Null means scene height
        private bool m_AutoRotate = true;

        public PrintLayoutPaperSize()
        {
        }

        /// <summary>
        /// Non-nullable, so no null case exists here; any double is stored unchanged.
        /// </summary>
        [DefaultValue(1.0)]
        public double Enlargement
        {
            get { return m_Enlargement; }
            set { m_Enlargement = value; }
        }

        /// <summary>
        /// Unlike the matching TwoDThreeDPaperSize members, this and PaperHeight carry no
        /// DefaultValue attribute.
        /// </summary>
        public double? PaperWidth
        {
            // Null means scene width
            get { return m_PaperWidth; }
            set { m_PaperWidth = value; }
        }

        public double? PaperHeight
        {
            // Null means scene height
            get { return m_PaperHeight; }
            set { m_PaperHeight = value; }
        }

        [DefaultValue(true)]
        public bool AutoRotate
        {
            get { return m_AutoRotate; }
            set { m_AutoRotate = value; }
        }
    }

    #endregion

    /// <summary>
    /// The "PublishBase." prefix keeps this XML type name distinct from DXFDWG.Options and the
    /// other Options classes.
    /// </summary>
    [XmlType(TypeName = "PublishBase.Options")]
    public abstract class Options : ImportExport.Options
    {
        #region Constructors

        protected Options()
            : base()
        {
        }

        #endregion

        #region Public properties

        /// <summary>
        /// Each Options instance creates its own paper size objects, so editing one instance leaves
        /// another alone. The setter can still replace the object with null or with an object
        /// shared with another property.
        /// </summary>
        private TwoDThreeDPaperSize m_TwoDThreeDPaperSize = new TwoDThreeDPaperSize();
        public TwoDThreeDPaperSize TwoDThreeDPaperSize
        {
            get { return m_TwoDThreeDPaperSize; }
            set { m_TwoDThreeDPaperSize = value; }
        }

        /// <summary>
        /// A separate instance of the same class, so perspective and 2D/3D sizes start equal but
        /// change independently.
        /// </summary>
        private TwoDThreeDPaperSize m_PerspectivePaperSize = new TwoDThreeDPaperSize();
        public TwoDThreeDPaperSize PerspectivePaperSize
        {
            get { return m_PerspectivePaperSize; }
            set { m_PerspectivePaperSize = value; }
        }

        private PrintLayoutPaperSize m_PrintLayoutPaperSize = new PrintLayoutPaperSize();
        public PrintLayoutPaperSize PrintLayoutPaperSize
        {
            get { return m_PrintLayoutPaperSize; }
            set { m_PrintLayoutPaperSize = value; }
        }

        /// <summary>
        /// Starts at 600; the setter accepts any double, including zero or negative.
        /// </summary>
        private double m_ResolutionDPI = 600;
        [DefaultValue(600)]
        public double ResolutionDPI
        {
            get { return m_ResolutionDPI; }
            set { m_ResolutionDPI = value; }
        }

        /// <summary>
        /// Starts false here, the opposite of the DXF/DWG options' default.
        /// </summary>
        private bool m_ExportScreenOnlyPhases = false;
        [DefaultValue(false)]
        public bool ExportScreenOnlyPhases
        {
            get { return m_ExportScreenOnlyPhases; }
            set { m_ExportScreenOnlyPhases = value; }
        }

        /// <summary>
        /// Starts at 0.18 and is stored without checks.
        /// </summary>
        private double m_LineThickness = 0.18;
        [DefaultValue(0.18)]
        public double LineThickness
        {
            get { return m_LineThickness; }
            set { m_LineThickness = value; }
        }

        /// <summary>
        /// FromView and Colour are the sole members of their enums, so these defaults are the only
        /// named values.
        /// </summary>
        private PenColours m_PenColours = PenColours.FromView;
        [DefaultValue(PenColours.FromView)]
        public PenColours PenColours
        {
            get { return m_PenColours; }
            set { m_PenColours = value; }
        }

        private OutputColours m_OutputColours = OutputColours.Colour;
        [DefaultValue(OutputColours.Colour)]
        public OutputColours OutputColours
        {
            get { return m_OutputColours; }
            set { m_OutputColours = value; }
        }

        #endregion

        #region Protected properties

        /// <summary>
        /// Returns a new empty array on each read, so nothing beyond the declared property types is
        /// passed on.
        /// </summary>
        protected static Type[] ExtraTypesStatic
        {
            get { return new Type[0]; }
        }

        /// <summary>
        /// Overrides the base member with the static list, so both routes give the same empty
        /// array.
        /// </summary>
        protected override Type[] ExtraTypes
        {
            get { return ExtraTypesStatic; }
        }

        #endregion
    }

    /// <summary>
    /// Where pen colours come from.
    /// </summary>
    public enum PenColours
    {
        FromView
    }

    /// <summary>
    /// How colours are written.
    /// </summary>
    public enum OutputColours
    {
        Colour
    }
}
