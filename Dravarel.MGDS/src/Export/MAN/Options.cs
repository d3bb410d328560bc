/*
 * Holds MAN export settings, inheriting the photo options of the export SingleUserFile.Options;
 * Create deserializes them with that base's empty extra-type list.
 */
using System.Xml.Serialization;
using Dravarel.MGDS.ImportExport;

namespace Dravarel.MGDS.Export.MAN
{
	[XmlType(TypeName = "MAN.Options")]
	public class Options : Dravarel.MGDS.Export.SingleUserFile.Options
	{
        public static Options Create(string xml)
        {
            return CreateImp<Options>(xml, Dravarel.MGDS.Export.SingleUserFile.Options.ExtraTypesStatic);
        }
	}
}
