namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    /// <summary>
    /// Sage 50 account classes, by the class number the source gives in the "AccountClass" tag of a
    /// nominal account (see AccountCategoryAsset and AccountCategoryLiability in the source
    /// plug-in). Asset and liability classes are numbered separately, so the two groups share
    /// numbers.
    /// </summary>
    public enum Sage50AccountTypeCA
    {
        AssetCurrAssetsVATCA = 0,
        AssetCurrAssetsPaymentsReceivedCA = 1,
        AssetCurrAssetsBankCheckingBankCA = 2,
        AssetCurrAssetsBankCreditCardCA = 3,
        AssetCurrAssetsTradeDebtorsCA = 4,
        AssetCurrAssetsGSTVATCA = 5,
        AssetCurrAssetsInventoryCA = 6,
        AssetCurrAssetsOtherCA = 7,
        AssetFixAssetsFixedAssetsCA = 8,
        AssetCurrAssetsHSTCA = 9,
        AssetCurrAssetsBankSavingsBankCA = 20,
        AssetCurrAssetsPSTCA = 21,
        AssetCurrAssetsVATRefundCA = 22,
        AssetCurrAssetsPrepaymentsCA = 23,
        AssetCurrAssetsDeferredIncomeCA = 24,
        AssetOtherAssetsLongTermInvestmentsCA = 25,
        AssetFixAssetsDepreciationCA = 26,
        AssetOtherAssetsInvestmentInSubsidiaryCA = 27,

        LiabiCurrLiabHealthFundCA = 0,
        LiabiBankBankMemberCA = 1,
        LiabiBankLOCCA = 2,
        LiabiBankCardCA = 3,
        LiabiCurrLiabTradeCreditorsCA = 4,
        LiabiCurrLiabOtherCA = 5,
        LiabiCurrLiabPensionFundCA = 6,
        LiabiCurrLiabProvidentFundCA = 7,
        LiabiLongTermLiabLinesOfCreditMortgagesCA = 8,
        LiabiCurrLiabRRSPDeductionCA = 9,
        LiabiCurrLiabGSTVATCA = 20,
        LiabiCurrLiabPayrollTaxCA = 21,
        LiabiCurrLiabPayrollDeductionsCA = 22,
        LiabiCurrLiabSocialServicesCA = 23,
        LiabiCurrLiabUnionDuesCA = 24,
        LiabiCurrLiabPrepaymentsCA = 25,
        LiabiLongTermLiabNotesandLoansPayableCA = 26,
        LiabiLongTermLiabDeferredIncomeCA = 27,
        LiabiLongTermLiabOtherCA = 28,
        LiabiLongTermLiabNotesPayableCA = 29
    }
}
