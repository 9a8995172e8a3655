/*
 * Holds one tax authority row: its names, revision ids, tax id, the taxable, exemption and
 * tracking flags, and the linked sales and purchase tax accounts. MappedTaxType has no Field
 * attribute, so it names no column and stays null until it is assigned. GetDefaultQuery returns
 * the tax-authority SQL with no filter.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.UK.ZALVADOR.S50.Migration.Common.Entity;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;
using Sage.UK.ZALVADOR.S50.Migration.Common.Exceptions;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;


namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50TaxAuth : IRecord
    {
        [Field("lId")]
        public int Id { get; set; }

        [Field("sName")]
        public string Name { get; set; }

        [Field("sNameF")]
        public string NameF { get; set; }

        /// <summary>
        /// Both lFirstRev and lLastRev are read here. S50TaxProfile maps the same lLastRev column
        /// as its CurrentRevision.
        /// </summary>
        [Field("lFirstRev")]
        public int FirstRev { get; set; }

        [Field("lLastRev")]
        public int LastRev { get; set; }

        [Field("sTaxId")]
        public string TaxId { get; set; }

        [Field("bTaxable")]
        public bool Taxable { get; set; }

        [Field("bPTxExmpt")]
        public bool ExemptFromTax { get; set; }

        [Field("bPTxTrack")]
        public bool TrackTaxPaid { get; set; }

        [Field("lAcSalTax")]
        public int AccountTrackSale { get; set; }

        [Field("lAcPurTax")]
        public int AccountTrackPurchase { get; set; }

       public string MappedTaxType { get; set; }
 
       public Query GetDefaultQuery()
       {
           return new Query
           {
               SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_TAX_AUTH")
           };  
       }
    }
}
