/*
 * Maps an S50TaxAuth record onto a TaxAuthority XML element. It converts the id, the purchase and
 * sales tracking accounts and the first and last revision values to strings with ToString, and
 * copies the name, government tax id and flags as they are.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using System;
using System.Xml.Serialization;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    [XmlRoot("TaxAuthority")]
    public class TaxAuthority : S50XMLBase
    {
        [XmlAttribute]
        public String Id { get; set; }

        [XmlAttribute]
        public String TaxAuthorityName { get; set; }

        [XmlAttribute]
        public String TaxType { get; set; }

        [XmlAttribute]
        public String GovtTaxID { get; set; }

        [XmlAttribute]
        public bool ExemptFromTax { get; set; }

        [XmlAttribute]
        public bool Taxable { get; set; }

        [XmlAttribute]
        public String AccountTrackTaxOnPurchases { get; set; }

        [XmlAttribute]
        public String AccountTrackTaxOnSales { get; set; }

        [XmlAttribute]
        public String FirstRevision { get; set; }

        [XmlAttribute]
        public String LastRevision { get; set; }

        /// <summary>
        /// A record that is not an S50TaxAuth is ignored. TaxType is taken from the record's
        /// MappedTaxType, so any translation of the tax type happens in the record, not here.
        /// </summary>
        public override void MapRecord(IRecord record)
        {
            S50TaxAuth tax = record as S50TaxAuth;
            if (tax == null)
                return;
            this.Id = tax.Id.ToString();
            this.TaxAuthorityName = tax.Name;
            this.TaxType = tax.MappedTaxType;
            this.GovtTaxID = tax.TaxId;
            this.ExemptFromTax = tax.ExemptFromTax;
            this.Taxable = tax.Taxable;
            this.AccountTrackTaxOnPurchases = tax.AccountTrackPurchase.ToString();
            this.AccountTrackTaxOnSales = tax.AccountTrackSale.ToString();
            this.FirstRevision = tax.FirstRev.ToString();
            this.LastRevision = tax.LastRev.ToString();

        }

    }
}
