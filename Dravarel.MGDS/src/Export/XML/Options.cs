/*
 * Holds XML export settings: the export SingleUserFile photo options plus an Encoding left at its
 * enum default. Create deserializes with that base's empty extra-type list.
 */
using System.Xml.Serialization;
using Dravarel.MGDS.ImportExport;

namespace Dravarel.MGDS.Export.XML
{
	[XmlType(TypeName = "XML.Options")]
	public class Options : Dravarel.MGDS.Export.SingleUserFile.Options
	{
        public static Options Create(string xml)
        {
            return CreateImp<Options>(xml, Dravarel.MGDS.Export.SingleUserFile.Options.ExtraTypesStatic);
        }

		public Encoding Encoding
		{
			get { return m_Encoding; }
			set { m_Encoding = value; }
		}

		private Encoding m_Encoding;
	}

	/// <summary>
	/// The XML text encoding; left unset, the enum's default.
	/// </summary>
	public enum Encoding
	{
		Default
	}
}
