/*
 * Extends the PublishBase paper size with a print alignment that starts as CentreCentre;
 * ExpandableObjectConverter lets a property grid expand it into its sub-properties.
 */
using System.ComponentModel;
using Dravarel.MGDS.Export.PublishBase;

namespace Dravarel.MGDS.Export.Print
{
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class TwoDThreeDPaperSizeEx : TwoDThreeDPaperSize
	{
		public PrintAlignment PrintAlignment
		{
			get { return m_PrintAlignment; }
			set { m_PrintAlignment = value; }
		}

		PrintAlignment m_PrintAlignment = PrintAlignment.CentreCentre;
	}

	/// <summary>
	/// Where the drawing sits on the paper.
	/// </summary>
	public enum PrintAlignment
	{
		CentreCentre
	}
}
