/*
 * Contract pairing a settable Value with AddSourceWord, which takes a string, and Compare, which
 * returns a bool for a string.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    public interface IApplicableWord
        {
        string Value { get; set; }

        void AddSourceWord(string word);
        bool Compare(string word);
        }

    }
