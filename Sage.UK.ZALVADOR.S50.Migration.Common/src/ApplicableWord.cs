/*
 * Holds one target word plus the source words that should translate to it, and tests an input word
 * against that list using shared comparison settings. The target value itself is always added as a
 * source word, and any word that already matches a listed word under the current settings is not
 * added again.
 */
using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class ApplicableWord : IApplicableWord
    {
        public string Value { get; set; }

        private readonly List<string> SourceWords = new List<string>();

        private readonly IApplicableWordCompareSettings _settings;

        public ApplicableWord(IApplicableWordCompareSettings settings, string value, params string[] sourceWords)
        {
            _settings = settings;
            Value = value;
            // The value is added first, so Compare matches the target word itself as well as its
            // alternatives.
            AddSourceWord(value);
            foreach (string word in sourceWords)
            {
                AddSourceWord(word);
            }
        }

        public void AddSourceWord(string word)
        {
            // Duplicates are judged with the same rules as Compare, so with case-insensitive
            // settings "Ltd" and "LTD" are stored once.
            if(!Compare(word))
            {
                SourceWords.Add(word);
            }
        }

        public bool Compare(string word)
        {
            return SourceWords.Any(listedWord => CompareWord(word, listedWord));
        }

        private bool CompareWord(string sourceWord, string compareWord)
        {
            string left = sourceWord;
            string right = compareWord;

            // With case-insensitivity and trailing-dot trimming both on, "ltd." and "LTD" both
            // become "LTD" and match.
            if(!_settings.CaseSensitive)
            {
                left = left.ToUpper();
                right = right.ToUpper();
            }

            if(_settings.IgnoreTrailingDot)
            {
                left = left.TrimEnd('.');
                right = right.TrimEnd('.');
            }

            return left == right;
        }
    }
}
