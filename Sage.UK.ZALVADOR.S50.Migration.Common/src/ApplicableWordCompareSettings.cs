/*
 * Option holder for word comparison: case sensitivity, trailing-dot trimming, and whether an
 * unmatched input is returned unchanged instead of a default. Every flag is false unless set.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class ApplicableWordCompareSettings : IApplicableWordCompareSettings
    {
        public bool CaseSensitive { get; set; }

        public bool IgnoreTrailingDot { get; set; }

        public bool NoMatchReturnsValuePassedIn { get; set; }

        public ApplicableWordCompareSettings()
        {
        }

        /// <summary>
        /// Callers that pass no arguments get the parameterless constructor; either way all three
        /// flags start false.
        /// </summary>
        public ApplicableWordCompareSettings(bool caseSensitive = false, bool ignoreTrailingDot = false, bool noMatchReturnsValuePassedIn = false)
        {
            CaseSensitive = caseSensitive;
            IgnoreTrailingDot = ignoreTrailingDot;
            NoMatchReturnsValuePassedIn = noMatchReturnsValuePassedIn;
        }
    }
}
