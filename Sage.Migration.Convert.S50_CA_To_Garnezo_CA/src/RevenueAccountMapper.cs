using System;
using System.Diagnostics.CodeAnalysis;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    /// <summary>
    /// Every revenue class maps to one category.
    /// </summary>
    [ExcludeFromCodeCoverage]
    public class RevenueAccountMapper : NominalAccountMapper
    {
        /// <summary>
        /// Returns the S1 account category code  based on the s50 account class.
        /// </summary>
        public override string GetS1AccountCategoryCode(string s50AccountClass)
        {
            // The class is ignored and never parsed, so any input, including null, yields SALES.
            return "SALES";
        }
    }
}
