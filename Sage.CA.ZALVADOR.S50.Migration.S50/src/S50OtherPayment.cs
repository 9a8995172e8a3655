/*
 * Holds one Sage 50 other-payment row together with its line items and tax lookup data. Field
 * aliases bind the properties to query columns, and GetDefaultQuery supplies the select restricted
 * by the fiscal date filter. PaymentMethodEnum derives the payment method from the flag columns.
 * AddTaxLookupInfo attaches tax details and totals, then has Sage50Helper update the line items
 * with them.
 */
using System;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Helper;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    public class S50OtherPayment : IRecord
    {
        [Field("lId")]
        public int Id { get; set; }

        [Field("lJourId")]
        public int JournalId { get; set; }

        [Field("dtJournal")]
        public DateTime Date { get; set; }

        [Field("sSource1")]
        public string PaymentNo { get; set; }

        [Field("sSource2")]
        public string sSource2 { get; set; }

        [Field("AccountNo")]
        public long BankAccountNo { get; set; }

        // Amount
        [Field("dInvAmt")]
        public decimal Amount { get; set; }

        [Field("lVenCusId")]
        public int VenCustId { get; set; }

        [Field("sName")]
        public string VenCustName { get; set; }

        [Field("lChqId")]
        public int ChequeID { get; set; }

        [Field("sSource3")]
        public string PaymentMethodReference { get; set; }

        [Field("bPdByCash")]
        public bool IsPaidByCash { get; set; }

        [Field("bPdbyCC")]
        public bool IsPaidByCredit { get; set; }

        [Field("bPaidByWeb")]
        public bool IsPaidByWeb { get; set; }

        [Field("bPdByDP")]
        public bool IsPaidByDirectPayment { get; set; }

        [Field("bUseMCurr")]
        public bool UseMultiCurrency { get; set; }

        [Field("bCashAccnt")]
        public bool IsCashBasisAccounting { get; set; }

        /// <summary>
        /// Flags are checked in a fixed order and the first true one wins: cash, credit card, web,
        /// direct payment, then a non-zero ChequeID. For example, IsPaidByCash true with ChequeID
        /// 12 gives CASH, and all flags false with ChequeID 0 gives PAY_LATER.
        /// </summary>
        public S50PaymentMethod PaymentMethodEnum
        {
            get
            {
                if (IsPaidByCash)
                    return S50PaymentMethod.CASH;

                if (IsPaidByCredit)
                    return S50PaymentMethod.CREDITCARD;

                if (IsPaidByWeb)
                    return S50PaymentMethod.ONLINEPAYMENT;

                if (IsPaidByDirectPayment)
                    return S50PaymentMethod.DIRECTDEPOSIT;

                if (ChequeID != 0)
                    return S50PaymentMethod.CHEQUE;

                return S50PaymentMethod.PAY_LATER;
            }
        }

        /// <summary>
        /// Contains Line Items for Invoice
        /// </summary>
        public List<S50OtherPaymentLineItem> LineItems { get; set; }

        public S50TaxLookupInfo TaxLookupInfo { get; set; }

        public void AddTaxLookupInfo(IList<S50TaxDetailLineInfo> s50TaxDetailLineInfos, IList<S50TaxTotalInfo> s50TaxTotalInfos)
        {
            // A fresh object replaces any earlier tax info. LineItems is passed as it stands at
            // this call, so it should already hold the lines.
            TaxLookupInfo = new S50TaxLookupInfo();
            TaxLookupInfo.TaxDetailLines = s50TaxDetailLineInfos;
            TaxLookupInfo.TaxTotal = s50TaxTotalInfos;
            Sage50Helper.UpdateTaxIncludedInPricePerLine(LineItems, TaxLookupInfo);
        }

        public Query GetDefaultQuery()
        {
            return new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_OTHER_PAYMENT"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() },
            };
        }
    }
}
