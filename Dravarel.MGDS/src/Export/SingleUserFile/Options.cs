/*
 * Abstract base for single-file exports such as MAN and XML, with separate photo options for
 * internal and external photos. InternalPhotos starts as Copied, while ExternalPhotos starts at
 * Default, the first enum member; ExtraTypesStatic gives the subclasses' Create methods an empty
 * extra-type list.
 */
using System;
using System.Xml.Serialization;
using Dravarel.MGDS.ImportExport;

namespace Dravarel.MGDS.Export.SingleUserFile
{
	[XmlType(TypeName = "SingleUserFile.Options")]
	public abstract class Options : ImportExport.Options
	{

		public PhotoOptions InternalPhotos
		{
			get { return m_InternalPhotos; }
			set { m_InternalPhotos = value; }
		}

		public PhotoOptions ExternalPhotos
		{
			get { return m_ExternalPhotos; }
			set { m_ExternalPhotos = value; }
		}
		
		protected static Type[] ExtraTypesStatic
		{
			get { return new Type[] { }; }
		}

		protected override Type[] ExtraTypes
		{
			get { return ExtraTypesStatic; }
		}
		
		private PhotoOptions m_InternalPhotos = PhotoOptions.Copied;
		private PhotoOptions m_ExternalPhotos;
	}

	/// <summary>
	/// How photos are written.
	/// </summary>
	public enum PhotoOptions
	{
		Default,
		Copied
	}
}
