/*
 * Converts source records into XML-serializable objects for export. Each class overrides
 * MapRecord, casts the incoming IRecord to the source type it expects and copies fields across,
 * often turning numbers into strings. Most of these methods return without changing anything when
 * the cast fails. Nested data is mapped by creating child objects and calling their own MapRecord:
 * tax details under a tax code, and under an invoice its line items, prepayment line and tax
 * lookup info. The invoice mapping also derives a due date and splits free-form shipping lines
 * into city, province, postal code and country. The GetIdentifiableInfo overrides build text from
 * resource strings that identifies an object in error reports.
 */
using System;
using System.Linq;
using System.Xml.Serialization;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using System.ComponentModel;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    #region Common

    /// <summary>
    /// Carries a single company setting, written as an attribute.
    /// </summary>
    [XmlRoot("CompanyOther")]
    public class CompanyOther : S50XMLBase
    {
        [XmlAttribute]
        public int AccountNumberLength { get; set; }

        /// <summary>
        /// When the record is not an S50CompanyOth, AccountNumberLength keeps its current value.
        /// </summary>
        public override void MapRecord(IRecord record)
        {
            var recordCompanyOth = record as S50CompanyOth;
            if (recordCompanyOth == null) return;
            AccountNumberLength = recordCompanyOth.AccountNumberLength;
        }
    }

    /// <summary>
    /// One tax code, with its revision range and its per-authority details.
    /// </summary>
    [XmlRoot("CompanyTax")]
    public class CompanyTax : S50XMLBase
    {
        [XmlAttribute]
        public int TaxCodeId { get; set; }

        [XmlAttribute]
        public string TaxCode { get; set; }

        [XmlAttribute]
        public string Description { get; set; }

        [XmlAttribute]
        public string FirstRevision { get; set; }

        [XmlAttribute]
        public string LastRevision { get; set; }

        // Collection of S50CompanyTaxDetail
        public List<CompanyTaxDetail> TaxDetails { get; set; }
        /// <summary>
        /// The header fields are set whenever the cast succeeds. TaxDetails stays null when the
        /// source has no details, and XmlSerializer writes no element for a null list.
        /// </summary>
        public override void MapRecord(IRecord record)
        {
            S50CompanyTax TaxInfo = record as S50CompanyTax;
            if (TaxInfo == null) return;


            TaxCodeId = TaxInfo.Id;
            TaxCode = TaxInfo.TaxCode;
            Description = TaxInfo.Description;
            FirstRevision = TaxInfo.FirstRev.ToString();
            LastRevision = TaxInfo.LastRev.ToString();

            if (TaxInfo.TaxDetails == null || TaxInfo.TaxDetails.Count == 0) return;

            // The list is created only when it is null, so mapping the same instance twice appends
            // a second copy of every detail.
            if(TaxDetails == null) TaxDetails = new List<CompanyTaxDetail>();

            // Each detail is mapped by its own MapRecord and added in source order.
            foreach (S50CompanyTaxDetail taxDetail in TaxInfo.TaxDetails)
            {
                CompanyTaxDetail taxDetailXml = new CompanyTaxDetail();
                taxDetailXml.MapRecord(taxDetail);
                TaxDetails.Add(taxDetailXml);
            }
        }
    }

    /// <summary>
    /// One tax authority's rate and flags for a tax code.
    /// </summary>
    [XmlRoot("TaxDetail")]
    public class CompanyTaxDetail : S50XMLBase
    {
        [XmlAttribute]
        public string TaxCodeId { get; set; }

        [XmlAttribute]
        public string TaxAuthId { get; set; }

        [XmlAttribute]
        public string FirstRevision { get; set; }

        [XmlAttribute]
        public string LastRevision { get; set; }

        [XmlAttribute]
        public decimal Rate { get; set; }
        [XmlAttribute]
        public bool IncludedInPrice { get; set; }
        [XmlAttribute]
        public bool Refundable { get; set; }
        [XmlAttribute]
        public string Status { get; set; }

        public override void MapRecord(IRecord record)
        {
            S50CompanyTaxDetail taxInfo = record as S50CompanyTaxDetail;
            if (taxInfo == null) return;

            // The ids and revisions are stored as strings through ToString.
            this.TaxCodeId = taxInfo.TaxCodeId.ToString();
            this.TaxAuthId = taxInfo.TaxAuthId.ToString();
            this.FirstRevision = taxInfo.FirstRev.ToString();
            this.LastRevision = taxInfo.LastRev.ToString();
            this.Rate = taxInfo.TaxRate;
            this.IncludedInPrice = taxInfo.IncludedInPrice;
            this.Refundable = taxInfo.Refundable;
            // The numeric status is cast to S50TaxCodeDetailStatus and written as the member name.
            // A value with no matching member prints as its digits, which is how Enum.ToString
            // behaves.
            this.Status = ((S50TaxCodeDetailStatus)taxInfo.Status).ToString();
        }
    }
    #endregion

   #region Invoices
    /// <summary>
    /// All mapping comes from InvoiceBase; this class only adds its own identifying text.
    /// </summary>
    [XmlRoot("SalesDebitNote")]
    public class SalesDebitNote : InvoiceBase
    {
        /// <summary>
        /// Fills the resource format with the journal date as a current-culture short date, then
        /// the customer name, then the invoice number.
        /// </summary>
        public override string GetIdentifiableInfo()
        {
            return String.Format(ResourceUtil.GetString("ErrorReport_IDInfo_SalesDN"), this.JournalDate.ToShortDateString(), this.VendorCustomerName, this.InvoiceNo);
        }
    }
    
    /// <summary>
    /// Has no XmlRoot attribute, so when it is serialized as the root, XmlSerializer names the root
    /// element after the class.
    /// </summary>
    public class PurchaseDebitNote : InvoiceBase
    {
        public override string GetIdentifiableInfo()
        {
            return String.Format(ResourceUtil.GetString("ErrorReport_IDInfo_PurchaseDN"), this.JournalDate.ToShortDateString(), this.VendorCustomerName, this.InvoiceNo);
        }
    }
   #endregion

   #region Employee
    [XmlRoot("Employee")]
    public class Employee : S50XMLBase
    {
        [XmlAttribute]
        public int Id { get; set; }

        /// <summary>
        /// XmlSerializer omits an attribute whose value equals its DefaultValue, so empty strings
        /// here are not written.
        /// </summary>
        [XmlAttribute]
        [DefaultValue("")]
        public string Name { get; set; }

        [XmlAttribute]
        [DefaultValue("")]
        public string Email { get; set; }

        /// <summary>
        /// Has no XmlAttribute, so it is written as an element. XmlSerializer cannot write a
        /// nullable value as an attribute.
        /// </summary>
        public DateTime? HiringDate { get; set; }

        [XmlAttribute]
        public int EmployeementStatus { get; set; }

        [XmlAttribute]
        [DefaultValue("")]
        public string JobCategory { get; set; }

        [XmlAttribute]
        public int ProvNum { get; set; }

        /// <summary>
        /// This is a non-nullable attribute, so a value is always written; MapRecord supplies one
        /// when the source has none.
        /// </summary>
        [XmlAttribute]
        public DateTime DateOfBirth { get; set; }

        [XmlAttribute]
        [DefaultValue("")]
        public string Gender { get; set; }

        [XmlAttribute]
        public string Phone1 { get; set; }

        [XmlAttribute]
        public string Phone2 { get; set; }

        [XmlAttribute]
        [DefaultValue("")]
        public string Street1 { get; set; }

        [XmlAttribute]
        [DefaultValue("")]
        public string Street2 { get; set; }

        //
        // Summary:
        //     City
        [XmlAttribute]
        [DefaultValue("")]
        public string City { get; set; }

        //
        // Summary:
        //     Province/State
        [XmlAttribute]
        [DefaultValue("")]
        public string Province { get; set; }

        //
        // Summary:
        //     Postal code
        [XmlAttribute]
        [DefaultValue("")]
        public string Postal { get; set; }

        //
        // Summary:
        //     Country
        [XmlAttribute]
        [DefaultValue("")]
        public string Country { get; set; }

        /// <summary>
        /// Inactive and TerminationDate are written as child elements, not attributes.
        /// </summary>
        public bool Inactive { get; set; }

        public DateTime? TerminationDate { get; set; }

        public override void MapRecord(IRecord record)
        {
            S50Employee rec = record as S50Employee;
            if (rec == null) return;
            this.Id = rec.Id;
            this.Name = rec.EmployeeName;
            this.Email = rec.Email;
            this.HiringDate = rec.HiringDate;
            this.EmployeementStatus = rec.EmployeementStatus;
            this.JobCategory = rec.JobCategory;
            this.ProvNum = rec.ProvNumber;
            // When the source date of birth is null, the default DateTime value is used.
            this.DateOfBirth = rec.DateOfBirth.GetValueOrDefault();
            this.Gender = rec.Gender;
            // The phone numbers are cut to 15 characters, while Street1, City, Province, Postal
            // and Country are copied unchanged.
            this.Phone1 = Utility.TruncateString(rec.PhoneNumber1, 15);
            this.Phone2 = Utility.TruncateString(rec.PhoneNumber2, 15);
            this.Street1 = rec.Address1;
            this.Street2 = Utility.TruncateString(rec.Address2, 36); // source Address2 allows 40 characters, target Street2 allows 36
            this.City = rec.City;
            this.Province = rec.Province;
            this.Postal = rec.PostalCode;
            this.Country = rec.Country;
            this.Inactive = rec.Inactive;
            this.TerminationDate = rec.TerminationDate;
        }

        /// <summary>
        /// Identifies the employee by Id only.
        /// </summary>
        public override string GetIdentifiableInfo()
        {
            return String.Format(ResourceUtil.GetString("ErrorReport_IDInfo_Employee"), this.Id);
        }
    }
    #endregion

    #region Global Redesign
    /// <summary>
    /// The header, shipping address, line items and tax data shared by the invoice-like exports.
    /// Subclasses add only their identifying text.
    /// </summary>
    public abstract class InvoiceBase : S50XMLBase
    {
        #region properties

        #region Header

        [XmlAttribute]
        public int ITRecId { get; set; }

        [XmlAttribute]
        public DateTime JournalDate { get; set; }

        [XmlAttribute]
        public string InvoiceNo { get; set; }

        [XmlAttribute]
        public string PaymentMethodReference { get; set; }

        /// <summary>
        /// The enum is written as its member name.
        /// </summary>
        [XmlAttribute]
        public S50PaymentMethod PaymentMethod { get; set; }

        [XmlAttribute]
        public Int32 JournalId { get; set; }

        [XmlAttribute]
        public decimal InvoiceAmount { get; set; }

        [XmlAttribute]
        public bool InvoicePaidOnPost { get; set; }

        [XmlAttribute]
        public Int32 PrepaymentId { get; set; }

        [XmlAttribute]
        public decimal PrepaidAmount { get; set; }

        [XmlAttribute]
        public decimal DiscPercent { get; set; }

        [XmlAttribute]
        public decimal DiscAmount { get; set; }

        /// <summary>
        /// Written as a child element, and set only when the source invoice has a prepayment line.
        /// </summary>
        public ReceiptPaymentLineItem PrepaymentLineItem { get; set; }
        
        [XmlAttribute]
        public string Currency { get; set; }

        [XmlAttribute]
        public int VendorCustomerId { get; set; }

        [XmlAttribute]
        public string VendorCustomerName { get; set; }

        [XmlAttribute]
        public string Name { get; set; }

        [XmlAttribute]
        public string BankAccountNo { get; set; }

        [XmlAttribute]
        public string ContactName { get; set; }

        [XmlAttribute]
        public string MailingStreet1 { get; set; }

        [XmlAttribute]
        public string MailingStreet2 { get; set; }

        [XmlAttribute]
        public string MailingCity { get; set; }

        [XmlAttribute]
        public string MailingProvState { get; set; }

        [XmlAttribute]
        public string MailingCountry { get; set; }

        [XmlAttribute]
        public string MailingPostalZip { get; set; }

        [XmlAttribute]
        public string MailingPhone1 { get; set; }

        [XmlAttribute]
        public string MailingPhone2 { get; set; }

        [XmlAttribute]
        public string MailingFax { get; set; }

        [XmlAttribute]
        public string MailingEmail { get; set; }

        [XmlAttribute]
        public int NetDay { get; set; }

        [XmlAttribute]
        public DateTime DueDate { get; set; }

        [XmlAttribute]
        public bool UseMailingAddress { get; set; }

        [XmlAttribute]
        public string ShippingStreet1 { get; set; }

        [XmlAttribute]
        public string ShippingStreet2 { get; set; }

        [XmlAttribute]
        public string ShippingCity { get; set; }

        [XmlAttribute]
        public string ShippingProvState { get; set; }

        [XmlAttribute]
        public string ShippingCountry { get; set; }

        [XmlAttribute]
        public string ShippingPostalZip { get; set; }

        [XmlAttribute]
        public string CurrencyCode{ get; set; }

        [XmlAttribute]
        public string Comment { get; set; }

        [XmlAttribute]
        public bool DiscountBeforeTax { get; set; }

        [XmlAttribute]
        public bool UseMultiCurrency { get; set; }
        
        [XmlAttribute]
        public bool IsCashBasisAccounting { get; set; }

        [XmlAttribute]
        public string UGSAccountId { get; set; }

        #endregion

        /// <summary>
        /// Stays null when the source has no line items.
        /// </summary>
        public List<InvoiceLineItemBase> LineItems { get; set; }

        public TaxLookupInfo TaxLookupInfo { get; set; }

        #endregion

        /// <summary>
        /// Copies the header, chooses where the shipping address comes from, and then maps the line
        /// items and tax lookup info into new child objects.
        /// </summary>
        public override void MapRecord(IRecord record)
        {
            //MUST be of this type
            S50InvoiceBase recordInvoice = record as S50InvoiceBase;

            if (recordInvoice == null) return;

            this.ITRecId = recordInvoice.Id;
            this.JournalDate = recordInvoice.JournalDate;
            this.InvoiceNo = recordInvoice.InvoiceNo;
            this.PaymentMethod = recordInvoice.PaymentMethodEnum;
            this.PaymentMethodReference = recordInvoice.PaymentMethodReference;
            this.JournalId = recordInvoice.JournalId;
            this.InvoiceAmount = recordInvoice.InoviceTotal; // This is amount including tax
            this.InvoicePaidOnPost = recordInvoice.InvoicePaidOnPost;
            this.PrepaidAmount = recordInvoice.PrepaidAmount;
            this.DiscPercent = recordInvoice.DiscPercent;
            this.DiscAmount = recordInvoice.DiscAmount;
            this.PrepaymentId = recordInvoice.PrepaymentId;
            if (recordInvoice.PrepaymentLineItem != null)
            {
                this.PrepaymentLineItem = new ReceiptPaymentLineItem();
                this.PrepaymentLineItem.MapRecord(recordInvoice.PrepaymentLineItem);
            }
            this.BankAccountNo = recordInvoice.BankAccountNo;
            this.Currency = recordInvoice.CurrencyCode;
            this.VendorCustomerId = recordInvoice.VendCustId;
            this.VendorCustomerName = recordInvoice.VendCustName;
            // Name and ContactName both take the source contact name.
            this.Name = recordInvoice.ContactName;
            this.ContactName = recordInvoice.ContactName;
            this.MailingStreet1 = recordInvoice.MailingStreet1;
            this.MailingStreet2 = recordInvoice.MailingStreet2;
            this.MailingCity = recordInvoice.MailingCity;
            this.MailingProvState = recordInvoice.MailingProvState;
            this.MailingCountry = recordInvoice.MailingCountry;
            this.MailingPostalZip = recordInvoice.MailingPostalZip;
            this.MailingPhone1 = recordInvoice.MailingPhone1;
            this.MailingPhone2 = recordInvoice.MailingPhone2;
            this.MailingFax = recordInvoice.MailingFax;
            this.MailingEmail = recordInvoice.MailingEmail;
            this.NetDay = recordInvoice.NetDay;
            this.Comment = recordInvoice.Comment;
            // For example, a NetDay of 30 gives a due date 30 days after the journal date, and 0
            // gives the journal date itself.
            this.DueDate = recordInvoice.JournalDate.AddDays(recordInvoice.NetDay);
            this.UseMailingAddress = recordInvoice.UseMailingAddress;
            this.DiscountBeforeTax = recordInvoice.IsDiscountBeforeTax;
            this.UseMultiCurrency = recordInvoice.UseMultiCurrency;
            this.IsCashBasisAccounting = recordInvoice.IsCashBasisAccounting;
            this.UGSAccountId = recordInvoice.UGSAcctId.ToString();

            // When the mailing address is used for shipping, each shipping field copies its
            // mailing counterpart.
            if (UseMailingAddress)
            {
                ShippingStreet1 = recordInvoice.MailingStreet1;
                ShippingStreet2 = recordInvoice.MailingStreet2;
                ShippingCity = recordInvoice.MailingCity;
                ShippingProvState = recordInvoice.MailingProvState;
                ShippingCountry = recordInvoice.MailingCountry;
                ShippingPostalZip = recordInvoice.MailingPostalZip;
            }
            else
            {
                // Otherwise the shipping data comes from the free-form lines Shipping3 to
                // Shipping6, and Shipping3 is always Street1. If Shipping4 ends in a postal code,
                // it is taken as the city line and Shipping5 as the country. If not, Shipping4 is
                // Street2, Shipping5 is the city line and Shipping6 is the country.
                ShippingStreet1 = recordInvoice.Shipping3;
                // Shipping4 is checked without trimming, so a trailing space stops the postal code
                // from being detected, and the line is then treated as Street2.
                string postZipOfLine = GetPostZipOfAddressLine(recordInvoice.Shipping4);
                if ( postZipOfLine == null )
                {
                    ShippingStreet2 = recordInvoice.Shipping4;
                    // A null Shipping5 stays null through ?.Trim(), and ParseAddressLine then
                    // returns three nulls.
                    string[] cityProvStateCountryStr = ParseAddressLine( recordInvoice.Shipping5?.Trim() );
                    ShippingCity = cityProvStateCountryStr[0];
                    ShippingProvState = cityProvStateCountryStr[1];
                    ShippingPostalZip = cityProvStateCountryStr[2];
                    ShippingCountry = recordInvoice.Shipping6;
                }
                else
                {
                    string[] cityProvStateCountryStr = ParseAddressLine( recordInvoice.Shipping4?.Trim() );
                    ShippingCity = cityProvStateCountryStr[0];
                    ShippingProvState = cityProvStateCountryStr[1];
                    ShippingPostalZip = cityProvStateCountryStr[2];
                    ShippingCountry = recordInvoice.Shipping5;
                }

            }

            // Line items are mapped only when the source has at least one; otherwise LineItems is
            // left unchanged.
            if (recordInvoice.LineItems != null && recordInvoice.LineItems.Count() > 0)
            {
                this.LineItems = new List<InvoiceLineItemBase>();
                foreach (var item in recordInvoice.LineItems)
                {
                    // Every item becomes an InvoiceLineItemBase, whatever its source subtype.
                    InvoiceLineItemBase itemBase = new InvoiceLineItemBase();
                    itemBase.MapRecord(item);
                    this.LineItems.Add(itemBase);
                }
            }

            if (recordInvoice.TaxLookupInfo != null)
            {
                this.TaxLookupInfo = new TaxLookupInfo();
                // TaxEntryDate takes the journal date mapped earlier in this method. It is set
                // before TaxLookupInfo.MapRecord runs.
                TaxLookupInfo.TaxEntryDate = JournalDate;
                this.TaxLookupInfo.MapRecord(recordInvoice.TaxLookupInfo);
            }
        }

        /// <summary>
        /// Parses an addressLine into city, province and postcal entries
        /// </summary>
        /// <param name="addressLine"></param>
        /// <returns> string array, index 0: City, index 1: Province, index 2: Postal</returns>
        private string[] ParseAddressLine(string addressLine)
        {
            // With a comma, the text before the first comma is the city, left untrimmed. The
            // trimmed text between the first and second commas holds the province and the postal
            // code, and anything after a second comma is dropped. For example, "Town, Prov ABC
            // DEF" gives city "Town", postal "ABC DEF" and province "Prov". Without a comma, the
            // city stays null and the whole line is the province, unless it ends in a postal code.
            // For example, "ABC DEF" gives postal "ABC DEF" and an empty province.
            string[] cityProvPost = new string[3];
            if( string.IsNullOrEmpty( addressLine ) ) return cityProvPost;
            if( addressLine.Contains( "," ) )
            {
                cityProvPost[0] = addressLine.Split( ',' )[0];
                string provincePost = addressLine.Split( ',' )[1].Trim();

                cityProvPost[2] = GetPostZipOfAddressLine( provincePost );
                if( string.IsNullOrEmpty( cityProvPost[2] ) )
                {
                    cityProvPost[1] = provincePost;
                }
                else
                {
                    // The detected code is always exactly the line's last seven characters, so
                    // cutting its length from the end leaves the province text.
                    cityProvPost[1] = provincePost.Substring( 0, provincePost.Length - cityProvPost[2].Length ).Trim();
                }
            }
            else
            {
                cityProvPost[2] = GetPostZipOfAddressLine( addressLine );
                if ( string.IsNullOrEmpty( cityProvPost[2] ) )
                {
                    cityProvPost[1] = addressLine;
                }
                else
                {
                    cityProvPost[1] = addressLine.Substring( 0, addressLine.Length - cityProvPost[2].Length ).Trim();
                }

            }
            return cityProvPost;
        }

        /// <summary>
        /// Returns the last two space-separated tokens when both are exactly three characters long.
        /// For example, "Prov ABC DEF" gives "ABC DEF", while "Prov ABCDEF" gives null. Null or
        /// empty input also gives null, and so does a trailing space, because the last token is
        /// then empty.
        /// </summary>
        private string GetPostZipOfAddressLine(string addressLine)
        {
            if( string.IsNullOrEmpty( addressLine ) ) return null;
            string[] split = addressLine.Split( ' ' );
            int length = split.Length;
            if ( length >= 2 && split[length - 1].Length == 3 && split[length - 2].Length == 3 ) // zip/post code is separated by " " (space).
            {
                return split[length - 2] + " " + split[length - 1];
            }
            return null;
        }
    }

    /// <summary>
    /// One invoice line. Amounts and the tax code are copied from the source line, and the price is
    /// adjusted for any tax included in it.
    /// </summary>
    public class InvoiceLineItemBase : S50XMLBase
    {
        #region Properties

        [XmlAttribute]
        public string ItemCode { get; set; }

        [XmlAttribute]
        public string ItemDesc { get; set; }

        [XmlAttribute]
        public int LineNum { get; set; }

        [XmlAttribute]
        public int InventoryId { get; set; }

        [XmlAttribute]
        public bool DeletedInventory { get; set; }

        [XmlAttribute]
        public decimal Quantity { get; set; }

        [XmlAttribute]
        public decimal Price { get; set; }

        [XmlAttribute]
        public decimal BasePrice { get; set; }

        [XmlAttribute]
        public decimal TotalLineAmount { get; set; }

        [XmlAttribute]
        public decimal Cost { get; set; }

        [XmlAttribute]
        public bool IsServiceItem { get; set; }

        [XmlAttribute]
        public string AccountNo { get; set; }

        [XmlAttribute]
        public string TaxCodeId { get; set; }
        
        [XmlAttribute]
        public decimal TaxAmount { get; set; }

        [XmlAttribute]
        public string TaxRevision { get; set; }

        [XmlAttribute]
        public bool IsFrieght { get; set; }

        [XmlAttribute]
        public decimal Revenue { get; set; }

        [XmlAttribute]
        public decimal TaxAmountIncludedInPrice { get; set; }

        [XmlAttribute]
        public decimal DutyAmount { get; set; }

        [XmlAttribute]
        public int TransFrom { get; set; }
        #endregion

        public override void MapRecord(IRecord record)
        {
            S50InvoiceLineItem s50Rec = record as S50InvoiceLineItem;

            this.ItemCode = s50Rec.ItemCode;
            this.ItemDesc = s50Rec.ItemDesc;
            this.LineNum = s50Rec.LineNo;

            this.InventoryId = s50Rec.InventoryId;
            this.DeletedInventory = s50Rec.DeletedInventory;
            this.Quantity = s50Rec.Qty;
            this.Price = s50Rec.Price;
            this.BasePrice = s50Rec.BasePrice;
            this.Cost = s50Rec.Cost;
            this.IsServiceItem = s50Rec.IsServiceItem;
            this.Revenue = s50Rec.Revenue;
            // The account, tax code and revision are stored as strings through ToString.
            this.AccountNo = s50Rec.AccountNo.ToString();
            this.TaxCodeId = s50Rec.TaxCodeId.ToString();
            this.TaxRevision = s50Rec.TaxRevision.ToString();
            this.TaxAmount = s50Rec.TaxAmount;
            this.TaxAmountIncludedInPrice = s50Rec.TaxAmountIncludedInPrice;
            this.IsFrieght = s50Rec.IsFreight;
            this.DutyAmount = s50Rec.DutyAmount;
            this.TransFrom = s50Rec.TransFrom;

            // For example, an Amount of 100 with a TaxAmount of 13 and no included tax gives 113.
            // If the same 13 is included in the price, the result is 100.
            this.TotalLineAmount = s50Rec.Amount + s50Rec.TaxAmount - s50Rec.TaxAmountIncludedInPrice;

            // If TaxAmountIncludedInPrice is greater than 0, we need to ensure the Price/BasePrice equal with tax exlucded. So we can reduce the TaxAmountIncludedInPrice (divide by 'Qty' to get unit tax amount) from Price/BasePrice.
            if ( s50Rec.TaxAmountIncludedInPrice > 0 )
            {
                // A quantity of 0 is treated as 1, so the division below always has a non-zero
                // divisor.
                decimal qty = s50Rec.Qty != 0 ? s50Rec.Qty : 1;
                // For example, 10 of included tax over a quantity of 3 gives 3.333, which rounds
                // to 3.33. A price of 50 then becomes 46.67. A midpoint such as 0.005 rounds up to
                // 0.01.
                decimal unitTax = Math.Round( s50Rec.TaxAmountIncludedInPrice / qty, 2, MidpointRounding.AwayFromZero );
                if (unitTax > 0)
                {
                    // Only positive prices are reduced; a zero or negative Price or BasePrice is
                    // left as it is.
                    if (Price > 0) Price -= unitTax;
                    if (BasePrice > 0) BasePrice -= unitTax;
                }
               
            }
        }
    }
    #endregion
}
