/*
 * Holds PDF export settings on top of PublishEx.Options: output version, layer creation,
 * compression, and encryption with two passwords and three permission settings. Each value lives
 * in a private field whose initialiser sets the default, and Create deserializes from XML with
 * PublishBase's extra types.
 */
using System.Xml.Serialization;
using Dravarel.MGDS.Export.PublishEx;

namespace Dravarel.MGDS.Export.PDF
{
	[XmlType(TypeName = "PDF.Options")]
	public class Options : PublishEx.Options
	{
		public Format Format
		{
			get { return m_Format; }
			set { m_Format = value; }
		}

		public LayerCreation LayerCreation
		{
			get { return m_LayerCreation; }
			set { m_LayerCreation = value; }
		}

		public bool Compressed
		{
			get { return m_Compressed; }
			set { m_Compressed = value; }
		}

		public bool Encrypt
		{
			get { return m_Encrypt; }
			set { m_Encrypt = value; }
		}

		/// <summary>
		/// Null by default, so Xml() writes no element for it; once set, the serializer writes it
		/// as element text like any other string property.
		/// </summary>
		public string UserPassword
		{
			get { return m_UserPassword; }
			set { m_UserPassword = value; }
		}

		public string OwnerPassword
		{
			get { return m_OwnerPassword; }
			set { m_OwnerPassword = value; }
		}

		public PrintSecurity PrintSecurity
		{
			get { return m_PrintSecurity; }
			set { m_PrintSecurity = value; }
		}

		public ChangeSecurity ChangeSecurity
		{
			get { return m_ChangeSecurity; }
			set { m_ChangeSecurity = value; }
		}

		public ContentSecurity ContentSecurity
		{
			get { return m_ContentSecurity; }
			set { m_ContentSecurity = value; }
		}

		/// <summary>
		/// The serializer builds the object through the constructor before reading, so any property
		/// missing from the XML keeps these initial values.
		/// </summary>
		private Format m_Format = Format.PDF_1_6;
		private LayerCreation m_LayerCreation = LayerCreation.All;
		private bool m_Compressed = true;
		private bool m_Encrypt;
		private string m_UserPassword = null;
		private string m_OwnerPassword = null;
		private PrintSecurity m_PrintSecurity = PrintSecurity.Normal;
		private ChangeSecurity m_ChangeSecurity = ChangeSecurity.Any;
		private ContentSecurity m_ContentSecurity = ContentSecurity.Any;
        public Options()
        {
        }

		public static Options Create(string xml)
        {
            return CreateImp<Options>(xml, PublishBase.Options.ExtraTypesStatic);
        }
	}

	/// <summary>
	/// The PDF version written.
	/// </summary>
	public enum Format
	{
		PDF_1_6
	}

	/// <summary>
	/// Which PDF layers are made.
	/// </summary>
	public enum LayerCreation
	{
		All
	}

	/// <summary>
	/// What printing the document allows.
	/// </summary>
	public enum PrintSecurity
	{
		Normal
	}

	/// <summary>
	/// What changes the document allows.
	/// </summary>
	public enum ChangeSecurity
	{
		Any
	}

	/// <summary>
	/// What copying of content the document allows.
	/// </summary>
	public enum ContentSecurity
	{
		Any
	}
}
