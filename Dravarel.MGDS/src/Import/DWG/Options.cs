/*
 * Holds DWG import settings, which add nothing to the shared DXFDWG options; Create deserializes
 * with their extra types, so mapping subclasses can be read.
 */
using System.Xml.Serialization;
using Dravarel.MGDS.Import.DXFDWG;
using Dravarel.MGDS.ImportExport;

namespace Dravarel.MGDS.Import.DWG
{
	[XmlType(TypeName = "DWG.Options")]
	public class Options : Dravarel.MGDS.Import.DXFDWG.Options
	{
        public static Options Create(string xml)
        {
            return CreateImp<Options>(xml, Dravarel.MGDS.Import.DXFDWG.Options.ExtraTypesStatic);
        }
	}
}
