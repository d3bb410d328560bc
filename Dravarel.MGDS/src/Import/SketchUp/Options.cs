/*
 * Holds SketchUp import settings: a raster file folder that starts null, CreateAssemblies starting
 * true, and a MultiMaterials auto-property starting false. Create and Xml() use the empty
 * extra-type list declared here.
 */
using System;
using System.Xml.Serialization;
using Dravarel.MGDS.ImportExport;

namespace Dravarel.MGDS.Import.SketchUp
{
	[XmlType(TypeName = "SketchUp.Options")]
	public class Options : ImportExport.Options
	{
        public static Options Create(string xml)
        {
            return CreateImp<Options>(xml, ExtraTypesStatic);
        }

		public string RasterFileFolder
		{
			get { return m_RasterFileFolder; }
			set { m_RasterFileFolder = value; }
		}

		public bool CreateAssemblies
		{
			get { return m_CreateAssemblies; }
			set { m_CreateAssemblies = value; }
		}

		public bool MultiMaterials { get; set; }

		protected static Type[] ExtraTypesStatic
		{
			get { return new Type[] { }; }
		}

		protected override Type[] ExtraTypes
		{
			get { return ExtraTypesStatic; }
		}

		private string m_RasterFileFolder;
		private bool m_CreateAssemblies = true;
	}
}
