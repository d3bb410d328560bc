/*
 * Holds JPEG export settings: PublishBase.Options plus a Quality integer that starts at 100, which
 * Create deserializes from XML with PublishBase's extra types.
 */
using System.Xml.Serialization;
using Dravarel.MGDS.ImportExport;

namespace Dravarel.MGDS.Export.JPEG
{
	[XmlType(TypeName = "JPEG.Options")]
	public class Options : PublishBase.Options
	{
		public int Quality
		{
			get { return m_Quality; }
			set { m_Quality = value; }
		}

        public static Options Create(string xml)
        {
            return CreateImp<Options>(xml, PublishBase.Options.ExtraTypesStatic);
        }

		private int m_Quality = 100;
	}
}
