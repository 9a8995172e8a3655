using System;
using System.Collections.Generic;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    /// <summary>
    /// Maps S50 account categories to S1 categories and picks an S1 account for a category.
    /// </summary>
    public interface INominalAccountMapper
    {
        /// <summary>
        /// Gets equivalent S1 account category code from a given S50 account category code
        /// </summary>
        /// <param name="s50AccountClass">S50 account category code</param>
        /// <returns>S1 account category code</returns>
        string GetS1AccountCategoryCode(string s50AccountClass);

        /// <summary>
        /// Returns matching nominal account item based on a S1 account category code.
        /// </summary>
        /// <param name="categoryCode">S1 Account Category Code</param>
        /// <param name="optionList">List of available accounts</param>
        /// <returns>A matching Nominal Account</returns>
        IIndexItem GetMatchingOption(string categoryCode, IEnumerable<IIndexItem> optionList);
    }

    /// <summary>
    /// Turns a plain string into an encrypted string.
    /// </summary>
    public interface IEncryptor {
        /// <summary>
        /// Encrypt a string.
        /// </summary>
        /// <param name="plainString">The string to encrypt</param>
        /// <returns>An encrypted string</returns>
        String Encrypt(String plainString);
    }
}
