/*
 * Extends the shared contact mapping with a customer's credit limit and price list id, and
 * supplies customer-specific error-report text.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System;
using System.Text;
using System.Xml.Serialization;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    [XmlRoot("CustomerContact")]
    public class CustomerContact : Contact
    {
        [XmlAttribute]
        public decimal CreditLimit { get; set; }

        [XmlAttribute]
        public int PriceListId { get; set; }

        public override void MapRecord(IRecord record)
        {
            // The base mapping runs first. A record that is an S50Contact but not an S50Customer
            // therefore still gets its shared fields, while CreditLimit and PriceListId keep their
            // values.
            base.MapRecord(record);
            var customer = record as S50Customer;
            if (customer == null)
                return;
            this.CreditLimit = customer.CreditLimit;
            this.PriceListId = customer.PriceListId;
        }
        #region Recoverable Error Reporting
        /// <summary>
        /// Overloaded method to provide identifiable information for error reporting
        /// </summary>
        /// <returns></returns>
        public override string GetIdentifiableInfo()
        {
            return String.Format(ResourceUtil.GetString("ErrorReport_IDInfo_Customer"), BusinessName);

        }
        #endregion
    }
}
