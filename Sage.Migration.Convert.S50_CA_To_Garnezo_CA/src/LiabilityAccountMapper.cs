/*
 * Maps a Sage 50 liability account class, given as a decimal string, to CURRENT_LIABILITY,
 * FUTURE_LIABILITY or LINE_OF_CREDIT, and returns null for anything else. It parses the string and
 * matches it against the liability members of Sage50AccountTypeCA. Bank-type liabilities such as
 * lines of credit and cards get their own category rather than being folded into current
 * liabilities.
 */
using System;
using System.Diagnostics.CodeAnalysis;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    [ExcludeFromCodeCoverage]
    public class LiabilityAccountMapper : NominalAccountMapper
    {
        /// <summary>
        /// Returns the S1 account category code  based on the s50 account class.
        /// </summary>
        public override string GetS1AccountCategoryCode(string s50AccountClass)
        {
            // Parsing happens before any case test, so malformed or out-of-range text throws from
            // System.Convert.ToInt32 instead of returning null, while a null string parses to 0.
            switch (System.Convert.ToInt32(s50AccountClass))
            {
                case (Int32)Sage50AccountTypeCA.LiabiCurrLiabTradeCreditorsCA:
                case (Int32)Sage50AccountTypeCA.LiabiCurrLiabOtherCA:
                case (Int32)Sage50AccountTypeCA.LiabiCurrLiabGSTVATCA:
                case (Int32)Sage50AccountTypeCA.LiabiCurrLiabPayrollTaxCA:
                case (Int32)Sage50AccountTypeCA.LiabiCurrLiabHealthFundCA:
                case (Int32)Sage50AccountTypeCA.LiabiCurrLiabPayrollDeductionsCA:
                case (Int32)Sage50AccountTypeCA.LiabiCurrLiabPensionFundCA:
                case (Int32)Sage50AccountTypeCA.LiabiCurrLiabProvidentFundCA:
                case (Int32)Sage50AccountTypeCA.LiabiCurrLiabRRSPDeductionCA:
                case (Int32)Sage50AccountTypeCA.LiabiCurrLiabSocialServicesCA:
                case (Int32)Sage50AccountTypeCA.LiabiCurrLiabUnionDuesCA:
                case (Int32)Sage50AccountTypeCA.LiabiCurrLiabPrepaymentsCA:
                    return "CURRENT_LIABILITY";

                case (Int32)Sage50AccountTypeCA.LiabiLongTermLiabLinesOfCreditMortgagesCA:
                case (Int32)Sage50AccountTypeCA.LiabiLongTermLiabNotesPayableCA:
                case (Int32)Sage50AccountTypeCA.LiabiLongTermLiabNotesandLoansPayableCA:
                case (Int32)Sage50AccountTypeCA.LiabiLongTermLiabOtherCA:
                case (Int32)Sage50AccountTypeCA.LiabiLongTermLiabDeferredIncomeCA:
                    return "FUTURE_LIABILITY";

                case (Int32)Sage50AccountTypeCA.LiabiBankLOCCA:
                case (Int32)Sage50AccountTypeCA.LiabiBankCardCA:
                case (Int32)Sage50AccountTypeCA.LiabiBankBankMemberCA:
						return "LINE_OF_CREDIT";

                default:
                    // Unlisted classes return null, leaving the caller with no category, and
                    // GetMatchingOption would then match only an option whose Code tag is null.
                    return null;
            }
        }
    }
}
