using System;
using System.Xml.Serialization;
using Dravarel.MGDS.ImportExport;
using System.ComponentModel;

namespace Dravarel.MGDS.Export.glTF
{
	[XmlType(TypeName = "glTF.Options")]
	[Description("GL Transmission Format export options")]
	[DefaultPropertyAttribute("SmoothShading")]
	public class Options : ImportExport.Options
	{
		/// <summary>
		/// Setting SmoothShading to match its DefaultValue(true) means Xml() leaves a true value
		/// out, and it comes back true when Create reads XML without it.
		/// </summary>
		public Options()
		{
			SmoothShading = true;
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

		[Category("Behavior"),
		DefaultValue(true),
		Description("Whether to include smooth-edge information")]
		public bool SmoothShading { get; set; }

		[Category("Behavior"),
		Description("Copyright message to include in the glTF data")]
		public string Copyright { get; set; }
	}
}
