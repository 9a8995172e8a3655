/*
 * Adds vendor-specific error-report text to the shared contact mapping, which it inherits without
 * change. GetIdentifiableInfo formats the vendor resource message with the business name.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System;
using System.Text;
using System.Xml.Serialization;
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    [XmlRoot("VendorContact")]
    public class VendorContact : Contact
    {
        #region Recoverable Error Reporting
        /// <summary>
        /// Overloaded method to provide identifiable information for error reporting
        /// </summary>
        /// <returns></returns>
        public override string GetIdentifiableInfo()
        {
            return String.Format(ResourceUtil.GetString("ErrorReport_IDInfo_Vendor"), BusinessName);

        }
        #endregion
    }
}
