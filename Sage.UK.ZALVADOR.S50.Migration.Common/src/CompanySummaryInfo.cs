/*
 * Holds the name, identifier, version and database path of one company as plain settable
 * properties, filled through the constructor and exposed through ICompanySummaryInfo; it has no
 * logic or validation, so null or empty values pass through unchanged.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class CompanySummaryInfo : ICompanySummaryInfo
    {
        public string CompanyName { get; set; }

        public string CompanyIdentifier { get; set; }

        public string CompanyVersion { get; set; }

        public string DatabasePath { get; set; }

        public CompanySummaryInfo(string companyName, string companyIdentifier, string companyVersion, string databasePath)
        {
            CompanyName = companyName;
            CompanyIdentifier = companyIdentifier;
            CompanyVersion = companyVersion;
            DatabasePath = databasePath;
        }
    }
}
