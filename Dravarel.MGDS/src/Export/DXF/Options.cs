using System.Drawing.Design;
using System.Xml.Serialization;

namespace Dravarel.MGDS.Export.DXF
{
    [XmlType(TypeName = "DXF.Options")]
    public class Options : DXFDWG.Options
    {
        #region Constructors

        public Options()
            : base()
        {
        }

        #endregion

        #region Public methods

        /// <summary>
        /// This defaults to false, so DXF output is ASCII unless it is set.
        /// </summary>
        private bool m_BinaryDXF = false;
        public bool BinaryDXF
        {
            get { return m_BinaryDXF; }
            set { m_BinaryDXF = value; }
        }

        /// <summary>
        /// This hides the base Create for the same reason as in DWG. CreateImp&lt;Options&gt; binds
        /// to the DXF type, and the DXFDWG extra types are passed in.
        /// </summary>
        public static new Options Create(string xml)
        {
            // Required to avoid having to write generic type in calling code bodies (DIBApp is Visual Basic .Net, which struggles with the
            // generic CreateImp<Options> call because it doesn't know what Options is)

            return ImportExport.Options.CreateImp<Options>(xml, ExtraTypesStatic);
        }

        #endregion
    }
}
