/*
 * Maps a company record onto an XML-serializable Company object carrying identity, address, fiscal
 * dates, counts and version information. MapRecord copies each field from an S50CompanyRecord with
 * two changes: the accounts start date goes to ExportStartDate, and the base currency code passes
 * through Utility.CorrectBaseCurrCode. GetIdentifiableInfo supplies the company name for error
 * reports.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using System;
using System.ComponentModel;
using System.Xml.Serialization;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    [XmlRoot("Company")]
    public class Company : S50XMLBase
    {
        [XmlAttribute]
        public string Id { get; set; }

        [XmlAttribute]
        [DefaultValue("")]
        public string Name { get; set; }
        /// <summary>
        /// From here on, members without XmlAttribute are written by XmlSerializer as child
        /// elements rather than attributes. Those marked DefaultValue("") are left out of the
        /// output whenever they hold an empty string.
        /// </summary>
        [DefaultValue("")]
        public string Street1 { get; set; }
        [DefaultValue("")]
        public string Street2 { get; set; }
        [DefaultValue("")]
        public string City { get; set; }
        [DefaultValue("")]
        public string Prov { get; set; }
        [DefaultValue("")]
        public string Country { get; set; }
        [DefaultValue("")]
        public string PostCode { get; set; }
        [DefaultValue("")]
        public string Phone1 { get; set; }
        [DefaultValue("")]
        public string Phone2 { get; set; }
        [DefaultValue("")]
        public string Fax { get; set; }
        [DefaultValue("")]
        public string BusinessNum { get; set; }
        public int IndustryType { get; set; }
        public DateTime? FiscalStartDate { get; set; }
        public DateTime? FiscalEndDate { get; set; }
        public DateTime? ConversionDate { get; set; }
        public DateTime? SessionDate { get; set; }
        public DateTime? LastTransDate { get; set; }
        public DateTime ExportStartDate { get; set; }

        [DefaultValue("")]
        public string BaseCurrCode { get; set; }
        public int ContactCount { get; set; }
        public int BankAccountCount { get; set; }

        /// <summary>
        /// Serialized under the attribute name ProductVersion, while the property keeps the name
        /// ReleaseNumber, matching the source field ReleaseNo.
        /// </summary>
        [XmlAttribute("ProductVersion")]
        public string ReleaseNumber { get; set; }

        [XmlAttribute("DatabaseVersion")]
        public int DatabaseVersion { get; set; }

        /// <summary>
        /// Any record that is not an S50CompanyRecord leaves the object unchanged, and no error is
        /// reported.
        /// </summary>
        public override void MapRecord(IRecord record)
        {
            var company = record as S50CompanyRecord;
            if (company == null)
                return;
            this.Id = company.ID;
            this.Name = company.Name;
            this.Street1 = company.Street1;
            this.Street2 = company.Street2;
            this.City = company.City;
            this.Prov = company.Prov;
            this.Country = company.Country;
            this.PostCode = company.PostCode;
            this.Phone1 = company.Phone1;
            this.Phone2 = company.Phone2;
            this.Fax = company.Fax;
            this.BusinessNum = company.BusinessNum;
            this.IndustryType = company.IndustryType;
            this.FiscalStartDate = company.FiscalStartDate;
            this.FiscalEndDate = company.FiscalEndDate;
            this.ConversionDate = company.ConversionDate;
            this.SessionDate = company.SessionDate;
            this.LastTransDate = company.LastTransDate;
            // The names differ here: the record's accounts start date becomes the export start
            // date.
            this.ExportStartDate = company.AccountsStartDate;
            // The currency code is corrected on the way in rather than copied verbatim; Contact
            // uses the same helper for its multi-currency test.
            this.BaseCurrCode = Utility.CorrectBaseCurrCode(company.BaseCurrCode);
            this.ContactCount = company.ContactCount;
            this.BankAccountCount = company.BankAccountCount;
            this.ReleaseNumber = company.ReleaseNo;
            this.DatabaseVersion = company.DBVersion;
        }

        public override string GetIdentifiableInfo()
        {
            // The resource format string receives the company name as its only argument.
            return string.Format(Sage.UK.ZALVADOR.S50.Migration.Common.Resources.ResourceUtil.GetString("ErrorReport_IDInfo_Company"), Name);
        }
    }
}
