/*
 * Holds the company details chosen in the wizard and renders them as a confirmation tree node.
 * Optional VAT and opening-balance lines are added only when they have values, and a financial
 * year start that cannot form a valid date gets a fallback node instead of an exception.
 */
using System;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class CompanySettingsModel : IPageContent, IPageContentToConfirm
    {
        public string PageName { get; set; }
        public string CompanyName { get; set; }
        /// <summary>
        /// Read as a zero-based month, because ContentToConfirm adds 1 before building the date.
        /// </summary>
        public int FinancialYearMonth { get; set; }
        public int FinancialYearYear { get; set; }
        public DateTime OpeningBalancesPostingDate { get; set; }

        public string ISOBaseCurrency { get; set; }
        public string ISOCountry { get; set; }
        public string VatNumber { get; set; }
        public string VatCountry { get; set; }

        public TreeNode ContentToConfirm()
        {
            var ret = new TreeNode("#ConfirmationPage_CompanySettings#");
            ret.Nodes.Add(new TreeNode("#ConfirmationPage_CompanyName# " + CompanyName));
            ret.Nodes.Add(new TreeNode("#ConfirmationPage_BaseCurrency# " + ISOBaseCurrency));
            ret.Nodes.Add(new TreeNode("#ConfirmationPage_Country# " + ISOCountry));
            // The VAT lines are added only when non-empty, so a company with no VAT details shows
            // neither line.
            if (!string.IsNullOrEmpty(VatCountry)) ret.Nodes.Add(new TreeNode("VATCountry: " + VatCountry));
            if (!string.IsNullOrEmpty(VatNumber)) ret.Nodes.Add(new TreeNode("VATNumber: " + VatNumber));
            try
            {
                // Builds the first day of the financial year: month 3 and year 2020 give 1 April
                // 2020. A month outside 0–11, or an invalid year, makes the DateTime constructor
                // throw.
                ret.Nodes.Add(new TreeNode("#ConfirmationPage_FinancialStartDate# " + new DateTime(FinancialYearYear, FinancialYearMonth + 1, 1).ToLongDateString()));
            }
            catch (Exception)
            {
                // Any failure building the date is caught, so an invalid start date still adds a
                // node to the tree.
                ret.Nodes.Add(new TreeNode("#ConfirmationPage_InvalidFinancialStartDate# ", FinancialYearYear, FinancialYearMonth));
            }            
            // DateTime.MinValue is treated as "not set", and no posting-date line is shown for it.
            if (OpeningBalancesPostingDate != DateTime.MinValue)
                ret.Nodes.Add(new TreeNode("#ConfirmationPage_OpeningBalancePostDate# " + OpeningBalancesPostingDate.ToLongDateString()));
            return ret;
        }
    }
}
