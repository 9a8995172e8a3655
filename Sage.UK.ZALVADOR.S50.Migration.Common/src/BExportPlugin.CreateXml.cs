using System.Xml;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public abstract partial class BExportPlugin
    {
        /// <summary>
        /// Each export plugin builds its document in its own IExportPlugin.CreateXml.
        /// </summary>
        protected XmlDocument CreateXml(bool useYtdValues)
        {
            return ((IExportPlugin)this).CreateXml(useYtdValues);
        }
    }
}
