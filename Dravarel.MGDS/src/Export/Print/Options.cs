/*
 * Holds print settings directly on ImportExport.Options rather than the publish classes: paper
 * sizes for 2D/3D, perspective and layout output, line thicknesses, copies, rasterizing, cut
 * marks, collation, colour, scaling and orientation. Create and Xml() both use the empty
 * ExtraTypesStatic list declared here.
 */
using System;
using System.Xml.Serialization;
using C = System.ComponentModel;
using Dravarel.MGDS.ImportExport;
using Dravarel.MGDS.Export.PublishBase;

namespace Dravarel.MGDS.Export.Print
{
	[XmlType(TypeName = "Print.Options")]
	public class Options : ImportExport.Options
	{
        public static Options Create(string xml)
        {
            return CreateImp<Options>(xml, ExtraTypesStatic);
        }

		public TwoDThreeDPaperSizeEx TwoDThreeDPaperSize
		{
			get { return m_TwoDThreeDPaperSize; }
			set { m_TwoDThreeDPaperSize = value; }
		}

		public TwoDThreeDPaperSizeEx PerspectivePaperSize
		{
			get { return m_PerspectivePaperSize; }
			set { m_PerspectivePaperSize = value; }
		}

		public PrintLayoutPaperSize PrintLayoutPaperSize
		{
			get { return m_PrintLayoutPaperSize; }
			set { m_PrintLayoutPaperSize = value; }
		}

		public int LineThicknessColour
		{
			get { return m_LineThicknessColour; }
			set { m_LineThicknessColour = value; }
		}

		public int LineThicknessMonochrome
		{
			get { return m_LineThicknessMonochrome; }
			set { m_LineThicknessMonochrome = value; }
		}

		public int NumCopies
		{
			get { return m_NumCopies; }
			set { m_NumCopies = value; }
		}

		public bool Rasterize
		{
			get { return m_Rasterize; }
			set { m_Rasterize = value; }
		}

		public bool Cutmarks
		{
			get { return m_Cutmarks; }
			set { m_Cutmarks = value; }
		}

		public bool Collate
		{
			get { return m_Collate; }
			set { m_Collate = value; }
		}
		
		/// <summary>
		/// DefaultValue(1) matches the field initialiser, so Xml() leaves a resolution of 1 out of
		/// the XML and the initialiser restores it when Create reads XML without it; changing one
		/// without the other would make an omitted value read back differently.
		/// </summary>
		[C::DefaultValue(1)]
		public int RasterResolution
		{
			get { return m_RasterResolution; }
			set { m_RasterResolution = value; }
		}

		public ColourMode ColourMode
		{
			get { return m_ColourMode; }
			set { m_ColourMode = value; }
		}

		public ScalingMode ScalingMode
		{
			get { return m_ScalingMode; }
			set { m_ScalingMode = value; }
		}

		/// <summary>
		/// Nullable, and it starts null, while the other enum settings start at an enum value.
		/// </summary>
		public Orientation? Orientation
		{
			get { return m_Orientation; }
			set { m_Orientation = value; }
		}

		/// <summary>
		/// Returns a new empty array on each call, so the serializer gets no extra types and no
		/// caller can change the list another caller sees.
		/// </summary>
		protected static Type[] ExtraTypesStatic
		{
			get { return new Type[] { }; }
		}

		protected override Type[] ExtraTypes
		{
			get { return ExtraTypesStatic; }
		}

		private int m_LineThicknessColour;
		private int m_LineThicknessMonochrome;
		private bool m_Rasterize;
		private bool m_Cutmarks;
		/// <summary>
		/// Each paper-size object is created up front, so a new Options has no null paper size
		/// unless null is assigned.
		/// </summary>
		private TwoDThreeDPaperSizeEx m_TwoDThreeDPaperSize = new TwoDThreeDPaperSizeEx();
		private TwoDThreeDPaperSizeEx m_PerspectivePaperSize = new TwoDThreeDPaperSizeEx();
		private PrintLayoutPaperSize m_PrintLayoutPaperSize = new PrintLayoutPaperSize();
		private int m_NumCopies = 1;
		private bool m_Collate = true;
		private int m_RasterResolution = 1;
		private ColourMode m_ColourMode = ColourMode.FromView;
		private ScalingMode m_ScalingMode;
		private Orientation? m_Orientation;
	}

	/// <summary>
	/// How colours are printed.
	/// </summary>
	public enum ColourMode
	{
		FromView
	}

	/// <summary>
	/// How the drawing is scaled; left unset, the enum's default.
	/// </summary>
	public enum ScalingMode
	{
		Default
	}

	/// <summary>
	/// The paper orientation.
	/// </summary>
	public enum Orientation
	{
		Default
	}
}
