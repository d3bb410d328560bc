/*
 * Holds one warning as a type string, a message string and a list of parameter strings; Params
 * starts empty and both strings start null.
 */
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Dravarel.MGDS.ImportExport
{
	public class Warning
	{
		public string WarningType
		{
			get { return m_WarningType; }
			set { m_WarningType = value; }
		}

		public string WarningMessage
		{
			get { return m_WarningMessage; }
			set { m_WarningMessage = value; }
		}

		public List<string> Params
		{
			get { return m_Params; }
			set { m_Params = value; }
		}

		List<string> m_Params = new List<string>();
		private string m_WarningType;
		private string m_WarningMessage;
	}
}
