/*
 * Holds process-wide migration settings and company details as static members that the migration
 * reads and writes throughout. A few values are derived on demand. MigrationDateTime is fixed on
 * its first read, and the opening balances posting date follows the end of the previous month
 * until it is set. The disk-space estimate adds a fixed empty-company size to the plugin's own
 * estimate and keeps the total for display. The error and warning logs are built from Status
 * messages of one severity. Clear resets only the export ID, the database path and IsIrish.
 */
using System;
using System.IO;
using System.Text;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Linq;
using System.Linq;

namespace Sage.UK.ZALVADOR.S50.Migration.Common 
{
    public static class SageMigration
    {
        #region Constants

        public const string CountryCodeUk = "GB";
        public const string CountryCodeIreland = "IE";
        public const string BaseCurrencyUK = "GBP";
        public const string BaseCurrencyIreland = "EUR";

        public static int CutoffAccount;
        public static int MispostingsAccount;

        public static string CompanyISOCountry;
        public static string CompanyISOBaseCurrency;
        public static int CompanyFinYearMonth;
        public static int CompanyFinYearYear;
        public static bool CompanyUsesMultipleCurrencies;

        public const string DefaultSalesAccount = "4000";
        public const string DefaultPurchaseAccount = "5000";

        public const string ProdMigrationDestination = "Sage";
        public const string ProdShortName = "Migration Tool (beta)";
        public const string ProdFullName = "Sage Migration Tool (beta)";

        /// <summary>
        /// Size in megabytes that GetEstDiskSpaceRequired adds to the plugin's estimate.
        /// </summary>
        public const int EmptySage50Size = 111; // 100+11
        public const string MappingsTag = "Mappings";

        #endregion Constants

        #region Variables

        public static string CompanyName = "";
        public static string CompanyGUID = "";
        public static string CompanySerial = "";
        public static short DefaultDepartmentRef = 0;

        /// <summary>
        /// Starts at 1 and is put back to 1 by Clear.
        /// </summary>
        public static int TransactionExportID = 1;

        private static DateTime? _migrationDateTime;
        private static bool _openingBalancesPostingDateSet = false;
        private static DateTime _openingBalancesPostingDate;

        private static double _estmatedDiskSpaceRequired;

        #endregion Variables

        #region Properties

        public static string CompanyAddress1 { get; set; }

        public static string CompanyAddress2 { get; set; }

        public static string CompanyCity { get; set; }

        public static string CompanyProvince { get; set; }

        public static string CompanyPostCode { get; set; }

        public static string CompanyCountry { get; set; }

        public static string CompanyPhone { get; set; }

        public static DateTime AccountsStartDate { get; set; }

        public static int NumberYearToExport { get; set; } = 0;

        public static bool ImportOpeningBalanceOnly { get; set; }

        public static bool ImportUsingLocalCoa { get; set; }

        public static string ImportLocalCoaSalesAcc { get; set; }

        public static string ImportLocalCoaPurchaseAcc { get; set; }

        /// <summary>
        /// Takes the local time on first read and returns that same instant afterwards; Clear does
        /// not reset it.
        /// </summary>
        public static DateTime MigrationDateTime
        {
            get
            {
                if (!_migrationDateTime.HasValue)
                {
                    _migrationDateTime = DateTime.Now;
                }

                return _migrationDateTime.Value;
            }
        }

        public static bool MigrateDepartments { get; set; }

        public static bool MigrateDepartmentSuffices { get; set; }

        public static bool UseSageCOA { get; set; }

        public static bool? IsIrish { get; set; }

        public static string SourceProductName
        {
            get;
            set;
        }

        public static string DestinationProductName
        {
            get;
            set;
        }

        public static string SageDataRootPath { get; set; }

        public static string SourceDataFolder { get; set; }

        public static string DestinationDataFolder { get; set; }

        private static string _outputFolder = string.Empty;

        /// <summary>
        /// Setting the folder creates it at once. A null or empty value fails the Exists check and
        /// then makes CreateDirectory throw.
        /// </summary>
        public static string OutputFolder
        {
            get
            {
                return _outputFolder;
            }

            set
            {
                _outputFolder = value;

                if (!Directory.Exists(_outputFolder))
                {
                    Directory.CreateDirectory(_outputFolder);
                }
            }
        }

