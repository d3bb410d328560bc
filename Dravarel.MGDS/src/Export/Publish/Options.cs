/*
 * Abstract publish settings between PublishBase.Options and the EMF, SVG and PublishEx options,
 * adding a linestyle fidelity that starts as Appearance; the protected constructor lets only
 * subclasses create it.
 */
using System.Xml.Serialization;
using Dravarel.MGDS.Export.PublishBase;

namespace Dravarel.MGDS.Export.Publish
{
	[XmlType(TypeName = "Publish.Options")]
	public abstract class Options : PublishBase.Options
	{
		public LinestyleFidelity LinestyleFidelity
		{
			get { return m_LinestyleFidelity; }
			set { m_LinestyleFidelity = value; }
		}

		private LinestyleFidelity m_LinestyleFidelity = LinestyleFidelity.Appearance;

        protected Options()
        {
        }
	}

	/// <summary>
	/// How faithfully line styles are written.
	/// </summary>
	public enum LinestyleFidelity
	{
		Appearance
	}
}
