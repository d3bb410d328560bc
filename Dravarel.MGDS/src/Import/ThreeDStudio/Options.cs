/*
 * Holds ThreeDStudio import settings with no properties of their own; Create and Xml() both use
 * the empty extra-type list declared here.
 */
using System;
using System.Xml.Serialization;
using Dravarel.MGDS.ImportExport;

namespace Dravarel.MGDS.Import.ThreeDStudio
{
	[XmlType(TypeName = "ThreeDStudio.Options")]
	public class Options : ImportExport.Options
	{
        public static Options Create(string xml)
        {
            return CreateImp<Options>(xml, ExtraTypesStatic);
        }

		protected static Type[] ExtraTypesStatic
		{
			get { return new Type[] { }; }
		}

		protected override Type[] ExtraTypes
		{
			get { return ExtraTypesStatic; }
		}
	}
}
