/*
 * Defines the contact record that customers and vendors share, and its customer form. S50Contact
 * is abstract: it holds the address, contact, terms, department, balance and user-defined fields
 * common to both, leaves GetDefaultQuery to each subclass, and returns an empty contact type by
 * default. S50Customer adds a last sale date, an internal flag, a credit limit and a price list,
 * names itself CUSTOMER, and builds its query from the customers SQL key with fiscal date filters
 * from Utility.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Entity;
using Sage.UK.ZALVADOR.S50.Migration.Common.Exceptions;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    /// <summary>
    /// Each subclass must supply GetDefaultQuery, so the SQL that is used depends on whether
    /// S50Customer or S50Vendor is being read.
    /// </summary>
    public abstract class S50Contact : IRecord
    {
        public abstract Query GetDefaultQuery();

        [Field("lId")]
        public int ID { get; set; }

        [Field("sName")]
        public string Name { get; set; }

        [Field("sCntcName")]
        public string ContactName { get; set; }

        [Field("sStreet1")]
        public string Street1 { get; set; }

        [Field("sStreet2")]
        public string Street2 { get; set; }

        [Field("sCity")]
        public string City { get; set; }

        [Field("sProvState")]
        public string Prov { get; set; }

        [Field("sCountry")]
        public string Country { get; set; }

        [Field("lTaxCode")]
        public int DefaultTaxCode { get; set; }

        [Field("sPostalZip")]
        public string PostCode { get; set; }

        [Field("sPhone1")]
        public string Phone1 { get; set; }

        [Field("sPhone2")]
        public string Phone2 { get; set; }

        [Field("sFax")]
        public string Fax { get; set; }

        [Field("sWebSite")]
        public string WebSite { get; set; }

        [Field("sEmail")]
        public string Email { get; set; }

        /// <summary>
        /// Nullable, so a contact can have no since date.
        /// </summary>
        [Field("dtSince")]
        public Nullable<DateTime> SinceDate { get; set; }

        [Field("bInactive")]
        public bool Inactive { get; set; }

        [Field("DefaultAccount")]
        public long DefaultAccount { get; set; }

        [Field("TotalBalance")]
        public decimal TotalBal { get; set; }

        [Field("dAmtYtd")]
        public decimal YtdAmount { get; set; }

        [Field("sCurrCode")]
        public string CurrCode { get; set; }

        [Field("fDiscPay")]
        public decimal DiscountAmt { get; set; }

        [Field("nDiscDay")]
        public int DiscountDay { get; set; }

        [Field("nNetDay")]
        public int DiscNetDay { get; set; }

        [Field("sDeptCode")]
        public string DeptCode { get; set; }

        [Field("sDeptDesc")]
        public string DeptDesc { get; set; }

        [Field("sDeptDescF")]
        public string DeptDescFr { get; set; }

        [Field("sUsrDfnd1")]
        public string UsrDfnd1 { get; set; }

        [Field("sUsrDfnd2")]
        public string UsrDfnd2 { get; set; }

        [Field("sUsrDfnd3")]
        public string UsrDfnd3 { get; set; }

        [Field("sUsrDfnd4")]
        public string UsrDfnd4 { get; set; }

        [Field("sUsrDfnd5")]
        public string UsrDfnd5 { get; set; }

        [Field("sMemo")]
        public string Memo { get; set; }

        [Field("NoTrans")]
        public long NumberTrans { get; set; }

        [Field("OpenBalance")]
        public decimal OpenBalance { get; set; }

        /// <summary>
        /// Returns an empty string unless overridden: S50Customer returns CUSTOMER and S50Vendor
        /// returns VENDOR.
        /// </summary>
        public virtual string GetContactType() { return string.Empty; }

    }

    /// <summary>
    /// Reads every column inherited from S50Contact, plus the four customer-only columns below.
    /// </summary>
    public class S50Customer : S50Contact
    {
        [Field("dtLastSal")]
        public Nullable<DateTime> LastSaleDate { get; set; }

        [Field("bIntCust")]
        public bool Internal { get; set; }

        [Field("dCrLimit")]
        public decimal CreditLimit { get; set; }

        /// <summary>
        /// Holds a price list id. S50InventorySalePrice carries the same lPrcListId column, so a
        /// customer's list can be matched to item prices.
        /// </summary>
        [Field("lPrcListId")]
        public int PriceListId { get; set; }

        public override string GetContactType()
        {
            return "CUSTOMER";
        }

        // As we going to get duplicate transactions and pre-balances from the
        // account based voucher transations. We need to eliminate all transactions before
        // the fiscal period.

        public override Query GetDefaultQuery()
        {
            var qryFilter = Utility.GetFiscalDateFilter();

            // The filter list holds two results of GetFiscalDateFilter, qryFilter and a fresh
            // call, and both go out with the customers SQL.
            var customerQuery = new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_CUSTOMERS"),
                Filter = new List<QueryFilter>() 
                {
                    Utility.GetFiscalDateFilter(),
                    qryFilter
                }
            };

            return customerQuery;
        }
    }
}
