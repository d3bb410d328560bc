using System.Drawing.Design;
using System.Xml.Serialization;

namespace Dravarel.MGDS.Export.DWG
{
    [XmlType(TypeName = "DWG.Options")]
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
        /// This defaults to true, so a DWG is produced by way of binary DXF unless it is turned
        /// off.
        /// </summary>
        private bool m_ViaBinaryDXF = true;
        public bool ViaBinaryDXF
        {
            get { return m_ViaBinaryDXF; }
            set { m_ViaBinaryDXF = value; }
        }

        /// <summary>
        /// 'new' hides the base Create so that callers get this concrete type without naming a
        /// generic argument. ExtraTypesStatic resolves to the DXFDWG list, so the abstract mapping
        /// members deserialize.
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
