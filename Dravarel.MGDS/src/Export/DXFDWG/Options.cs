/*
 * Holds the settings shared by DXF and DWG export. The abstract Options class adds value
 * properties whose defaults come from field initializers, plus six slots whose types are abstract
 * bases. Each base is paired with concrete subclasses defined at the top of this file; most carry
 * a file name, and EntityMappingExplode carries a wildcard string. The DWG and DXF Options classes
 * derive from this one, and their Create methods pass ExtraTypesStatic to CreateImp together with
 * the XML text. Every setter stores its value unchanged, without checks.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Xml.Serialization;

namespace Dravarel.MGDS.Export.DXFDWG
{
    #region StyleMapping subclasses

    /// <summary>
    /// ExpandableObjectConverter lets a property grid expand a StyleMapping value into the members
    /// of its concrete subclass; the same attribute sits on each abstract base in this file.
    /// </summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public abstract class StyleMapping
    {
        /// <summary>
        /// Protected, so only subclasses can be created; StyleMappingFile is the one listed in
        /// ExtraTypesStatic.
        /// </summary>
        protected StyleMapping()
        {
        }
    }

    public class StyleMappingFile : StyleMapping
    {
        /// <summary>
        /// Null until set; nothing here checks that the path exists or is non-empty.
        /// </summary>
        private string m_Filename;
        public string Filename
        {
            get { return m_Filename; }
            set { m_Filename = value; }
        }
    }

    #endregion

    #region EntityMapping subclasses

    [TypeConverter(typeof(ExpandableObjectConverter))]
    public abstract class EntityMapping
    {
        protected EntityMapping()
        {
        }
    }

    public class EntityMappingFile : EntityMapping
    {
        private string m_Filename;
        public string Filename
        {
            get { return m_Filename; }
            set { m_Filename = value; }
        }
    }

    /// <summary>
    /// The second EntityMapping subclass, so an EntityMapping property holds either this,
    /// EntityMappingFile, or null.
    /// </summary>
    public class EntityMappingExplode : EntityMapping
    {
        /// <summary>
        /// Each new instance starts with "**"; a set value replaces it as given, including null or
        /// empty.
        /// </summary>
        private string m_ExplodeOCDWild = "**";
        public string ExplodeOCDWild
        {
            get { return m_ExplodeOCDWild; }
            set { m_ExplodeOCDWild = value; }
        }
    }

    #endregion

    #region HeaderVariables subclasses

    [TypeConverter(typeof(ExpandableObjectConverter))]
    public abstract class HeaderVariables
    {
        protected HeaderVariables()
        {
        }
    }

    public class HeaderVariablesFile : HeaderVariables
    {
        private string m_Filename;
        public string Filename
        {
            get { return m_Filename; }
            set { m_Filename = value; }
        }
    }

    #endregion

    #region Linetypes subclasses

    [TypeConverter(typeof(ExpandableObjectConverter))]
    public abstract class Linetypes
    {
        protected Linetypes()
        {
        }
    }

    public class LinetypesFile : Linetypes
    {
        private string m_Filename;
        public string Filename
        {
            get { return m_Filename; }
            set { m_Filename = value; }
        }
    }

    #endregion

    #region Chartypes subclasses

    [TypeConverter(typeof(ExpandableObjectConverter))]
    public abstract class Chartypes
    {
        protected Chartypes()
        {
        }
    }

    public class ChartypesFile : Chartypes
    {
        private string m_Filename;
        public string Filename
        {
            get { return m_Filename; }
            set { m_Filename = value; }
        }
    }

    #endregion

    #region HatchDefinitions subclasses

    [TypeConverter(typeof(ExpandableObjectConverter))]
    public abstract class HatchDefinitions
    {
        protected HatchDefinitions()
        {
        }
    }

    public class HatchDefinitionsFile : HatchDefinitions
    {
        private string m_Filename;
        public string Filename
        {
            get { return m_Filename; }
            set { m_Filename = value; }
        }
    }

    #endregion

    /// <summary>
    /// The "DXFDWG." prefix gives this class an XML type name distinct from the other classes also
    /// named Options, such as PublishBase.Options.
    /// </summary>
    [XmlType(TypeName = "DXFDWG.Options")]
    public abstract class Options : ImportExport.Options
    {
        #region Constructors

        /// <summary>
        /// Only subclasses construct this, and the field initializers below run before the subclass
        /// constructor body, so DWG and DXF options start from the same defaults.
        /// </summary>
        protected Options()
            : base()
        {
        }

        #endregion

        #region Public properties

        /// <summary>
        /// Release_2004 is the only Format member, so this default is also the only named value.
        /// </summary>
        private Format m_Format = Format.Release_2004;
        public Format Format
        {
            get { return m_Format; }
            set { m_Format = value; }
        }

        private bool m_ForcePhotosToXrefs;
        public bool ForcePhotosToXrefs
        {
            get { return m_ForcePhotosToXrefs; }
            set { m_ForcePhotosToXrefs = value; }
        }

        private bool m_BindXrefs;
        public bool BindXrefs
        {
            get { return m_BindXrefs; }
            set { m_BindXrefs = value; }
        }

        private bool m_UseRGB;
        public bool UseRGB
        {
            get { return m_UseRGB; }
            set { m_UseRGB = value; }
        }

        /// <summary>
        /// Both phase flags start true here, whereas PublishBase.Options starts
        /// ExportScreenOnlyPhases at false, so the same property name has opposite defaults in the
        /// two option families.
        /// </summary>
        private bool m_ExportInvisiblePhases = true;
        public bool ExportInvisiblePhases
        {
            get { return m_ExportInvisiblePhases; }
            set { m_ExportInvisiblePhases = value; }
        }

        private bool m_ExportScreenOnlyPhases = true;
        public bool ExportScreenOnlyPhases
        {
            get { return m_ExportScreenOnlyPhases; }
            set { m_ExportScreenOnlyPhases = value; }
        }

        private bool m_WriteDimensions = true;
        public bool WriteDimensions
        {
            get { return m_WriteDimensions; }
            set { m_WriteDimensions = value; }
        }

        /// <summary>
        /// This and the five mapping or table properties below start null. Each one holds an
        /// instance of its abstract base, which means one of the concrete subclasses at the top of
        /// this file.
        /// </summary>
        private StyleMapping m_StyleMapping;
        public StyleMapping StyleMapping
        {
            get { return m_StyleMapping; }
            set { m_StyleMapping = value; }
        }

        private EntityMapping m_EntityMapping;
        public EntityMapping EntityMapping
        {
            get { return m_EntityMapping; }
            set { m_EntityMapping = value; }
        }

        private HeaderVariables m_HeaderVariables;
        public HeaderVariables HeaderVariables
        {
            get { return m_HeaderVariables; }
            set { m_HeaderVariables = value; }
        }

        private Linetypes m_Linetypes;
        public Linetypes Linetypes
        {
            get { return m_Linetypes; }
            set { m_Linetypes = value; }
        }

        private Chartypes m_Chartypes;
        public Chartypes Chartypes
        {
            get { return m_Chartypes; }
            set { m_Chartypes = value; }
        }

        private HatchDefinitions m_HatchDefinitions;
        public HatchDefinitions HatchDefinitions
        {
            get { return m_HatchDefinitions; }
            set { m_HatchDefinitions = value; }
        }

        /// <summary>
        /// Null by default, so no layer name is assumed.
        /// </summary>
        private string m_ViewportLayer;
        public string ViewportLayer
        {
            get { return m_ViewportLayer; }
            set { m_ViewportLayer = value; }
        }
        
        /// <summary>
        /// Like Format, the defaults of WhenXrefFileExists, WhichView, PaperSpaceUnits,
        /// InsertionUnits and RasterPaths are each the sole member of their enum.
        /// </summary>
        private WhenXrefFileExists m_WhenXrefFileExists = WhenXrefFileExists.Use;
        public WhenXrefFileExists WhenXrefFileExists
        {
            get { return m_WhenXrefFileExists; }
            set { m_WhenXrefFileExists = value; }
        }

        private WhichView m_WhichView = WhichView.Current;
        public WhichView WhichView
        {
            get { return m_WhichView; }
            set { m_WhichView = value; }
        }

        private PaperSpaceUnits m_PaperSpaceUnits = PaperSpaceUnits.ModelSpace;
        public PaperSpaceUnits PaperSpaceUnits
        {
            get { return m_PaperSpaceUnits; }
            set { m_PaperSpaceUnits = value; }
        }

        private InsertionUnits m_InsertionUnits = InsertionUnits.Millimetres;
        public InsertionUnits InsertionUnits
        {
            get { return m_InsertionUnits; }
            set { m_InsertionUnits = value; }
        }

        private RasterPaths m_RasterPaths = RasterPaths.Absolute;
        public RasterPaths RasterPaths
        {
            get { return m_RasterPaths; }
            set { m_RasterPaths = value; }
        }

        /// <summary>
        /// Starts at 1.0 and is stored as given, so zero or negative values are not rejected.
        /// </summary>
        private double m_ModelSpaceScale = 1.0;
        public double ModelSpaceScale
        {
            get { return m_ModelSpaceScale; }
            set { m_ModelSpaceScale = value; }
        }

        private string m_Codepage;
        public string Codepage
        {
            get { return m_Codepage; }
            set { m_Codepage = value; }
        }

        private string m_FontFolder;
        public string FontFolder
        {
            get { return m_FontFolder; }
            set { m_FontFolder = value; }
        }

        private string m_DefBigFont;
        public string DefBigFont
        {
            get { return m_DefBigFont; }
            set { m_DefBigFont = value; }
        }

        private string m_DefNormalFont;
        public string DefNormalFont
        {
            get { return m_DefNormalFont; }
            set { m_DefNormalFont = value; }
        }

        /// <summary>
        /// Undershoot starts at 1.0 and overshoot at 2.0, next to WriteDimensions, which defaults
        /// to true.
        /// </summary>
        private double m_DimUnderShoot = 1.0;
        public double DimUnderShoot
        {
            get { return m_DimUnderShoot; }
            set { m_DimUnderShoot = value; }
        }

        private double m_DimOverShoot = 2.0;
        public double DimOverShoot
        {
            get { return m_DimOverShoot; }
            set { m_DimOverShoot = value; }
        }
        
        private bool m_UseWindowScaleAndUnits = true;
        public bool UseWindowScaleAndUnits
        {
            get { return m_UseWindowScaleAndUnits; }
            set { m_UseWindowScaleAndUnits = value; }
        }

        /// <summary>
        /// Starts at 32; any int, including zero or negative, is accepted unchanged.
        /// </summary>
        private int m_NumFacet = 32;
        public int NumFacet
        {
            get { return m_NumFacet; }
            set { m_NumFacet = value; }
        }

        #endregion

        #region Protected properties

        /// <summary>
        /// Static so the DWG and DXF Create methods can pass it to CreateImp before any instance
        /// exists. It names all seven concrete subclasses from the top of this file, so a new
        /// subclass would need adding here to be passed to CreateImp. A new array is built on each
        /// read, so a caller that alters it changes nothing else.
        /// </summary>
        protected static Type[] ExtraTypesStatic
        {
            get { return new Type[] { typeof(EntityMappingExplode), typeof(ChartypesFile), typeof(LinetypesFile), typeof(HeaderVariablesFile), typeof(EntityMappingFile), typeof(StyleMappingFile), typeof(HatchDefinitionsFile) }; }
        }

        /// <summary>
        /// Overrides the base member with the same static list, so the instance and static routes
        /// always give identical types.
        /// </summary>
        protected override Type[] ExtraTypes
        {
            get { return ExtraTypesStatic; }
        }

        #endregion
    }

    /// <summary>
    /// The DXF or DWG release written.
    /// </summary>
    public enum Format
    {
        /// <summary>
        /// Each enum in this file has a single member, which is also the default of its property.
        /// </summary>
        Release_2004
    }

    /// <summary>
    /// What is done when an external reference file exists.
    /// </summary>
    public enum WhenXrefFileExists
    {
        Use
    }

    /// <summary>
    /// The view exported.
    /// </summary>
    public enum WhichView
    {
        Current
    }

    /// <summary>
    /// The units of paper space.
    /// </summary>
    public enum PaperSpaceUnits
    {
        ModelSpace
    }

    /// <summary>
    /// The units of inserted blocks.
    /// </summary>
    public enum InsertionUnits
    {
        Millimetres
    }

    /// <summary>
    /// How raster file paths are written.
    /// </summary>
    public enum RasterPaths
    {
        Absolute
    }
}
