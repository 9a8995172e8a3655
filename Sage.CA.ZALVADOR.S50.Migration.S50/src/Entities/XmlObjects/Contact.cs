/*
 * Abstract base for customer and vendor contacts that maps a shared contact record onto XML
 * attributes. MapRecord copies names, address, contact details, balances, notes and memo from an
 * S50Contact. It sets a default account number only when one exists, and derives UseMultiCurrency
 * from the contact's currency code. Subclasses run this mapping first and then add their own
 * fields and error-report text.
 */
using System;
using System.Xml.Serialization;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{

    /// <summary>
    /// Declares no XmlRoot of its own; the root element name comes from each subclass, such as
    /// CustomerContact or VendorContact.
    /// </summary>
    public abstract class Contact : S50XMLBase
    {
        [XmlAttribute]
        public Int32 Id { get; set; }

        [XmlAttribute]
        public String BusinessName { get; set; }

        [XmlAttribute]
        public String ContactName { get; set; }

        [XmlAttribute]
        public Int32 DiscNetDay { get; set; }

        [XmlAttribute]
        public String Street1 { get; set; }

        [XmlAttribute]
        public String Street2 { get; set; }

        [XmlAttribute]
        public String City { get; set; }

        [XmlAttribute]
        public String ProvState { get; set; }

        [XmlAttribute]
        public String Country { get; set; }

        [XmlAttribute]
        public String DefaultTaxCode { get; set; }

        [XmlAttribute]
        public String PostalZip { get; set; }

        [XmlAttribute]
        public String Phone1 { get; set; }

        [XmlAttribute]
        public String Phone2 { get; set; }

        [XmlAttribute]
        public String Fax { get; set; }

        [XmlAttribute]
        public String Email { get; set; }

        [XmlAttribute]
        public String WebSite { get; set; }

        [XmlAttribute]
        public bool Inactive { get; set; }



        /// <summary>
        /// The Default account number if the contact has a default account defined.
        /// </summary>
        [XmlAttribute]
        public String DefaultAccountNo { get; set; }

        /// <summary>
        /// Filled from the contact's year-to-date amount, and Balance below is filled from its
        /// total balance.
        /// </summary>
        [XmlAttribute]
        public Decimal YearToDateSale { get; set; }

        [XmlAttribute]
        public Decimal Balance { get; set; }

        [XmlAttribute]
        public string CurrencyCode { get; set; }

        [XmlAttribute]
        public string ContactType { get; set; }

        /// <summary>
        /// Note1 to Note5 receive the contact's five user-defined fields in order.
        /// </summary>
        [XmlAttribute]
        public string Note1 { get; set; }

        [XmlAttribute]
        public string Note2 { get; set; }

        [XmlAttribute]
        public string Note3 { get; set; }
        
        [XmlAttribute]
        public string Note4 { get; set; }

        [XmlAttribute]
        public string Note5 { get; set; }

        [XmlAttribute]
        public string Memo { get; set; }


        #region Additional Field
        /// <summary>
        /// Indicates multi-currency is used or not for this contact.
        /// </summary>
        [XmlAttribute]
        public bool UseMultiCurrency { get; set; }
        #endregion

        /// <summary>
        /// A record that is not an S50Contact leaves every property at its current value.
        /// </summary>
        public override void MapRecord(IRecord record)
        {
            S50Contact contact = record as S50Contact;
            if (contact == null)
                return;
            this.Id = contact.ID;
            this.BusinessName = contact.Name;
            this.ContactName = contact.ContactName;
            this.YearToDateSale = contact.YtdAmount;
            this.Balance = contact.TotalBal;
            this.DiscNetDay = contact.DiscNetDay;
            this.Street1 = contact.Street1;
            this.Street2 = contact.Street2;
            this.City = contact.City;
            this.ProvState = contact.Prov;
            this.Country = contact.Country;
            this.DefaultTaxCode = contact.DefaultTaxCode.ToString();
            this.PostalZip = contact.PostCode;
            this.Phone1 = contact.Phone1;
            this.Phone2 = contact.Phone2;
            this.Fax = contact.Fax;
            this.Email = contact.Email;
            this.WebSite = contact.WebSite;
            this.Inactive = contact.Inactive;
            // A default account of zero or less means none, so DefaultAccountNo keeps its previous
            // value and XmlSerializer writes no attribute while it is null. A default account of
            // 4100 becomes "4100".
            if (contact.DefaultAccount > 0)
            {
                this.DefaultAccountNo = contact.DefaultAccount.ToString();
            }
            // CurrencyCode must be assigned before the multi-currency flag below, which reads this
            // property rather than the record. After correction, a code equal to CAD in any letter
            // case gives false, and any other code, for example USD, gives true.
            this.CurrencyCode = contact.CurrCode;
            // The contact type string comes from the record's own GetContactType method rather
            // than from a stored field.
            this.ContactType = contact.GetContactType();
            this.Note1 = contact.UsrDfnd1;
            this.Note2 = contact.UsrDfnd2;
            this.Note3 = contact.UsrDfnd3;
            this.Note4 = contact.UsrDfnd4;
            this.Note5 = contact.UsrDfnd5;
            this.Memo = contact.Memo;

            #region Additional Field
            ///If base currency is CAD, then not use multi-currency because S50 masteraccount is in CAD. If set as true, then multi-exchange rate increase.
            UseMultiCurrency = !String.Equals(Utility.CorrectBaseCurrCode(CurrencyCode), "CAD", StringComparison.OrdinalIgnoreCase);
            #endregion

        }


        public override string GetIdentifiableInfo()
        {
            // Returns the bare business name; the customer and vendor subclasses override this to
            // place the name inside a resource message.
            return this.BusinessName;
        }

    }
}
