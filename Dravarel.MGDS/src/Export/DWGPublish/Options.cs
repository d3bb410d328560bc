/*
 * Holds DWG publish settings, adding only the written release to the inherited publish options;
 * Create turns an XML string into an instance through the inherited CreateImp, passing
 * PublishBase's extra serializer types.
 */
using System.Xml.Serialization;
using Dravarel.MGDS.Export.Publish;

namespace Dravarel.MGDS.Export.DWGPublish
{
	/// <summary>
	/// The qualified XML name keeps this type apart from the other classes named Options.
	/// </summary>
	[XmlType(TypeName = "DWGPublish.Options")]
	public class Options : Publish.Options
	{
		public Format Format
		{
			get { return m_Format; }
			set { m_Format = value; }
		}

		/// <summary>
		/// Defaults to Release_2004.
		/// </summary>
		private Format m_Format = Format.Release_2004;

        public Options()
        {
        }

		public static Options Create(string xml)
        {
            return CreateImp<Options>(xml, Dravarel.MGDS.Export.PublishBase.Options.ExtraTypesStatic);
        }
	}

	/// <summary>
	/// The DWG release written.
	/// </summary>
	public enum Format
	{
		Release_2004
	}
}
