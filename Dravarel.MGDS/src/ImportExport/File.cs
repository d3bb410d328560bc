using System.Xml.Serialization;

namespace Dravarel.MGDS.ImportExport
{
	/// <summary>
	/// One file named in import or export results, with its type.
	/// </summary>
	public class File
	{
		public FileType FileType
		{
			get { return m_FileType; }
			set { m_FileType = value; }
		}

		public string Filename
		{
			get { return m_Filename; }
			set { m_Filename = value; }
		}

		private FileType m_FileType;

		private string m_Filename;
	}

	/// <summary>
	/// The type of a file named in the results; left unset, the enum's default.
	/// </summary>
	public enum FileType
	{
		Default
	}
}
