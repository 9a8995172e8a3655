/*
 * Defines the header shared by invoice records. Column-bound fields cover the vendor or customer,
 * journal, amounts, payment flags, and mailing and shipping data. Unbound slots hold line items, a
 * prepayment line and tax lookups, which other code fills in. Concrete subclasses supply the
 * query. AddTaxLookupInfo attaches tax detail and total rows, then has
 * Sage50Helper.UpdateTaxIncludedInPricePerLine walk LineItems, so LineItems must be set first or
 * no in-price tax is computed. PaymentMethodEnum derives a single payment method from the flags
 * and the cheque id.
 */
using System;
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Helper;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public abstract class S50InvoiceBase : IRecord
    {
        /// <summary>
        /// Each concrete invoice type returns its own query; the base holds no SQL.
        /// </summary>
        public abstract Query GetDefaultQuery();
        [Field("lId")]
        public int Id { get; set; }
        [Field("lVenCusId")]
        public int VendCustId { get; set; }
        /// <summary>
        /// ContactName carries this same sName column name, so both properties name one column.
        /// </summary>
        [Field("sName")]
        public string VendCustName { get; set; }
        [Field("dtJournal")]
        public DateTime JournalDate { get; set; }
        [Field("sSource1")]
        public string InvoiceNo { get; set; }
        [Field("sSource2")]
        public string PaymentMethodReference { get; set; }
        [Field("sSource3")]
        public string Source3 { get; set; }
        [Field("lChqId")]
        public int ChequeID { get; set; }
        [Field("lJourId")]
        public int JournalId { get; set; }
        [Field("dInvAmt")]
        public decimal InoviceTotal { get; set; }
        [Field("bCashTrans")]
        public bool InvoicePaidOnPost { get; set; }
        [Field("lPPId")]
        public int PrepaymentId { get; set; }
        [Field("dPrePAmt")]
        public decimal PrepaidAmount { get; set; }
        [Field("fDiscPer")]
        public decimal DiscPercent { get; set; }
        [Field("dDiscAmt")]
        public decimal DiscAmount { get; set; }
        /// <summary>
        /// Has no Field attribute and so no column of its own; it is null until something assigns
        /// it.
        /// </summary>
        public S50ReceiptPaymentLineItemBase PrepaymentLineItem { get; set; }
        [Field("lAcctId")]
        public string BankAccountNo { get; set; }

        [Field("sCurrCode")]
        public string CurrencyCode { get; set; }

        [Field("sName")]
        public string ContactName { get; set; }

        [Field("nNetDay")]
        public int NetDay { get; set; }

        [Field("sComment")]
        public string Comment { get; set; }
        [Field("bUseMailAd")]
        public bool UseMailingAddress { get; set; }
        [Field("bPdByCash")]
        public bool IsPaidByCash { get; set; }
        [Field("bPdbyCC")]
        public bool IsPaidByCredit { get; set; }
        [Field("bPaidByWeb")]
        public bool IsPaidByWeb { get; set; }
        [Field("bPdByDP")]
        public bool IsPaidByDirectPayment { get; set; }
        [Field("bDiscBfTax")]
        public bool IsDiscountBeforeTax { get; set; }
        [Field("bUseMCurr")]
        public bool UseMultiCurrency { get; set; }
        [Field("bCashAccnt")]
        public bool IsCashBasisAccounting { get; set; }
        [Field("lUGSAcctId")]
        public int UGSAcctId { get; set; }
        [Field("CusTr_Date")]
        public DateTime CusTr_Date { get; set; }
        [Field("CusTr_TranType")]
        public int CusTr_TransType { get; set; }
        [Field("CusTr_Amount")]
        public decimal CusTr_Amount { get; set; }
        #region Mailing information

        [Field("sStreet1")]
        public string MailingStreet1 { get; set; }
        [Field("sStreet2")]
        public string MailingStreet2 { get; set; }
        [Field("sCity")]
        public string MailingCity { get; set; }
        [Field("sProvState")]
        public string MailingProvState { get; set; }
        [Field("sCountry")]
        public string MailingCountry { get; set; }
        [Field("sPostalZip")]
        public string MailingPostalZip { get; set; }
        [Field("sPhone1")]
        public string MailingPhone1 { get; set; }
        [Field("sPhone2")]
        public string MailingPhone2 { get; set; }
        [Field("sFax")]
        public string MailingFax { get; set; }
        [Field("sEmail")]
        public string MailingEmail { get; set; }

        /// <summary>
        /// Like TaxLookupInfo, it has no Field attribute. AddTaxLookupInfo reads it to compute
        /// in-price tax, and a null value makes that step do nothing.
        /// </summary>
        public IEnumerable<S50InvoiceLineItem> LineItems { get; set; }
        public S50TaxLookupInfo TaxLookupInfo { get; set; }


        #endregion

        #region Shipping information

        [Field("sShipTo1")]
        public string Shipping1 { get; set; }
        [Field("sShipTo2")]
        public string Shipping2 { get; set; }
        [Field("sShipTo3")]
        public string Shipping3 { get; set; }
        [Field("sShipTo4")]
        public string Shipping4 { get; set; }
        [Field("sShipTo5")]
        public string Shipping5 { get; set; }
        [Field("sShipTo6")]
        public string Shipping6 { get; set; }

        #endregion

        /// <summary>
        /// Replaces any earlier TaxLookupInfo, then updates each line's TaxAmountIncludedInPrice.
        /// The helper adds to that amount rather than resetting it, so a second call on the same
        /// invoice counts in-price tax again. For a taxed line that has a known tax code but no
        /// detail row, generated rows are appended to s50TaxDetailLineInfos itself. That list must
        /// therefore be non-null and accept Add, and the caller sees it grow.
        /// </summary>
        public void AddTaxLookupInfo(IList<S50TaxDetailLineInfo> s50TaxDetailLineInfos, IList<S50TaxTotalInfo> s50TaxTotalInfos)
        {
            TaxLookupInfo = new S50TaxLookupInfo();
            TaxLookupInfo.TaxDetailLines = s50TaxDetailLineInfos;
            TaxLookupInfo.TaxTotal = s50TaxTotalInfos;
            Sage50Helper.UpdateTaxIncludedInPricePerLine(LineItems, TaxLookupInfo);
        }

        /// <summary>
        /// Flags are checked in a fixed order and the first one set wins, so an invoice with
        /// IsPaidByCash and a non-zero ChequeID gives CASH, not CHEQUE. ChequeID counts only when
        /// no flag is set. With no flag set and ChequeID 0, the result is PAY_LATER.
        /// </summary>
        public S50PaymentMethod PaymentMethodEnum
        {
            get
            {
                if (IsPaidByCash)
                {
                    return S50PaymentMethod.CASH;
                }
                else if (IsPaidByCredit)
                {
                    return S50PaymentMethod.CREDITCARD;
                }
                else if (IsPaidByWeb)
                {
                    return S50PaymentMethod.ONLINEPAYMENT;
                }
                else if (IsPaidByDirectPayment)
                {
                    return S50PaymentMethod.DIRECTDEPOSIT;
                }
                else if (ChequeID != 0)
                {
                    return S50PaymentMethod.CHEQUE;
                }
                else
                {
                    return S50PaymentMethod.PAY_LATER;
                }
            }
        }
    }
}
