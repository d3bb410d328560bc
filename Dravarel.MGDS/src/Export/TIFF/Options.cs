/*
 * Holds TIFF export settings, which add nothing to PublishBase.Options; Create reads them from XML
 * with that base's extra types.
 */
using System.Xml.Serialization;
using Dravarel.MGDS.ImportExport;

namespace Dravarel.MGDS.Export.TIFF
{
	[XmlType(TypeName = "TIFF.Options")]
	public class Options : PublishBase.Options
	{
        public static Options Create(string xml)
        {
            return CreateImp<Options>(xml, PublishBase.Options.ExtraTypesStatic);
        }
	}
}
