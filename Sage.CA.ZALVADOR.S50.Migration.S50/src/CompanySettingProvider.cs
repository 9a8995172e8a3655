using System;
using Ninject;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Helper;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Company details come from one scan in the constructor. Every getter reads the cached record
    /// and never rescans.
    /// </summary>
    public class CompanySettingProvider : ICompanySettingsProvider
    {
        S50CompanyRecord _s50CompanyRec = null;

        public CompanySettingProvider()
        {
            // The scan status is not checked. If the record stays null, every string property
            // returns an empty string and both fiscal dates return 1 Jan 1900.
            var returnStatus = RecordsScanner.Instance.ScanCompany(ref _s50CompanyRec);
        }

        #region ICompanySettingsProvider Members

        public string CompanyName
        {
            // A null record and a null field both give an empty string, so callers never get null
            // from these string properties.
            get { return _s50CompanyRec == null || _s50CompanyRec.Name == null ? string.Empty : _s50CompanyRec.Name; }
        }

        public string CompanyStreet1
        {
            get { return _s50CompanyRec == null || _s50CompanyRec.Street1 == null ? string.Empty : _s50CompanyRec.Street1; }
        }

        public string CompanyStreet2
        {
            get { return _s50CompanyRec == null || _s50CompanyRec.Street2 == null ? string.Empty : _s50CompanyRec.Street2; }
        }

        public string CompanyCity
        {
            get { return _s50CompanyRec == null || _s50CompanyRec.City == null ? string.Empty : _s50CompanyRec.City; }
        }

        public string CompanyCounty
        {
            // The county is read from the Prov field.
            get { return _s50CompanyRec == null || _s50CompanyRec.Prov == null ? string.Empty : _s50CompanyRec.Prov; }
        }

        public string CompanyPostCode
        {
            get { return _s50CompanyRec == null || _s50CompanyRec.PostCode == null ? string.Empty : _s50CompanyRec.PostCode; }
        }

        /// <summary>
        /// Gets this accounts start date.
        /// </summary>
        public DateTime AccountStartDate
        {
            // Returns 1 Jan 1900 when there is no record or no fiscal start date.
            get { return _s50CompanyRec == null || !_s50CompanyRec.FiscalStartDate.HasValue ? new DateTime(1900, 1, 1) : _s50CompanyRec.FiscalStartDate.Value; }
        }

        /// <summary>
        /// Gets the opening balances date.
        /// </summary>
        public DateTime OpeningBalancesDate
        {
            // This is evaluated on each read, so two reads can return different values.
            get { return DateTime.Now; }
        }

        /// <summary>
        /// Gets this accounts end date.
        /// </summary>
        public DateTime YearEndDate
        {
            // Returns 1 Jan 1900 when there is no record or no fiscal end date.
            get { return _s50CompanyRec == null || !_s50CompanyRec.FiscalEndDate.HasValue ? new DateTime(1900, 1, 1) : _s50CompanyRec.FiscalEndDate.Value; }
        }

        /// <summary>
        /// Gets the entity used to provide metadata for the entity.
        /// </summary>
        /// <remarks>
        /// Return null if no metadata is available.
        /// </remarks>
        public ICompanyMetadataProvider MetaData
        {
            get { return null; }
        }

        /// <summary>
        /// Gets true if this company is registered for VAT.
        /// </summary>
        public bool IsVatRegistered
        {
            get { return false; }
        }

        /// <summary>
        /// Gets the VAT Number.
        /// </summary>
        public string VatNumber
        {
            get { return string.Empty; }
        }

        /// <summary>
        /// Gets the country this VAT number is registered in.
        /// </summary>
        public string VatCountry
        {
            get { return string.Empty; }
        }

        /// <summary>
        /// Gets the VAT Return Frequency
        /// </summary>
        public string VatReturnFrequency
        {
            // This always throws, so callers must not read this property.
            get { throw new NotSupportedException(); }
        }

        /// <summary>
        /// Gets if VAR Return Frequency is locked
        /// </summary>
        public bool VATReturnFrequencyLocked
        {
            get { return false; }
        }
        #endregion
    }
}
