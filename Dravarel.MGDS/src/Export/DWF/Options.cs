/*
 * Holds DWF export settings that add nothing to PublishEx.Options; Create rebuilds an instance
 * from XML with PublishBase's extra-type list.
 */
using System.Xml.Serialization;
using Dravarel.MGDS.Export.PublishEx;

namespace Dravarel.MGDS.Export.DWF
{
	[XmlType(TypeName = "DWF.Options")]
	public class Options : PublishEx.Options
	{
        public Options()
        {
        }

		public static Options Create(string xml)
        {
            return CreateImp<Options>(xml, PublishBase.Options.ExtraTypesStatic);
        }
	}
}
