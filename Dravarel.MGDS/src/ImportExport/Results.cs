/*
 * Holds lists of File and Warning entries and reuses the Options XML round trip; both lists start
 * empty, and Create reads them with no extra types.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Dravarel.MGDS.ImportExport
{
	public class Results : Options
	{
        public static Results Create(string xml)
        {
            return CreateImp<Results>(xml, ExtraTypesStatic);
        }

        public List<File> Files
		{
			get { return m_Files; }
			set { m_Files = value; }
		}

		public List<Warning> Warnings
		{
			get { return m_Warnings; }
			set { m_Warnings = value; }
		}

		protected static Type[] ExtraTypesStatic
		{
			get { return new Type[] { }; }
		}

		protected override Type[] ExtraTypes
		{
			get { return ExtraTypesStatic; }
		}
		
		List<File> m_Files = new List<File>();
		List<Warning> m_Warnings = new List<Warning>();
	}
}
