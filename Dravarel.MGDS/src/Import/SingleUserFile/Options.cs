/*
 * Abstract base for single-file imports such as MAN and XML, holding fallback paths for reference
 * and raster files and the choice made when a mnemonic clashes. Both paths start null, so Xml()
 * leaves them out, and WhenMnemonicClash starts at its enum default; the subclasses' Create
 * methods use the empty ExtraTypesStatic list.
 */
using System;
using System.Xml.Serialization;
using Dravarel.MGDS.ImportExport;

namespace Dravarel.MGDS.Import.SingleUserFile
{
	[XmlType(TypeName = "SingleUserFile.Options")]
	public abstract class Options : ImportExport.Options
	{
		public string ReferenceFileFallbackPath
		{
			get { return m_ReferenceFileFallbackPath; }
			set { m_ReferenceFileFallbackPath = value; }
		}

		public string RasterFileFallbackPath
		{
			get { return m_RasterFileFallbackPath; }
			set { m_RasterFileFallbackPath = value; }
		}

		public WhenMnemonicClash WhenMnemonicClash
		{
			get { return m_WhenMnemonicClash; }
			set { m_WhenMnemonicClash = value; }
		}

		protected static Type[] ExtraTypesStatic
		{
			get { return new Type[] { }; }
		}

		protected override Type[] ExtraTypes
		{
			get { return ExtraTypesStatic; }
		}
		
		private string m_ReferenceFileFallbackPath;
		private string m_RasterFileFallbackPath;
		private WhenMnemonicClash m_WhenMnemonicClash;
	}

	/// <summary>
	/// What is done when a mnemonic clashes; left unset, the enum's default.
	/// </summary>
	public enum WhenMnemonicClash
	{
		Default
	}
}
