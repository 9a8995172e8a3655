/*
 * Translates free text to a target word by testing it against a list of ApplicableWord entries
 * that share one set of comparison settings. Empty input gives EmptyValue, the first entry whose
 * source words match gives its Value, and otherwise the input or DefaultValue is returned as the
 * settings choose. Entries are checked in the order they were added.
 */
using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class ApplicableWordComparer : IApplicableWordComparer
    {
        public string DefaultValue { get; set; }

        public string EmptyValue { get; set; }

        private readonly List<IApplicableWord> ApplicableWords = new List<IApplicableWord>();

        private readonly IApplicableWordCompareSettings _settings;

        public ApplicableWordComparer(IApplicableWordCompareSettings settings)
        {
            _settings = settings;
        }

        public ApplicableWordComparer(IApplicableWordCompareSettings settings, string defaultValue, string emptyValue)
            : this(settings)
        {
            DefaultValue = defaultValue;
            EmptyValue = emptyValue;
        }

        public string SourceTextToTargetText(string sourceText)
        {
            if (string.IsNullOrEmpty(sourceText))
            {
                return EmptyValue;
            }

            // Returns on the first match, so when two entries share a source word the one added
            // earlier wins.
            foreach (var word in ApplicableWords.Where(aw => aw.Compare(sourceText)))
            {
                return word.Value;
            }

            return _settings.NoMatchReturnsValuePassedIn ? sourceText : DefaultValue;
        }

        public void AddApplicableWord(IApplicableWord applicableWord)
        {
            // Uniqueness is by exact, case-sensitive Value, whatever the comparison settings say.
            if(!ApplicableWordExists(applicableWord.Value))
            {
                ApplicableWords.Add(applicableWord);
            }
        }

        public void AddApplicableWord(string value, params string[] words)
        {
            // The new word is built with the comparer's own settings so it compares the same way
            // as the existing entries.
            IApplicableWord applicableWord = new ApplicableWord(_settings, value, words);
            AddApplicableWord(applicableWord);
        }

        private bool ApplicableWordExists(string word)
        {
            return ApplicableWords.Any(listedWord => word == listedWord.Value);
        }
    }
}
