/*
 * Maps a Sage 50 asset account class, passed as a decimal string, to one of four S1 category
 * codes. It parses the string and switches over the asset members of Sage50AccountTypeCA,
 * returning null for any class outside those groups. Its result can be passed to the inherited
 * GetMatchingOption, which looks the code up among options by their Code tag.
 */
using System;
using System.Diagnostics.CodeAnalysis;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    [ExcludeFromCodeCoverage]
    public class AssetAccountMapper : NominalAccountMapper
    {
        /// <summary>
        /// Returns the S1 account category code  based on the s50 account class.
        /// </summary>
        public override string GetS1AccountCategoryCode(string s50AccountClass)
        {
            // System.Convert.ToInt32 turns a null string into 0 but throws FormatException for
            // non-numeric text and OverflowException beyond Int32 range, so such input never
            // reaches the default branch.
            switch (System.Convert.ToInt32(s50AccountClass))
            {
                case (Int32)Sage50AccountTypeCA.AssetCurrAssetsTradeDebtorsCA:
                case (Int32)Sage50AccountTypeCA.AssetCurrAssetsInventoryCA:
                case (Int32)Sage50AccountTypeCA.AssetCurrAssetsPrepaymentsCA:
                case (Int32)Sage50AccountTypeCA.AssetCurrAssetsOtherCA:
                case (Int32)Sage50AccountTypeCA.AssetCurrAssetsGSTVATCA:
                case (Int32)Sage50AccountTypeCA.AssetCurrAssetsVATCA:
                case (Int32)Sage50AccountTypeCA.AssetCurrAssetsVATRefundCA:
                case (Int32)Sage50AccountTypeCA.AssetCurrAssetsPSTCA:
                case (Int32)Sage50AccountTypeCA.AssetCurrAssetsHSTCA:
                case (Int32)Sage50AccountTypeCA.AssetCurrAssetsDeferredIncomeCA:
                    return "CURRENT_ASSETS";

                case (Int32)Sage50AccountTypeCA.AssetCurrAssetsBankCheckingBankCA:
                case (Int32)Sage50AccountTypeCA.AssetCurrAssetsBankSavingsBankCA:
                case (Int32)Sage50AccountTypeCA.AssetCurrAssetsBankCreditCardCA:
                case (Int32)Sage50AccountTypeCA.AssetCurrAssetsPaymentsReceivedCA:
                    return "BANK";

                case (Int32)Sage50AccountTypeCA.AssetFixAssetsFixedAssetsCA:
                case (Int32)Sage50AccountTypeCA.AssetFixAssetsDepreciationCA:
                    return "FIXED_ASSETS";

                case (Int32)Sage50AccountTypeCA.AssetOtherAssetsLongTermInvestmentsCA:
                case (Int32)Sage50AccountTypeCA.AssetOtherAssetsInvestmentInSubsidiaryCA:
                    return "FUTURE_ASSETS";

                default:
                    // Unlisted classes yield null, and GetMatchingOption then finds an option only
                    // if its Code tag is itself null, since string.Equals treats two nulls as
                    // equal.
                    return null;
            }
        }
    }
}
