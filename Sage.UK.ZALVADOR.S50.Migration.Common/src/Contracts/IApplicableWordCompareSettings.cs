/*
 * Three settable Boolean flags, CaseSensitive, IgnoreTrailingDot and NoMatchReturnsValuePassedIn,
 * used to configure word comparison.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    public interface IApplicableWordCompareSettings
        {
        bool CaseSensitive { get; set; }
        bool IgnoreTrailingDot { get; set; }
        bool NoMatchReturnsValuePassedIn { get; set; }
        }

    }
