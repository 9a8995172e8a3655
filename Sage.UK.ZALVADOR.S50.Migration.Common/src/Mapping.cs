/*
 * Reads the user's migration answers and code mappings from an XML mapping document, and holds the
 * code mappers the migration shares as lazily created static state. Each document lookup finds a
 * MappingType section by the enum name, then an item by Id or Key inside it, and reads one
 * attribute. The Exporting helpers turn a stored answer number into a MigrationOptions member and
 * fall back to that question's None answer. Mapper properties ask the current factory on first
 * read and keep the result until Clear, so a factory set after a mapper is read affects only
 * mappers not yet built.
 */
using System.Collections.Generic;
using System.Globalization;
using System.Xml;
using System.Xml.Linq;
using System.Xml.XPath;
using Sage.UK.ZALVADOR.S50.Migration.Common.CodeMapping;
using Sage.UK.ZALVADOR.S50.Migration.Common.CodeMapping.Sage50;

// ReSharper disable once CheckNamespace
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public static class Mapping
    {
        #region Variables

// ReSharper disable InconsistentNaming
        private static ICodeMapper _vatRates;
        /// <summary>
        /// Cached apart from _vatRates although both come from GetTaxCodeMapper, so VatRates and
        /// SalesTaxRates each hold whatever the factory returned on its own first call.
        /// </summary>
        private static ICodeMapper _saleTaxRates;
        private static ICodeMapper _customercodes;
        private static ICodeMapper _suppliercodes;
        private static ICodeMapper _productcodes;
        private static ICodeMapper _currencykeys;
        private static ICodeMapper _bankcodes;

        /// <summary>
        /// Typed as AccountMapper and built directly rather than by the factory, so replacing the
        /// factory has no effect on nominal account mapping.
        /// </summary>
        private static AccountMapper _nominalaccounts;

// ReSharper restore InconsistentNaming

        #endregion Variables

        #region Convenience

        public enum EQuestionIds
        {
            /// <summary>
            /// Member names are the Keys looked up under the MigrationOptions section, and each
            /// member's position is the record index that GetQuestionResponseText and
            /// GetQuestionResponseIndex use (Account 0, Customer 1 and so on). Renaming a member
            /// changes the key, and reordering changes the index.
            /// </summary>
            Account,
            Customer,
            Supplier,
            Product,
            OpeningBalances,
            NominalCodes,
            Departments,
            Employees,
            Transactions,
            // Questions the Sage 50 Canadian plugins ask.
            Accounts,
            AccountListMapping,
            VendorListMapping,
            Inventory,
            Employee
        }

        public enum MigrationOptions
        {
            /// <summary>
            /// Positions are the numbers stored as MappedValue, and the Exporting helpers cast that
            /// number straight to this enum. Counting from Option_Null at 0, a stored 23 reads as
            /// Product_All and 25 as Product_None. A number with no member still casts without
            /// error, giving a value that matches none of the names.
            /// </summary>
            Option_Null,
            Account_All,
            Account_Active,
            Customer_All,
            Customer_Balance,
            Customer_None,
            Customer_Active,
            Customer_ActiveLast30Days,
            Customer_ActiveLast60Days,
            Customer_ActiveLast90Days,
            Customer_ActiveLast6Months,
            Customer_ActiveLastYear,
            Customer_ActiveLast2Years,
            Supplier_All,
            Supplier_Balance,
            Supplier_None,
            Supplier_Active,
            Supplier_ActiveLast30Days,
            Supplier_ActiveLast60Days,
            Supplier_ActiveLast90Days,
            Supplier_ActiveLast6Months,
            Supplier_ActiveLastYear,
            Supplier_ActiveLast2Years,
            Product_All,
            Product_ExcludeDiscontinued,
            Product_None,
            Employee_Active,
            Employee_All,
            Employee_None,
            OpeningBal_All,
            OpeningBal_None,
            OpeningBal_ExcludeUnreconciled,
            Transaction_None,
            Transaction_AuditTrailFor1Year,
            Transaction_AuditTrailFor2Years,
            Transaction_AuditTrailFor3Years,
            Transaction_AuditTrailFor4Years,
            Transaction_AuditTrailFor5Years,
            Transaction_All,
            Dept_NoDepartmentSuffix,
            Dept_UseDepartmentSuffix,
            Dept_UseSuffixNoDepartment,
            Dept_IgnoreDepartments,
            Dept_UseDepartments,
            Dept_IgnoreDepartmentsAndConsolidate,
            Dept_IgnoreDepartmentsAndGenerateNewNominal,
            Nominal_None,
            Nominal_Export,
            Nominal_SoleTrader,
            Nominal_Partnership,
            Nominal_LimitedCompany,
            Nominal_Charity,
            Not_Supported,
            // Answers of the Sage 50 Canadian plugins, after the existing members so that their
            // numbers stay as they were.
            AllAccounts_None,
            AllAccounts_Migrate,
            AllCustomers_WithTransactionsOnly,
            AllCustomers_Migrate,
            AllSuppliers_WithTransactionsOnly,
            AllSuppliers_Migrate,
            AllInventoryItems_WithinEndDate,
            AllInventoryItems_Migrate,
            AllEmployees_Migrate,
            Customers,
            Vendors
        }

        /// <summary>
        /// Looks up the answer whose Key is "Product" in the MigrationOptions section. A null
        /// document, a missing section or a missing item all give an empty string, and therefore
        /// Product_None. Otherwise the text is converted by ToShort and cast, so "23" gives
        /// Product_All.
        /// </summary>
        public static MigrationOptions ExportingProducts(XmlDocument docMapping)
        {
            var xi = EQuestionIds.Product.ToString();
            var result = GetMappedValueByKey(docMapping, EMappingType.MigrationOptions, xi);

            if (string.IsNullOrEmpty(result))
            {
                return MigrationOptions.Product_None;
            }

            return (MigrationOptions) result.ToShort();
        }

        /// <summary>
        /// Same lookup with the key "OpeningBalances"; when there is no answer the result is
        /// OpeningBal_None.
        /// </summary>
        public static MigrationOptions ExportingOpeningBalances(XmlDocument docMapping)
        {
            var xi = EQuestionIds.OpeningBalances.ToString();
            var result = GetMappedValueByKey(docMapping, EMappingType.MigrationOptions, xi);

            if (string.IsNullOrEmpty(result))
            {
                return MigrationOptions.OpeningBal_None;
            }

            return (MigrationOptions) result.ToShort();
        }

        /// <summary>
        /// Same lookup with the key "Transactions"; when there is no answer the result is
        /// Transaction_None.
        /// </summary>
        public static MigrationOptions ExportingTransactions(XmlDocument docMapping)
        {
            var xi = EQuestionIds.Transactions.ToString();
            var result = GetMappedValueByKey(docMapping, EMappingType.MigrationOptions, xi);

            if (string.IsNullOrEmpty(result))
            {
                return MigrationOptions.Transaction_None;
            }

            return (MigrationOptions) result.ToShort();
        }

        /// <summary>
        /// A null document gives false. Otherwise any answer other than OpeningBal_None counts as
        /// exporting, including OpeningBal_ExcludeUnreconciled.
        /// </summary>
        public static bool IsExportingOpeningBalances(XmlDocument docMapping)
        {
            if (docMapping == null)
            {
                return false;
            }

            return ExportingOpeningBalances(docMapping) != MigrationOptions.OpeningBal_None;
        }


        /// <summary>
        /// Every transaction answer except Transaction_None counts as exporting, from a one-year
        /// audit trail up to Transaction_All.
        /// </summary>
        public static bool IsExportingTransactions(XmlDocument docMapping)
        {
            if (docMapping == null)
            {
                return false;
            }

            return ExportingTransactions(docMapping) != MigrationOptions.Transaction_None;
        }

        /// <summary>
        /// Key "Supplier"; when there is no answer the result is Supplier_None.
        /// </summary>
        public static MigrationOptions ExportingSuppliers(XmlDocument docMapping)
        {
            var xi = EQuestionIds.Supplier.ToString();
            var result = GetMappedValueByKey(docMapping, EMappingType.MigrationOptions, xi);

            if (string.IsNullOrEmpty(result))
            {
                return MigrationOptions.Supplier_None;
            }

            return (MigrationOptions) result.ToShort();
        }

        /// <summary>
        /// Key "Customer"; when there is no answer the result is Customer_None.
        /// </summary>
        public static MigrationOptions ExportingCustomers(XmlDocument docMapping)
        {
            var xi = EQuestionIds.Customer.ToString();
            var result = GetMappedValueByKey(docMapping, EMappingType.MigrationOptions, xi);

            if (string.IsNullOrEmpty(result))
            {
                return MigrationOptions.Customer_None;
            }

            return (MigrationOptions) result.ToShort();
        }

        /// <summary>
        /// Uses the key "Employees", not the name of the later Employee member; when there is no
        /// answer the result is Employee_None.
        /// </summary>
        public static MigrationOptions ExportingEmployees(XmlDocument docMapping)
        {
            var xi = EQuestionIds.Employees.ToString();
            var result = GetMappedValueByKey(docMapping, EMappingType.MigrationOptions, xi);

            if (string.IsNullOrEmpty(result))
            {
                return MigrationOptions.Employee_None;
            }

            return (MigrationOptions) result.ToShort();
        }

        /// <summary>
        /// Uses the key "NominalCodes"; when there is no answer the result is Nominal_None.
        /// </summary>
        public static MigrationOptions ExportingNominalAccounts(XmlDocument docMapping)
        {
            var xi = EQuestionIds.NominalCodes.ToString();
            var result = GetMappedValueByKey(docMapping, EMappingType.MigrationOptions, xi);

            if (string.IsNullOrEmpty(result))
            {
                return MigrationOptions.Nominal_None;
            }

            return (MigrationOptions) result.ToShort();
        }

        /// <summary>
        /// Reads the plugin's live mappings rather than an XML document. Records are indexed by the
        /// question's hash code, which for this int-based enum is its number, so Customer reads
        /// entry 1. An empty collection returns an empty string before any indexing is tried.
        /// </summary>
        public static string GetQuestionResponseText(IExportPlugin exportPlugin, EQuestionIds questionid)
        {
            var mappedRecords = exportPlugin.UserMappings[EMappingType.MigrationOptions].MappedRecords;

            if (mappedRecords.Count <= 0)
            {
                return "";
            }
            var record = mappedRecords[questionid.GetHashCode()];

            return record.DestinationItemCaption;
        }

        /// <summary>
        /// Uses the same indexing as GetQuestionResponseText but returns the record's
        /// DestinationItemValue, or 0 when there are no records.
        /// </summary>
        public static int GetQuestionResponseIndex(IExportPlugin exportPlugin, EQuestionIds questionid)
        {
            var mappedRecords = exportPlugin.UserMappings[EMappingType.MigrationOptions].MappedRecords;

            if (mappedRecords.Count <= 0)
            {
                return 0;
            }

            var record = mappedRecords[questionid.GetHashCode()];
            return record.DestinationItemValue;
        }
        #endregion

        #region Properties

        /// <summary>
        /// Not reset by Clear, so entries added during one migration remain for the next one in the
        /// same process.
        /// </summary>
        public static Dictionary<string, int> ProductCategories = new Dictionary<string, int>();

        /// <summary>
        /// Write-only. A new factory is used only for mappers not yet cached, so Clear must be
        /// called after setting it to rebuild mappers that were already read.
        /// </summary>
        public static ICodeMappingFactory CodeMappingFactory { set { _codeMappingFactory = value; } }

        public static AccountMapper NominalAccounts
        {
            // Created on first read; Clear sets it back to null so the next read starts a fresh
            // mapper.
            get { return _nominalaccounts ?? (_nominalaccounts = new AccountMapper()); }
        }

        public static ICodeMapper BankAccountCodes
        {
            // Like the other mapper properties, asks the current factory on first read and returns
            // that cached instance until Clear.
            get { return _bankcodes ?? (_bankcodes = _codeMappingFactory.GetBankAccountMapper()); }
        }
        
        public static ICodeMapper CurrencyKeys
        {
            get { return _currencykeys ?? (_currencykeys = _codeMappingFactory.GetCurrencyMapper()); }
        }

        public static ICodeMapper VatRates
        {
            get { return _vatRates ?? (_vatRates = _codeMappingFactory.GetTaxCodeMapper()); }
        }

        public static ICodeMapper SalesTaxRates
        {
            get { return _saleTaxRates ?? (_saleTaxRates = _codeMappingFactory.GetTaxCodeMapper()); }
        }

        public static ICodeMapper CustomerCodes
        {
            get { return _customercodes ?? (_customercodes = _codeMappingFactory.GetCustomerMapper()); }
        }

        public static ICodeMapper SupplierCodes
        {
            // Reading CustomerCodes here creates the customer mapper first if needed, and the
            // supplier mapper is built around that instance. After Clear, both are rebuilt on the
            // next read.
            get { return _suppliercodes ?? (_suppliercodes = _codeMappingFactory.GetSupplierMapper(CustomerCodes)); }
        }

        public static ICodeMapper ProductCodes
        {
            get { return _productcodes ?? (_productcodes = _codeMappingFactory.GetProductMapper()); }
        }

        #endregion

        /// <summary>
        /// Keeps the first maxlength characters, so ("ABCDEF", 4) gives "ABCD", and shorter input
        /// comes back unchanged. A null input throws when Length is read.
        /// </summary>
        public static string Truncate(string input, int maxlength)
        {
            if (input.Length > maxlength)
            {
                return input.Substring(0, maxlength);
            }

            return input;
        }

        /// <summary>
        /// Unlike Truncate, an over-long value is dropped entirely. ("ABCDEF", 4) records the area,
        /// import type, parent code, field and value through Status.WarnOfOmission and returns an
        /// empty string, while a value of exactly 4 characters is returned as is.
        /// </summary>
        public static string OmitAndWarn(StatusArea area, string fieldname, string fieldvalue, int maxlength, string importtype, string parentcode)
        {
            if (fieldvalue.Length <= maxlength)
            {
                return fieldvalue;
            }

            Status.WarnOfOmission(area, importtype, parentcode, fieldname, fieldvalue, maxlength);

            return "";
        }

        /// <summary>
        /// Defaults to the Sage 50 factory; the CodeMappingFactory setter replaces it.
        /// </summary>
        private static ICodeMappingFactory _codeMappingFactory = new Sage50CodeMappingFactory();

        /// <summary>
        /// Does nothing when the plugin has no mappings, or none for this type; otherwise it
        /// empties that type's records in place.
        /// </summary>
        public static void ClearMappedRecords(IExportPlugin exportPlugin, EMappingType mappingType)
        {
            if (exportPlugin.UserMappings == null)
            {
                return;
            }

            if (!exportPlugin.UserMappings.ContainsKey(mappingType))
            {
                return;
            }

            exportPlugin.UserMappings[mappingType].MappedRecords.Clear();
        }


        /// <summary>
        /// Each call copies the whole document to text through InnerXml and parses it again, so
        /// every lookup costs a full parse. The section is the first MappingType anywhere whose
        /// Type equals the enum name, for example 'VAT'. The result is the first
        /// DestinationOptionItem at any depth below it whose Id matches. A null document, a missing
        /// section or a missing item all give null.
        /// </summary>
        public static XElement GetMapping(XmlDocument mapping, EMappingType type, string id)
        {
            XElement xMapping = null;
            if (mapping != null)
            {
                var mappingXml = mapping.InnerXml;

                var xmap = XDocument.Parse(mappingXml);

                var xXmap = XElement.Load(xmap.CreateReader());

                var xePropList =
                    xXmap.XPathSelectElement(string.Format(CultureInfo.InvariantCulture,
                        "//MappingType[@Type = '{0}']", type));

                if (xePropList != null)
                {
                    xMapping =
                        xePropList.XPathSelectElement(string.Format(CultureInfo.InvariantCulture,
                            ".//DestinationOptionItem[@Id = '{0}']", id));
                }
            }

            return xMapping;
        }

        /// <summary>
        /// Same search as GetMapping, but matches the DestinationOptionItem's Key attribute instead
        /// of its Id.
        /// </summary>
        public static XElement GetMappingByKey(XmlDocument mapping, EMappingType type, string key)
        {
            XElement xMapping = null;
            if (mapping != null)
            {
                var mappingXml = mapping.InnerXml;
                var xMap = XDocument.Parse(mappingXml);
                var xXmap = XElement.Load(xMap.CreateReader());
                var xePropList =
                    xXmap.XPathSelectElement(string.Format(CultureInfo.InvariantCulture,
                        "//MappingType[@Type = '{0}']", type));
                if (xePropList != null)
                {
                    xMapping =
                        xePropList.XPathSelectElement(string.Format(CultureInfo.InvariantCulture,
                            ".//DestinationOptionItem[@Key = '{0}']", key));
                }
            }

            return xMapping;
        }

        /// <summary>
        /// Searches SourceItem elements by Id, which is a different element name from the
        /// SourceDataItem that GetSourceByKey matches.
        /// </summary>
        public static XElement GetSource(XmlDocument mapping, EMappingType type, string id)
        {
            XElement xSource = null;
            if (mapping != null)
            {
                var mappingXml = mapping.InnerXml;
                var xMap = XDocument.Parse(mappingXml);
                var xXmap = XElement.Load(xMap.CreateReader());
                var xePropList =
                    xXmap.XPathSelectElement(string.Format(CultureInfo.InvariantCulture,
                        "//MappingType[@Type = '{0}']", type));
                if (xePropList != null)
                {
                    xSource =
                        xePropList.XPathSelectElement(string.Format(CultureInfo.InvariantCulture,
                            ".//SourceItem[@Id = '{0}']", id));
                }
            }

            return xSource;
        }

        /// <summary>
        /// Returns the first SourceDataItem with this Key inside the type's section, or null for a
        /// null document or a missing section or item.
        /// </summary>
        public static XElement GetSourceByKey(XmlDocument mapping, EMappingType type, string key)
        {
            XElement xSource = null;
            if (mapping != null)
            {
                var mappingXml = mapping.InnerXml;

                var xMap = XDocument.Parse(mappingXml);

                var xXmap = XElement.Load(xMap.CreateReader());

                var xePropList =
                    xXmap.XPathSelectElement(string.Format(CultureInfo.InvariantCulture,
                        "//MappingType[@Type = '{0}']", type));

                if (xePropList != null)
                {
                    xSource =
                        xePropList.XPathSelectElement(string.Format(CultureInfo.InvariantCulture,
                            ".//SourceDataItem[@Key = '{0}']", key));
                }
            }

            return xSource;
        }

        /// <summary>
        /// Works in two steps, each parsing the document again. It finds the destination item by Id
        /// and takes its Key, then finds the SourceDataItem with that Key and returns its
        /// Description. For example, Id "3" with Key "T1" leads to the source whose Key is "T1". An
        /// empty string comes back when either item is missing.
        /// </summary>
        public static string GetSourceDescriptionFromMappedValue(XmlDocument mapping, EMappingType type, string id)
        {
            var xMapping = GetMapping(mapping, type, id);

            return xMapping == null ? string.Empty : GetSourceValueByKey(mapping, type, Safety.AttributeValue(xMapping, "Key"));
        }

        /// <summary>
        /// Description of the source item with this Key, or an empty string when none is found.
        /// </summary>
        public static string GetSourceValueByKey(XmlDocument mapping, EMappingType type, string key)
        {
            var xSource = GetSourceByKey(mapping, type, key);

            return xSource == null ? string.Empty : Safety.AttributeValue(xSource, "Description");
        }

        /// <summary>
        /// Description attribute of the destination item with this Id, or an empty string when no
        /// item matches.
        /// </summary>
        public static string GetMappedDescription(XmlDocument mapping, EMappingType type, string id)
        {
            var xMapping = GetMapping(mapping, type, id);

            return xMapping == null ? string.Empty : Safety.AttributeValue(xMapping, "Description");
        }

        /// <summary>
        /// MappedValue of the destination item found by Id; GetMappedValueByKey is the Key-based
        /// counterpart that the Exporting helpers use.
        /// </summary>
        public static string GetMappedValue(XmlDocument mapping, EMappingType type, string id)
        {
            var xMapping = GetMapping(mapping, type, id);

            return xMapping == null ? string.Empty : Safety.AttributeValue(xMapping, "MappedValue");
        }

        /// <summary>
        /// Returns an empty string when the document is null or when no DestinationOptionItem in
        /// the type's section has this Key.
        /// </summary>
        public static string GetMappedValueByKey(XmlDocument mapping, EMappingType type, string key)
        {
            var xMapping = GetMappingByKey(mapping, type, key);

            return xMapping == null ? string.Empty : Safety.AttributeValue(xMapping, "MappedValue");
        }

        /// <summary>
        /// Drops every cached mapper so that the next property read builds a new one from the
        /// current factory. ProductCategories and the factory itself are left as they are.
        /// </summary>
        public static void Clear()
        {
            _vatRates = null;
            _saleTaxRates = null;
            _customercodes = null;
            _suppliercodes = null;
            _productcodes = null;
            _currencykeys = null;
            _bankcodes = null;
            _nominalaccounts = null;
        }
    }
}
