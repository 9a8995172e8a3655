/*
 * Four read-only strings summarising a company: name, identifier, version and database path.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    public interface ICompanySummaryInfo
        {
        string CompanyName { get; }
        string CompanyIdentifier { get; }
        string CompanyVersion { get; }
        string DatabasePath { get; }
        }

    }
