/*
 * Holds ThreeDStudio export settings directly on ImportExport.Options, with a single SmoothGroups
 * flag that starts true; Create and Xml() both use the empty extra-type list declared here.
 */
using System;
using System.Xml.Serialization;
using Dravarel.MGDS.ImportExport;

namespace Dravarel.MGDS.Export.ThreeDStudio
{
	[XmlType(TypeName = "ThreeDStudio.Options")]
	public class Options : ImportExport.Options
	{
		public bool SmoothGroups
		{
			get { return m_SmoothGroups; }
			set { m_SmoothGroups = value; }
		}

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

		private bool m_SmoothGroups = true;
	}
}
