using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System.Xml.Serialization;
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    /// <summary>
    /// Sales credit note class
    /// </summary>
    [XmlRoot("SalesCreditNote")]
    public class SalesCreditNote:InvoiceBase
    {
        #region Recoverable Error Reporting
        /// <summary>
        /// Overloaded method to provide identifiable information for error reporting
        /// </summary>
        /// <returns></returns>
        public override string GetIdentifiableInfo()
        {
            // The placeholders are the journal date, the contact name and the invoice number, in
            // that order.
            return string.Format(ResourceUtil.GetString("ErrorReport_IDInfo_SalesCN"), 
                this.JournalDate.ToShortDateString(), this.VendorCustomerName, this.InvoiceNo);
        }
        #endregion
    }

    /// <summary>
    /// Purchase credit note class
    /// </summary>
    [XmlRoot("PurchaseCreditNote")]
    public class PurchaseCreditNote : InvoiceBase
    {
        #region Recoverable Error Reporting
        /// <summary>
        /// Overloaded method to provide identifiable information for error reporting
        /// </summary>
        /// <returns></returns>
        public override string GetIdentifiableInfo()
        {
            // Same argument order as the sales credit note, under the purchase resource key.
            return string.Format(ResourceUtil.GetString("ErrorReport_IDInfo_PurchaseCN"),
                this.JournalDate.ToShortDateString(), this.VendorCustomerName, this.InvoiceNo);
        }
        #endregion
    }
}
