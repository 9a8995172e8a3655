/*
 * Pass-through word comparer: text comes back unchanged, added words are discarded, and
 * DefaultValue and EmptyValue are stored but never used, so null or empty input is returned as is.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class NullApplicableWordComparer : IApplicableWordComparer
    {
        public string DefaultValue { get; set; }

        public string EmptyValue { get; set; }

        public string SourceTextToTargetText(string sourceText)
        {
            return sourceText;
        }

        public void AddApplicableWord(IApplicableWord applicableWord)
        {
        }

        public void AddApplicableWord(string value, params string[] words)
        {
        }
    }
}
