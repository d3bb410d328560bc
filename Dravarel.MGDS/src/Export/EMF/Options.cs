/*
 * Holds EMF export settings on top of Publish.Options, with no fields of its own; Create
 * deserializes them from XML with PublishBase's extra types.
 */
using System.Xml.Serialization;
using Dravarel.MGDS.Export.Publish;

namespace Dravarel.MGDS.Export.EMF
{
	[XmlType(TypeName = "EMF.Options")]
	public class Options : Publish.Options
	{
        public Options()
        {
        }

		public static Options Create(string xml)
        {
            return CreateImp<Options>(xml, Dravarel.MGDS.Export.PublishBase.Options.ExtraTypesStatic);
        }
	}
}
