/*
 * Comparer contract that takes applicable words as objects, or as a value with a params list of
 * words that may be empty, and turns source text into target text, with settable DefaultValue and
 * EmptyValue strings.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    public interface IApplicableWordComparer
        {
        string DefaultValue { get; set; }
        string EmptyValue { get; set; }

        string SourceTextToTargetText(string sourceText);
        void AddApplicableWord(IApplicableWord applicableWord);
        void AddApplicableWord(string value, params string[] words);
        }

    }
