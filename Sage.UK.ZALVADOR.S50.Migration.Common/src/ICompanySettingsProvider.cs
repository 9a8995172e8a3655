/*
 * Read-only company settings: name and address lines, three accounting dates, VAT registration
 * details, and an ICompanyMetadataProvider for further metadata.
 */
using System;
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface ICompanySettingsProvider
        {
        string CompanyName { get; }
        string CompanyStreet1 { get; }
        string CompanyStreet2 { get; }
        string CompanyCity { get; }
        string CompanyCounty { get; }
        string CompanyPostCode { get; }

        /// <summary>
        /// The three accounting dates are exposed as DateTime values rather than strings.
        /// </summary>
        DateTime AccountStartDate { get; }
        DateTime OpeningBalancesDate { get; }
        DateTime YearEndDate { get; }

        ICompanyMetadataProvider MetaData { get; }

        /// <summary>
        /// IsVatRegistered sits beside the VAT number, country and return frequency, and a flag for
        /// whether that frequency is locked.
        /// </summary>
        bool IsVatRegistered { get; }
        string VatNumber { get; }
        string VatCountry { get; }
        string VatReturnFrequency { get; }
        bool VATReturnFrequencyLocked { get; }
        }
    }
