/*
 * Abstract layer under the DWF and PDF options, adding a DownsampleImages flag, false by default,
 * on top of Publish.Options.
 */
using System.Xml.Serialization;
using Dravarel.MGDS.Export.Publish;

namespace Dravarel.MGDS.Export.PublishEx
{
	[XmlType(TypeName = "PublishEx.Options")]
	public abstract class Options : Publish.Options
	{
		private bool m_DownsampleImages;

		public bool DownsampleImages
		{
			get { return m_DownsampleImages; }
			set { m_DownsampleImages = value; }
		}
        protected Options()
        {
        }
	}
}
