/*
 * Holds SVG export settings: Publish.Options plus a text encoding left at its enum default,
 * Default. Create deserializes from XML with PublishBase's extra types.
 */
using System.Xml.Serialization;
using Dravarel.MGDS.Export.Publish;

namespace Dravarel.MGDS.Export.SVG
{
	[XmlType(TypeName = "SVG.Options")]
	public class Options : Publish.Options
	{
		private Encoding m_Encoding;

        public Options()
        {
        }

		public Encoding Encoding
		{
			get { return m_Encoding; }
			set { m_Encoding = value; }
		}

		public static Options Create(string xml)
        {
            return CreateImp<Options>(xml, Dravarel.MGDS.Export.PublishBase.Options.ExtraTypesStatic);
        }
	}

	/// <summary>
	/// The SVG text encoding; left unset, the enum's default.
	/// </summary>
	public enum Encoding
	{
		Default
	}
}
