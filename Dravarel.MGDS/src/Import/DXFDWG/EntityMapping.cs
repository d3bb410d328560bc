/*
 * Abstract entity-mapping base and its file form, EntityMappingFile, which only stores a filename;
 * the DXFDWG options list the latter as an extra XML type.
 */
using System.ComponentModel;
using System.Xml.Serialization;

namespace Dravarel.MGDS.Import.DXFDWG
{
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public abstract class EntityMapping
	{
		protected EntityMapping()
		{
		}
	}

		public class EntityMappingFile : EntityMapping
		{
			public string Filename
			{
				get { return m_Filename; }
				set { m_Filename = value; }
			}

			private string m_Filename;
		}
}
