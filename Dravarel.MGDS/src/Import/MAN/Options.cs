/*
 * Holds MAN import settings, inheriting the import SingleUserFile options; Create deserializes
 * them with that base's empty extra-type list.
 */
using System.Xml.Serialization;
using Dravarel.MGDS.ImportExport;

namespace Dravarel.MGDS.Import.MAN
{
	[XmlType(TypeName = "MAN.Options")]
	public class Options : Dravarel.MGDS.Import.SingleUserFile.Options
	{
        public static Options Create(string xml)
        {
            return CreateImp<Options>(xml, Dravarel.MGDS.Import.SingleUserFile.Options.ExtraTypesStatic);
        }
	}
}
