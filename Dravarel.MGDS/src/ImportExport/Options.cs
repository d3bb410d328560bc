/*
 * Base of the options classes, turning settings to and from XML with XmlSerializer. CreateImp
 * builds a serializer for the requested type plus the given extra types; Xml() builds one for the
 * runtime type plus the subclass's ExtraTypes and writes indented XML without a declaration. Both
 * lists must name the same derived types for Xml() output to read back through Create.
 */
using System;
using System.Text;
using System.Xml;
using System.Xml.Serialization;

namespace Dravarel.MGDS.ImportExport
{
	public abstract class Options
	{
        protected static T CreateImp<T>(string xml, Type[] extraTypes)
        {
            XmlSerializer serializer = new XmlSerializer(typeof(T), extraTypes);

            return (T)serializer.Deserialize(new System.IO.StringReader(xml));
        }
		
		protected abstract Type[] ExtraTypes { get; }

		public string Xml()
		{
			XmlSerializer serializer = new XmlSerializer(this.GetType(), ExtraTypes);

			StringBuilder sb = new StringBuilder();

			XmlWriterSettings settings = new XmlWriterSettings();
			settings.OmitXmlDeclaration = true;
			settings.Indent = true;

			using (XmlWriter writer = XmlWriter.Create(sb, settings))
			{
				serializer.Serialize(writer, this);
				return sb.ToString();
			}
		}
	}
}