        public static string CsvTransactionDataFile { get; set; }

        public static string LastFieldNameSet { get; set; }

        public static int NLSuspenseAccount { get; set; }

        public static bool SourceIsBackup { get; set; }

        public static bool ImportRequired { get; set; }

        public static bool ExportRequired { get; set; }

        public static bool ProductFilePatchHackRequired { get; set; }

        public static bool CanceledMigration { get; set; }

        /// <summary>
        /// Returns the end of the previous month
        /// </summary>
        public static DateTime EndOfPreviousMonth()
        {
            // Steps back one day from the first of the current month, at midnight. In January this
            // gives the last day of December of the year before.
            var startOfCurrentMonth = new DateTime(DateTime.Now.Year, DateTime.Now.Month, 1);
            return (startOfCurrentMonth.AddDays(-1));
        }

        /// <summary>
        /// Defaults to the end of the last month
        /// </summary>
        public static DateTime OpeningBalancesPostingDate
        {
            get
            {
                // Until a value is set, each read recomputes the end of the previous month, so the
                // result moves when the month changes. Once a value is set, it stays in use,
                // because nothing here clears the flag.
                return _openingBalancesPostingDateSet == false ? EndOfPreviousMonth() : _openingBalancesPostingDate;
            }

            set
            {
                _openingBalancesPostingDate = value;
                _openingBalancesPostingDateSet = true;
            }
        }

        /// <summary>
        /// When neither import nor export is required, all three of these are false.
        /// </summary>
        public static bool IsImportOnly => ImportRequired && !ExportRequired;
        public static bool IsExportOnly => ExportRequired && !ImportRequired;
        public static bool IsImportAndExport => ImportRequired && ExportRequired;

        public static double GetEstDiskSpaceRequired(IExportPlugin exportPlugin)
        {
            // Divides the plugin's byte count by 1048576 to get megabytes and adds the
            // empty-company size. For example, 52428800 bytes gives 50 + 111 = 161. The total is
            // kept for EstmatedDiskSpaceRequired.
            _estmatedDiskSpaceRequired = EmptySage50Size + exportPlugin.EstDiskSpaceRequired() / 1048576.0; // convert B to MB

            return _estmatedDiskSpaceRequired;
        }

        /// <summary>
        /// Formatted with "N" in the current culture, which gives two decimals and group
        /// separators; this reads 0 until GetEstDiskSpaceRequired has run.
        /// </summary>
        public static string EstmatedDiskSpaceRequired => _estmatedDiskSpaceRequired.ToString("N");

        public static string ErrorLog => BuildMessageLog(StatusMessageSeverity.Error);
        public static string WarningLog => BuildMessageLog(StatusMessageSeverity.Warn);
        public static bool HasErrors => Status.HasErrors;
        public static bool HasWarnings => Status.HasWarnings;

        public static string SphinxPath
        {
            get
            {
                var appPath = Application.StartupPath;

                // When the application runs from a folder whose path ends in "Plugins", the parent
                // folder is used instead, so ...\Tool\Plugins gives ...\Tool.
                return appPath.EndsWith("Plugins") ? Directory.GetParent(appPath).FullName : appPath;
            }
        }

        private static string _databasePath = string.Empty;

        /// <summary>
        /// Replaces the placeholders in caption with the product names. [DESTINATION] is left in
        /// the text when DestinationProductName is null or empty.
        /// </summary>
        public static string Rebrand(string caption)
        {
            var result = caption;

            result = result.Replace("[FULLNAME]", ProdFullName);
            result = result.Replace("[SHORTNAME]", ProdShortName);

            if (!string.IsNullOrEmpty(DestinationProductName))
            {
                result = result.Replace("[DESTINATION]", DestinationProductName);
            }

            return result;
        }

        /// <summary>
        /// Looks up the VAT mapping whose Key is the original rate as text. A stored -1 maps to the
        /// original rate plus 30, so 2 becomes 32. A missing or non-numeric value leaves TryParse's
        /// 0, so the result is 0.
        /// </summary>
        public static short GetMappedTaxCode(short origRate, XmlDocument docMapping)
        {
            int.TryParse(Mapping.GetMappedValueByKey(docMapping, EMappingType.VAT, origRate.ToStr()), out var mappedRate);

            if (mappedRate == -1)
            {
                mappedRate = origRate + 30;
            }

            return (short)mappedRate;
        }
        #endregion Properties

