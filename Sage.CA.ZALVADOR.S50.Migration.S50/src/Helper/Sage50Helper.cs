/*
 * Static helpers that classify account groups, turn numeric customer and vendor transaction types
 * into S50TranType names, test whether a tax revision lies in a range, and sign journal amounts.
 * They also work out how much of each invoice line's tax is included in its price. That routine
 * reads ExportGlobals.S50CompanyTaxes and the invoice's tax detail rows, and uses
 * IsTaxRevisionInRange to pick the applicable revision. It writes TaxAmountIncludedInPrice and any
 * generated detail rows back into its inputs.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Helper
{
    public class Sage50Helper
    {
        /// <summary>
        /// Compares without case, so "asset" counts; null or any other group gives false.
        /// </summary>
        public static bool IsAccountDebitType(string accountGroup)
        {
            return string.Equals(accountGroup, "ASSET", StringComparison.OrdinalIgnoreCase)
                || string.Equals(accountGroup, "EXPENSE", StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>
        /// Any code not listed gives "UNKNOWN" instead of throwing.
        /// </summary>
        public static string GetCustomerTranType(int tranType)
        {
            switch (tranType)
            {
                case (int)S50CustomerTranType.INVOICE:
                    return S50TranType.INVOICE.ToString();
                case (int)S50CustomerTranType.PAYMENT_RECEIPT:
                    return S50TranType.PAYMENT_RECEIPT.ToString();
                case (int)S50CustomerTranType.DISCOUNT:
                    return S50TranType.DISCOUNT.ToString();
                case (int)S50CustomerTranType.OTHER_PAYMENTS:
                    return S50TranType.OTHER_PAYMENTS.ToString();
                case (int)S50CustomerTranType.DEPOSIT:
                    return S50TranType.DEPOSIT.ToString();
                default:
                    return S50TranType.UNKNOWN.ToString();
            }
        }

        /// <summary>
        /// Same as the customer mapping, plus REMMITTANCE and CLIC_REVENUE.
        /// </summary>
        public static string GetVendorTranType(int tranType)
        {
            switch (tranType)
            {
                case (int)S50VendorTranType.INVOICE:
                    return S50TranType.INVOICE.ToString();
                case (int)S50VendorTranType.PAYMENT_RECEIPT:
                    return S50TranType.PAYMENT_RECEIPT.ToString();
                case (int)S50VendorTranType.DISCOUNT:
                    return S50TranType.DISCOUNT.ToString();
                case (int)S50VendorTranType.OTHER_PAYMENTS:
                    return S50TranType.OTHER_PAYMENTS.ToString();
                case (int)S50VendorTranType.DEPOSIT:
                    return S50TranType.DEPOSIT.ToString();
                case (int)S50VendorTranType.REMMITTANCE:
                    return S50TranType.REMMITTANCE.ToString();
                case (int)S50VendorTranType.CLIC_REVENUE:
                    return S50TranType.CLIC_REVENUE.ToString();
                default:
                    return S50TranType.UNKNOWN.ToString();
            }
        }

        /// <summary>
        /// Each line with non-zero tax and a matching company tax is handled one of two ways. If
        /// the line has no detail rows, its tax is split by rate; otherwise the existing rows are
        /// used. Either way, in-price shares are added to TaxAmountIncludedInPrice, never reset.
        /// </summary>
        public static void UpdateTaxIncludedInPricePerLine(IEnumerable<S50InvoiceLineItem> lineItems, S50TaxLookupInfo taxLookupInfo)
        {
            if (lineItems == null) return;
            foreach (var lineItem in lineItems)
            {
                if (lineItem.TaxAmount == 0)
                    continue;

                // SingleOrDefault throws if two company taxes share the id with overlapping
                // revisions. A null S50CompanyTaxes gives null, and the line is skipped.
                var tax =
                    ExportGlobals.S50CompanyTaxes?.SingleOrDefault(
                        x =>
                            x.Id == lineItem.TaxCodeId &&
                            IsTaxRevisionInRange(lineItem.TaxRevision.ToString(), x.FirstRev.ToString(),
                                x.LastRev.ToString()));

                if (tax == null)
                    continue;

                var taxLookups = taxLookupInfo?.TaxDetailLines?
                    .Where(x => x.LineNum == lineItem.LineNo)
                    .ToList();

                // Shares the line's tax by rate. Example: TaxAmount 13.00 with rates 5 and 8 gives
                // 13*5/13 = 5.00 and 13*8/13 = 8.00. If at least one detail matches and the rates
                // sum to 0, the division throws DivideByZeroException.
                if (taxLookups == null || (taxLookups.Count == 0))
                {
                    var taxDetailsLookUp = tax.TaxDetails
                        .Where(x =>
                            IsTaxRevisionInRange(lineItem.TaxRevision.ToString(), x.FirstRev.ToString(),
                                x.LastRev.ToString()))
                        .ToList();

                    //Build up sum
                    var sumOfTaxRate = taxDetailsLookUp.Sum(x => x.TaxRate);

                    foreach (var taxDetail in taxDetailsLookUp)
                    {
                        //make sure only take the right revision 
                        if (!IsTaxRevisionInRange(lineItem.TaxRevision.ToString(), taxDetail.FirstRev.ToString(),
                            taxDetail.LastRev.ToString()))
                            continue;

                        var taxAmount = Math.Round(lineItem.TaxAmount*taxDetail.TaxRate/sumOfTaxRate, 2,
                            MidpointRounding.AwayFromZero);

                        if (taxDetail.IncludedInPrice)
                        {
                            lineItem.TaxAmountIncludedInPrice += taxAmount;
                        }

                        // Each generated row is appended to taxLookupInfo.TaxDetailLines, so this
                        // path needs a non-null taxLookupInfo and list.
                        var taxDetailLine = new S50TaxDetailLineInfo();
                        taxDetailLine.ITRecId = lineItem.lITRecId;
                        taxDetailLine.LineNum = lineItem.LineNo;
                        taxDetailLine.TaxAuthId = taxDetail.TaxAuthId;
                        taxDetailLine.TaxAmount = taxAmount;
                        taxLookupInfo.TaxDetailLines.Add(taxDetailLine);
                    }

                    continue;
                }

                // Existing rows keep their stored amounts; only the in-price flag comes from the
                // company tax. Rows whose authority has no detail for this revision add nothing.
                foreach (var taxDetailLine in taxLookups)
                {
                    // Throws if two details for one authority cover the same revision.
                    var taxAuthority = tax.TaxDetails.SingleOrDefault(x =>
                        x.TaxAuthId == taxDetailLine.TaxAuthId
                        && IsTaxRevisionInRange(lineItem.TaxRevision.ToString(), x.FirstRev.ToString(),
                            x.LastRev.ToString()));
                    if (taxAuthority != null && taxAuthority.IncludedInPrice)
                    {
                        lineItem.TaxAmountIncludedInPrice += taxDetailLine.TaxAmount;
                    }
                }
            }
        }

        /// <summary>
        /// Bounds are inclusive: revision 3 with range 1 to 3 is true, and 4 is false. Blank, null
        /// or unparsable text, including values beyond the int range, returns false instead of
        /// throwing.
        /// </summary>
        public static bool IsTaxRevisionInRange(string taxRevision, string firstRevision, string lastRevision)
        {
            if (string.IsNullOrWhiteSpace(taxRevision))
                return false;
            if (string.IsNullOrWhiteSpace(firstRevision))
                return false;
            if (string.IsNullOrWhiteSpace(lastRevision))
                return false;

            try
            {
                var first = int.Parse(firstRevision);
                var last = int.Parse(lastRevision);
                var current = int.Parse(taxRevision);
                return (first <= current) && !(current > last);
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Keeps debitAmount for ASSET and EXPENSE and negates it for any other group, so 100
        /// becomes -100. Unlike IsAccountDebitType, the comparison is case-sensitive.
        /// </summary>
        public static decimal GetJournalAmountByAccountType(long accountID, decimal debitAmount)
        {
            var helper = new AccountCategoryMappingHelper();
            if (!(helper.GetS50AccountGroup(accountID) == "ASSET" || helper.GetS50AccountGroup(accountID) == "EXPENSE"))
            {
                return (-1)*debitAmount;
            }
            return debitAmount;
        }
    }
}
