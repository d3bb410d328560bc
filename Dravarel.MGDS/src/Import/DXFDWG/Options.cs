/*
 * Abstract settings shared by DWG and DXF imports: flags, a facet count, units, an axes scale,
 * name and path strings, and style and entity mappings. The mapping properties are typed as
 * abstract classes, so XmlSerializer can read or write them only when their concrete types are
 * known; ExtraTypesStatic supplies those types to the DWG and DXF Create methods and to Xml().
 */
using System;
using System.Xml.Serialization;
using Dravarel.MGDS.ImportExport;

namespace Dravarel.MGDS.Import.DXFDWG
{
	[XmlType(TypeName = "DXFDWG.Options")]
	public abstract class Options : ImportExport.Options
	{
		public bool HandlesToAttributes
		{
			get { return m_HandlesToAttributes; }
			set { m_HandlesToAttributes = value; }
		}

		public bool CreateAssemblies
		{
			get { return m_CreateAssemblies; }
			set { m_CreateAssemblies = value; }
		}

		public bool IgnoreXrefs
		{
			get { return m_IgnoreXrefs; }
			set { m_IgnoreXrefs = value; }
		}

		public bool DimShowUnits
		{
			get { return m_DimShowUnits; }
			set { m_DimShowUnits = value; }
		}

		public bool DimIntelligentText
		{
			get { return m_DimIntelligentText; }
			set { m_DimIntelligentText = value; }
		}

		public bool UsePlotStyleFiles
		{
			get { return m_UsePlotStyleFiles; }
			set { m_UsePlotStyleFiles = value; }
		}

		public bool UsePhotoPhaseOverrides
		{
			get { return m_UsePhotoPhaseOverrides; }
			set { m_UsePhotoPhaseOverrides = value; }
		}

		public bool UsePhaseFading
		{
			get { return m_UsePhaseFading; }
			set { m_UsePhaseFading = value; }
		}

		public int NumFacet
		{
			get { return m_NumFacet; }
			set { m_NumFacet = value; }
		}

		public Units Units
		{
			get { return m_Units; }
			set { m_Units = value; }
		}

		public Units DimUnits
		{
			get { return m_DimUnits; }
			set { m_DimUnits = value; }
		}

		public double AxesScale
		{
			get { return m_AxesScale; }
			set { m_AxesScale = value; }
		}

		public string DimlstyleChain
		{
			get { return m_DimlstyleChain; }
			set { m_DimlstyleChain = value; }
		}

		public string XrefFallbackSearchPath
		{
			get { return m_XrefFallbackSearchPath; }
			set { m_XrefFallbackSearchPath = value; }
		}

		public string PhotoLayerSuffix
		{
			get { return m_PhotoLayerSuffix; }
			set { m_PhotoLayerSuffix = value; }
		}

		public string PlotStyleFileSearchPath
		{
			get { return m_PlotStyleFileSearchPath; }
			set { m_PlotStyleFileSearchPath = value; }
		}

		public StyleMapping StyleMapping
		{
			get { return m_StyleMapping; }
			set { m_StyleMapping = value; }
		}

		public EntityMapping EntityMapping
		{
			get { return m_EntityMapping; }
			set { m_EntityMapping = value; }
		}

		/// <summary>
		/// Builds a new array on each call. Dropping a mapping type from it would make serializing
		/// or deserializing options that hold that mapping fail, because the serializer would not
		/// expect that type.
		/// </summary>
		protected static Type[] ExtraTypesStatic
		{
			get { return new Type[]
				{
				    typeof(EntityMappingFile),
				    typeof(StyleMappingFile),
				}; }
		}

		protected override Type[] ExtraTypes
		{
			get { return ExtraTypesStatic; }
		}

		/// <summary>
		/// Fields without initialisers start false, null or at the enum default; the fields below
		/// start at set values, e.g. a new instance has NumFacet 32 and AxesScale 1.0.
		/// </summary>
		private bool m_HandlesToAttributes;
		private bool m_IgnoreXrefs;
		private bool m_DimShowUnits;
		private Units m_Units;
		private Units m_DimUnits;
		private string m_PhotoLayerSuffix;
		private string m_PlotStyleFileSearchPath;
		private StyleMapping m_StyleMapping;
		private EntityMapping m_EntityMapping;
		private bool m_CreateAssemblies = true;
		private bool m_DimIntelligentText = true;
		private bool m_UsePlotStyleFiles = true;
		private bool m_UsePhotoPhaseOverrides = true;
		private bool m_UsePhaseFading = true;
		private int m_NumFacet = 32;
		private double m_AxesScale = 1.0;
		private string m_DimlstyleChain = "DIM";
		/// <summary>
		/// A verbatim relative path of a dot and a backslash, kept when the XML carries no other
		/// value.
		/// </summary>
		private string m_XrefFallbackSearchPath = @".\";
	}

	/// <summary>
	/// The units of the file read; left unset, the enum's default.
	/// </summary>
	public enum Units
	{
		Default
	}
}