        #region Methods

        /// <summary>
        /// Writes one line per message in the form "Error: text" followed by CRLF. The namespace
        /// prefix is removed from each description so that type names read shorter.
        /// </summary>
        private static string BuildMessageLog(StatusMessageSeverity severity)
        {
            var messageLog = new StringBuilder();

            foreach (var message in Status.Messages.Where(message => message.Severity == severity))
            {
                messageLog.Append(message.Severity);
                messageLog.Append(": ");
                messageLog.Append(message.Description.Replace("Sage.UK.ZALVADOR.S50.Migration.", ""));
                messageLog.Append("\r\n");
            }

            return messageLog.ToString();
        }

        /// <summary>
        /// With no data root path set, reports enough space and 0 free. Otherwise it converts free
        /// bytes to megabytes and requires the estimate to be strictly smaller, so an equal amount
        /// fails.
        /// </summary>
        public static bool HasDiskSpace(double estDiskSpaceRequired, out double totalFreeDiskSpace)
        {
            if (string.IsNullOrEmpty(SageDataRootPath))
            {
                totalFreeDiskSpace = 0;

                return true;
            }

            totalFreeDiskSpace = CommonFunctions.TotalFreeDiskSpace(SageDataRootPath) / 1048576.0;

            return estDiskSpaceRequired < totalFreeDiskSpace;
        }

        /// <summary>
        /// XDocument.Element finds only the root, so CompanyInfo must be the root element. A
        /// missing root or another root name gives 0, and a missing version element gives 1.
        /// Otherwise the text is read with the current culture, and non-numeric text throws.
        /// </summary>
        public static decimal MigrationSchemaVersion(XDocument xDoc)
        {
            if (xDoc == null)
            {
                throw new ArgumentNullException("xDoc");
            }

            if (xDoc.Root == null)
            {
                return decimal.Zero;
            }

            var companyInfo = xDoc.Element("CompanyInfo");

            if (companyInfo == null)
            {
                return decimal.Zero;
            }

            var schemaVersion = companyInfo.Element("MigrationSchemaVersion");

            if (schemaVersion == null)
            {
                return decimal.One;
            }

            return Convert.ToDecimal(schemaVersion.Value);
        }

        /// <summary>
        /// Company details, MigrationDateTime and the posting date keep their values. IsIrish
        /// becomes false rather than null.
        /// </summary>
        public static void Clear()
        {
            TransactionExportID = 1;
            _databasePath = string.Empty;
            IsIrish = false;
        }

        #endregion Methods

        #region Enums

        /// <summary>
        /// Values are explicit, so this order is not the numeric order. In
        /// ControlAccountsDictionary, Undefined (-1) sorts first and DefaultPurchase (20) sorts
        /// last.
        /// </summary>
        public enum SdoControlTypes
        {
            DefaultPurchase = 20,
            Normal = 0,
            Bank = 1,
            DebtorsControl = 2,
            CreditorsControl = 3,
            DefaultBank = 4,
            VATonSales = 5,
            VATonPurchase = 6,
            SalesDiscount = 7,
            PurchaseDiscount = 8,
            RetainedEarnings = 9,
            DefaultSales = 10,
            Accruals = 11,
            Prepayments = 12,
            BadDebts = 13,
            Mispostings = 14,
            Suspense = 15,
            CreditCharges = 16,
            ExchangeRateVariance = 17,
            VATLiability = 18,
            ManualAdjustments = 19,
            /// <summary>
            /// No control type; never a real account's type.
            /// </summary>
            Undefined = -1
        }

        /// <summary>
        /// Column headings to match ListBoxItem.SubItems
        /// </summary>
        public enum EListColumn
        {
            /// <summary>
            /// Each member's position is the sub-item index it names, from Selected at 0 to
            /// SubmitValue at 15, so inserting a member shifts every later column.
            /// </summary>
            Selected,
            Name,
            GUID,
            Address,
            DataFolder,
            LastProcessed,
            Migrated,
            IfMigrated,
            Description,
            OutputFolder,
            Result,
            ErrorLog,
            ExportWarnLog,
            ImportWarnLog,
            SubmitKey,
            SubmitValue
        }

        #endregion Enums
    }
}
