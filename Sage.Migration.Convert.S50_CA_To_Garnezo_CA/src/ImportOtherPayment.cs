using System;
using System.Collections.Generic;
using System.Linq;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using OtherPayment = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.OtherPayment;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    /// <summary>
    /// Importer for other payment.
    /// </summary>
    public class ImportOtherPayment : ImportEntityBase
    {        
        // store off the bills/receipts to be imported later
        private List<OtherPayment> _paymentList;

        // Contains JournalEntry's created from unexpected JE in S50.
        private List<Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal> _journalList;
        
        /// <summary>
        /// Indicates whether the transaction can be discarded in OffSet
        /// </summary>
        protected override bool CanDiscardTransaction
        {
            get { return true; }
        }

        protected override void ResetEntities()
        {
            _paymentList = new List<OtherPayment>();
            _journalList = new List<Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal>();
        }

        protected override void VerifyPreCondition(ISourceEntity source)
        {
            // Only the payment source type is checked; any other source passes without validation.
            if (!(source is Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.OtherPayment data))
            {
                return;
            }
            
            // Not supported scenario
            if (data.UseMultiCurrency)
            {
                ConvertHelper.ThrowValidationException(data.GetIdentifiableInfo(), ResourceUtil.GetString("Message_NotSupported_MultiCurrency"), true);
            }

            if (data.IsCashBasisAccounting)
            {
                ConvertHelper.ThrowValidationException(data.GetIdentifiableInfo(), ResourceUtil.GetString("Message_NotSupported_CashBasis"), true);
            }
        }

        /// <summary>
        /// Process the Entity.
        /// </summary>
        protected override bool ProcessEntity(ISourceEntity source)
        {
            if (!(source is Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.OtherPayment data))
            {
                return false;
            }

            return ProcessOtherPayment(data);
        }

        /// <summary>
        /// Save the entity to provision memory.
        /// </summary>
        /// <param name="source">Source entity to save.</param>
        protected override void SaveEntity(ISourceEntity source)
        {
            // import the bill/receipts
            if (_paymentList != null)
            {
                foreach (OtherPayment p in _paymentList)
                {
                    // add bill 
                    ConvertHelper.AddOtherPayment(this.Entity, p);
                }
            }

            // insert JournalEntry's
            if (_journalList != null)
            {
                foreach (Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal j in _journalList)
                {
                    ConvertHelper.AddJournalEntry(this.Entity, j);
                }
            }
        }

        protected override void OffsetEntity(ISourceEntity source, bool importJournalEntryOnly)
        {
            OffsetDuplicatedBalances(source as Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.OtherPayment, importJournalEntryOnly);
        }

        #region Bill/Receipt

        private bool ProcessOtherPayment(Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.OtherPayment data)
        {
            // A record with no lines produces nothing and reports false.
            if (data.LineItems == null || data.LineItems.Count == 0)
            {
                return false;
            }

            // Verify the vendor/customer id
            GetVerifyVendorId(data.VendorCustomerId.ToString());

            // Check data validity
            //Obtaining all the LineItems that has an amount of zero, but not a tax amount of zero
            if (data.LineItems.Any(x => x.TotalLineAmount == 0
                && x.TaxAmountIncludedInPrice != 0))
         
            {
                ConvertHelper.ThrowValidationException(data.GetIdentifiableInfo(), "Not supporting zero amount with non-zero tax amount!");
            }

            // Non-negative lines become one outgoing payment and negative lines become one
            // incoming receipt, so a single source record can produce both.
            IEnumerable<OtherPaymentLineItem> toInvoiceLines = data.LineItems.Where(x => x.TotalLineAmount >= 0);
            IEnumerable<OtherPaymentLineItem> fromInvoiceLines = data.LineItems.Where(x => x.TotalLineAmount < 0);

            // AR Invoice, line item amounts greater than or equal to zero.
            if (toInvoiceLines != null && toInvoiceLines.Count() > 0)
            {
                // calculate tax adjustments line base on negative tax amount.
                List<BelviVanTaxAdjustmentLine> taxAdjLines = new List<BelviVanTaxAdjustmentLine>();

                // all the lines should have the same address
                string province = ConvertHelper.DetermineProvinceByTaxes(data.GetIdentifiableInfo(), toInvoiceLines, Entity.business_address.county);

                // create the belvivan other payment
                OtherPayment payment = CreateOtherPayment(data);
                payment.tax_address_region_id = BelviVanImportHelper.GetTaxAddressRegionId(province);
                payment.contact_id = ConvertHelper.VerifyOneTimeContactWithProvince(Entity, payment.contact_id, province);

                foreach (OtherPaymentLineItem lineItem in toInvoiceLines)
                {
                    // ignore zero line
                    if ((lineItem.TotalLineAmount == decimal.Zero) && (lineItem.TaxAmount == decimal.Zero))
                    {
                        continue;
                    }

                    PaymentLine paymentLine = new PaymentLine();

                    paymentLine.id = ConvertHelper.GetLineNumberId(payment.id, lineItem.LineNum.ToString());
                    paymentLine.tax_amount = lineItem.TaxAmount;

                    // verify the tax lines
                    paymentLine.tax_rate_id = ConvertHelper.GetS1TaxCode(Entity, lineItem, data.TaxLookupInfo, province, data.GetIdentifiableInfo());

                    // need to use totalAmount before scale, otherwise extract from net amount may result slightly different amount after scale.
                    paymentLine.total_amount = lineItem.TotalLineAmount;
                    // Net is derived from the unscaled total so net plus tax equals the source
                    // total exactly; with total 113.00 and tax 13.00 the net is 100.00.
                    paymentLine.net_amount = paymentLine.total_amount - paymentLine.tax_amount;
                    paymentLine.ledger_account_id = GetLedgerAccountId(lineItem.AccountNo);
                    paymentLine.details = lineItem.ItemDesc;

                    // line item does not have a tax but it has a tax amount
                    if (paymentLine.tax_rate_id == null)
                    {
                        // Default to code ZERO
                        paymentLine.tax_rate_id = "ZERO";
                        // With no tax code the tax is folded out of the line: total 113, tax 13
                        // becomes total 100, tax 0 under ZERO, and the 13 is carried by a tax
                        // adjustment line built from the source line instead.
                        paymentLine.total_amount = paymentLine.total_amount - paymentLine.tax_amount;
                        paymentLine.tax_amount = 0.0m;

                        // Create Tax Adjustment Line
                        ConvertHelper.CalculateTaxAdjOnIndividualLine(Entity, data.GetIdentifiableInfo(), ref taxAdjLines, lineItem, data.TaxLookupInfo, province);
                    }


                    // suspend error
                    string ledgerId = ConvertHelper.ValidateLedgerAccount(Entity, paymentLine.ledger_account_id, data.GetIdentifiableInfo(), true);
                    // When validation substitutes a suspense ledger, a journal posts the line's
                    // net plus its PST portion to the returned account, so the original amount is
                    // still recorded there.
                    if (ledgerId != paymentLine.ledger_account_id)
                    {
                        // create a journal to suspend PST
                        Decimal taxAmount = paymentLine.net_amount.Value + BelviVanTax.GetPstTaxAmount(paymentLine.tax_amount, paymentLine.tax_rate_id, data.TaxLookupInfo?.TaxEntryDate);
                        CreateSuspenseLedgerAccountJournalEntry(ledgerId, taxAmount, payment.reference, data.JournalId, data.Date);

                        paymentLine.ledger_account_id = ledgerId;
                    }

                    // set ledger account visible
                    BelviVanImportHelper.SetNominalAccountVisible(Entity, paymentLine.ledger_account_id, BelviVanImportHelper.JournalVisiblity.Sale);

                    Validate(paymentLine, data.GetIdentifiableInfo());

                    payment.total_amount += paymentLine.total_amount;
                    payment.payment_lines.Add(paymentLine);
                }

                // calculate tax adjustments total amount for line items without tax amount.
                ConvertHelper.CalculateTaxAdjOnTotalAmount(Entity, data.LineItems.Cast<InvoiceLineItemBase>().ToList(), data.TaxLookupInfo, ref taxAdjLines, province);

                // write out the tax adjustment lines
                foreach (BelviVanTaxAdjustmentLine tax in taxAdjLines)
                {
                    // Zero adjustments are dropped so no empty tax lines reach the payment.
                    if (tax.TotalTaxAmount == decimal.Zero) continue;

                    PaymentLine paymentLine = new PaymentLine();

                    paymentLine.id = ConvertHelper.GetTaxAdjustmentId(payment.id, tax.TaxCode);
                    // An adjustment without its own ledger borrows the first payment line's
                    // ledger, then falls back to the first ledger visible for sales if there is
                    // none.
                    paymentLine.ledger_account_id = (string.IsNullOrEmpty(tax.LedgerAccountId)) ? (payment?.payment_lines?.FirstOrDefault()?.ledger_account_id) : GetLedgerAccountId(tax.LedgerAccountId);

                    if (String.IsNullOrEmpty(paymentLine.ledger_account_id))
                    {
                        paymentLine.ledger_account_id = ConvertHelper.GetFirstLedgerAccount(Entity, BelviVanImportHelper.JournalVisiblity.Sale);
                    }

                    paymentLine.details = ResourceUtil.GetString("JSON_TaxAdjustmentLine") + tax.TaxTypeStr;
                    // Adjustment lines are pure tax: net is zero and total equals tax amount.
                    paymentLine.net_amount = Decimal.Zero;
                    paymentLine.tax_rate_id = tax.TaxCode;
                    paymentLine.total_amount = tax.TotalTaxAmount;
                    paymentLine.tax_amount = tax.TotalTaxAmount;

                    payment.total_amount += paymentLine.total_amount;

                    // suspend error
                    string ledgerId = ConvertHelper.ValidateLedgerAccount(Entity, paymentLine.ledger_account_id, data.GetIdentifiableInfo(), true);
                    if (ledgerId != paymentLine.ledger_account_id)
                    {
                        // create a journal to suspend PST
                        Decimal taxAmount = BelviVanTax.GetPstTaxAmount(paymentLine.tax_amount, paymentLine.tax_rate_id, data.TaxLookupInfo?.TaxEntryDate);
                        CreateSuspenseLedgerAccountJournalEntry(ledgerId, taxAmount, payment.reference, data.JournalId, data.Date);

                        paymentLine.ledger_account_id = ledgerId;
                    }

                    // set ledger account visible
                    BelviVanImportHelper.SetNominalAccountVisible(Entity, paymentLine.ledger_account_id, BelviVanImportHelper.JournalVisiblity.Sale);

                    Validate(paymentLine, data.GetIdentifiableInfo());
                    payment.payment_lines.Add(paymentLine);
                }

                // no payment is created
                if (payment.payment_lines == null || payment.payment_lines.Count == 0)
                {
                    return false;
                }

                // suspend error
                string bankId = ConvertHelper.ValidateBankAccount(Entity, payment.bank_account_id, data.GetIdentifiableInfo(), true);
                // When the bank account is replaced by a suspense account, a journal records the
                // payment total against the original bank account, negated because money leaves
                // the bank.
                if (bankId != payment.bank_account_id)
                {
                    // create a bank account payment journal.
                    CreateSuspenseBankAccountJournalEntry(payment.bank_account_id, -payment.total_amount.Value, payment.reference, data.JournalId, data.Date);

                    payment.bank_account_id = bankId;
                }

                Validate(payment, data.GetIdentifiableInfo());
                // The target list is created here so saving can append to it later; payments are
                // only buffered until SaveEntity.
                if (Entity.business.other_payments == null)
                {
                    Entity.business.other_payments = new List<OtherPayment>();
                }
                _paymentList.Add(payment);
            }

            // AR Receipt, line item amounts less than to zero.
            if (fromInvoiceLines != null && fromInvoiceLines.Count() > 0)
            {
                // verify none non-refundable negative tax
                List<BelviVanTaxAdjustmentLine> taxAdjLines = new List<BelviVanTaxAdjustmentLine>();

                // all the lines should have the same address
                string province = ConvertHelper.DetermineProvinceByTaxes(data.GetIdentifiableInfo(), fromInvoiceLines, Entity.business_address.county);

                // create the belvivan other receipt
                OtherPayment receipt = CreateOtherReceipt(data);
                receipt.tax_address_region_id = BelviVanImportHelper.GetTaxAddressRegionId(province);

                foreach (OtherPaymentLineItem lineItem in fromInvoiceLines)
                {
                    // ignore zero line
                    if (lineItem.TotalLineAmount == decimal.Zero)
                    {
                        continue;
                    }

                    // scenario 3 tax included, tax amount is 0
                    // scenario 1 tax inclusive - correct conversion
                    // scenario 2 tax inclusive - incorrect conversion
                    // these can throw an exception until the transition (tax inclusive, GST/HST) is handled better.
                    if (lineItem.TaxAmount != decimal.Zero)
                    {
                        ConvertHelper.ThrowValidationException(data.GetIdentifiableInfo(), ResourceUtil.GetString("ErrorReport_OtherPaymentNegativeLine_NotSupported"));
                    }

                    PaymentLine paymentLine = new PaymentLine();

                    paymentLine.id = ConvertHelper.GetLineNumberId(receipt.id, lineItem.LineNum.ToString());
                    // Source amounts are negative here; they are negated so the receipt carries
                    // positive totals.
                    paymentLine.tax_amount = -lineItem.TaxAmount;
                    paymentLine.total_amount = -lineItem.TotalLineAmount;

                    // verify the tax lines, non-refundable taxes are excluded
                    decimal excludeTaxAmount;

                    paymentLine.tax_rate_id = ConvertHelper.GetS1TaxCodeExcludeNonRefundable(Entity, lineItem, data.TaxLookupInfo, province, out excludeTaxAmount, data.GetIdentifiableInfo());

                    // if there's a negative tax amount excluded
                    if (excludeTaxAmount != 0)
                    {
                        paymentLine.tax_amount += excludeTaxAmount;
                    }
                    paymentLine.net_amount = paymentLine.total_amount - paymentLine.tax_amount;
                    paymentLine.ledger_account_id = GetLedgerAccountId(lineItem.AccountNo);
                    paymentLine.details = lineItem.ItemDesc;

                    // line item does not have a tax but it has a tax amount
                    if (paymentLine.tax_rate_id == null)
                    {
                        // Default to code ZERO
                        paymentLine.tax_rate_id = "ZERO";
                        paymentLine.total_amount = paymentLine.total_amount - paymentLine.tax_amount;
                        paymentLine.tax_amount = 0.0m;

                        // Create Tax Adjustment Line (may include negative tax amount)
                        ConvertHelper.CalculateTaxAdjOnIndividualLineExcludeNonRefundable(Entity, ref taxAdjLines, lineItem, data.TaxLookupInfo, province, out excludeTaxAmount);

                        // if there's a negative tax amount excluded
                        if (excludeTaxAmount != 0)
                        {
                            // After folding tax out, the excluded non-refundable amount is also
                            // removed from the total so it is not counted twice against the
                            // adjustment lines.
                            paymentLine.total_amount -= excludeTaxAmount;
                        }
                    }

                    // suspend error
                    string ledgerId = ConvertHelper.ValidateLedgerAccount(Entity, paymentLine.ledger_account_id, data.GetIdentifiableInfo(), true);
                    if (ledgerId != paymentLine.ledger_account_id)
                    {
                        // create a journal to suspend PST
                        decimal taxAmount = paymentLine.net_amount.Value;
                        CreateSuspenseLedgerAccountJournalEntry(ledgerId, -taxAmount, receipt.reference, data.JournalId, data.Date);

                        paymentLine.ledger_account_id = ledgerId;
                    }

                    // set ledger account visible
                    BelviVanImportHelper.SetNominalAccountVisible(Entity, paymentLine.ledger_account_id, BelviVanImportHelper.JournalVisiblity.Purchase);

                    Validate(paymentLine, data.GetIdentifiableInfo());

                    receipt.total_amount += paymentLine.total_amount;
                    receipt.payment_lines.Add(paymentLine);
                }

                // calculate tax adjustments total amount for line items without tax amount.
                // extra negative value is added for refundable PST and the tax amount is excluded
                ConvertHelper.CalculateTaxAdjOnTotalAmount(Entity, data.LineItems.Cast<InvoiceLineItemBase>().ToList(), data.TaxLookupInfo, ref taxAdjLines, province);

                // write out the tax adjustment lines
                foreach (BelviVanTaxAdjustmentLine tax in taxAdjLines)
                {
                    if (tax.TotalTaxAmount == decimal.Zero) continue;

                    PaymentLine paymentLine = new PaymentLine();

                    paymentLine.id = ConvertHelper.GetTaxAdjustmentId(receipt.id, tax.TaxCode);
                    paymentLine.ledger_account_id = (string.IsNullOrEmpty(tax.LedgerAccountId)) ? (receipt?.payment_lines?.FirstOrDefault()?.ledger_account_id) : GetLedgerAccountId(tax.LedgerAccountId);

                    if (String.IsNullOrEmpty(paymentLine.ledger_account_id))
                    {
                        paymentLine.ledger_account_id = ConvertHelper.GetFirstLedgerAccount(Entity, BelviVanImportHelper.JournalVisiblity.Purchase);
                    }
                    paymentLine.details = ResourceUtil.GetString("JSON_TaxAdjustmentLine") + tax.TaxTypeStr;
                    paymentLine.net_amount = decimal.Zero;
                    paymentLine.tax_rate_id = tax.TaxCode;
                    // Adjustment amounts are negated to match the positive receipt amounts set on
                    // the item lines.
                    paymentLine.total_amount = -tax.TotalTaxAmount;
                    paymentLine.tax_amount = -tax.TotalTaxAmount;

                    receipt.total_amount += paymentLine.total_amount;

                    // suspend error
                    string ledgerId = ConvertHelper.ValidateLedgerAccount(Entity, paymentLine.ledger_account_id, data.GetIdentifiableInfo(), true);
                    if (ledgerId != paymentLine.ledger_account_id)
                    {
                        // create a journal to suspend PST
                        decimal taxAmount = BelviVanTax.GetPstTaxAmount(paymentLine.tax_amount, paymentLine.tax_rate_id, data.TaxLookupInfo?.TaxEntryDate);
                        CreateSuspenseLedgerAccountJournalEntry(ledgerId, -taxAmount, receipt.reference, data.JournalId, data.Date);

                        paymentLine.ledger_account_id = ledgerId;
                    }

                    // set ledger account visible
                    BelviVanImportHelper.SetNominalAccountVisible(Entity, paymentLine.ledger_account_id, BelviVanImportHelper.JournalVisiblity.Purchase);
                    Validate(paymentLine, data.GetIdentifiableInfo());
                    receipt.payment_lines.Add(paymentLine);
                }

                // no payment is created
                if (receipt.payment_lines == null || receipt.payment_lines.Count == 0)
                {
                    return false;
                }

                // suspend error
                string bankId = ConvertHelper.ValidateBankAccount(Entity, receipt.bank_account_id, data.GetIdentifiableInfo(), true);
                if (bankId != receipt.bank_account_id)
                {
                    // create a bank account payment journal.
                    CreateSuspenseBankAccountJournalEntry(receipt.bank_account_id, receipt.total_amount.Value, receipt.reference, data.JournalId, data.Date);

                    receipt.bank_account_id = bankId;
                }

                // need a warning to say this creates an other receipt
                Status.Warn(StatusArea.TransactionsAndHistory, string.Format(ResourceUtil.GetString("#ErrorReport_OtherReceiptCreatedWarn#"), data.GetIdentifiableInfo(), receipt.reference),
                    1020, string.Empty, MessageDetailLevel.None);

                Validate(receipt, data.GetIdentifiableInfo());
                if (Entity.business.other_payments == null)
                {
                    Entity.business.other_payments = new List<OtherPayment>();
                }
                _paymentList.Add(receipt);
            }

            return true;
        }

        /// <summary>
        /// Create bill header
        /// </summary>
        /// <param name="data">Source entity.</param>
        /// <returns>OtherPayment.</returns>
        private OtherPayment CreateOtherPayment(Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.OtherPayment data)
        {
            OtherPayment payment = new OtherPayment();
            payment.id = ConvertHelper.GetOtherPaymentId(data.Id.ToString(), data.VendorCustomerId.ToString());
            payment.date = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper.BelviVanImportHelper.GetDate(data.Date);

            // see if there's a bank account
            // SLX - 60332
            string bankAccountNo = data.BankAccountNo;
            // A blank or "0" bank account means none was recorded on the source, so one is
            // searched for in the journal entries of the same journal and date.
            if (String.IsNullOrWhiteSpace(bankAccountNo) || (bankAccountNo == "0"))
            {
                // look for bank account in JE on journal date
                var accountIds = data.LineItems.Where(x => x.TotalLineAmount != 0)
                                 .Select(x => x.AccountNo).ToList();

                // The found account is written back to the source record, so CreateOtherReceipt,
                // which calls this method again, skips the search.
                bankAccountNo = data.BankAccountNo = ConvertHelper.FindBankAccountInJournalEntries(Entity, data.JournalId.ToString(), data.Date, data.Amount, accountIds);

                // if payment method is Credit Card and until now we don't find a bank account.
                if (string.IsNullOrEmpty(bankAccountNo) && data.PaymentMethod == Sage.CA.ZALVADOR.S50.Migration.S50.S50PaymentMethod.CREDITCARD)
                {
                    // find the bank and fee account
                    string cardAccountId;
                    decimal tranFee;
                    bankAccountNo = data.BankAccountNo = ConvertHelper.FindCreditCardBankAndFeeInJournalEntries(Entity, data.JournalId.ToString(), data.Date, data.Amount, out cardAccountId, out tranFee);

                    if (!string.IsNullOrEmpty(bankAccountNo))
                    {
                        // creating JournalEntry
                        Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal cardFeeJE = ConvertHelper.CreateCreditCardFeeJE(data.PaymentNo, data.JournalId, data.Date, bankAccountNo, cardAccountId, tranFee);

                        Validate(cardFeeJE, data.GetIdentifiableInfo());
                        _journalList.Add(cardFeeJE);
                    }
                }
            }
            payment.bank_account_id = ConvertHelper.GetBankAccountId(bankAccountNo);
            // The reference prefers the payment method reference and falls back to the payment
            // number, after the journal number prefix.
            payment.reference = GetJournalNumLabelAsPrefix(data.JournalId) + (!string.IsNullOrWhiteSpace(data.PaymentMethodReference) ? data.PaymentMethodReference : data.PaymentNo);
            payment.payment_method_id = EnumConvertHelper.ConvertPaymentMethod(data.PaymentMethod.ToString());
            payment.transaction_type_id = "OTHER_EXPENSE";
            payment.contact_id = GetVerifyVendorId(data.VendorCustomerId.ToString());
            // The total starts at zero and is built up as lines are added.
            payment.total_amount = 0;
            payment.payment_lines = new List<PaymentLine>();

            return payment;
        }

        /// <summary>
        /// Create other receipt
        /// </summary>
        /// <param name="data">Source entity.</param>
        /// <returns>OtherPayment.</returns>
        private OtherPayment CreateOtherReceipt(Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.OtherPayment data)
        {
            OtherPayment otherReceipt = CreateOtherPayment(data);

            // The receipt reuses the payment header but needs its own id, since a record with both
            // line signs produces both objects.
            otherReceipt.id = ConvertHelper.GetOtherReceiptId(data.Id.ToString(), data.VendorCustomerId.ToString());
            otherReceipt.transaction_type_id = "OTHER_RECEIPT";

            // set the description with contact name          
            var contactData = Entity.business.contacts.SingleOrDefault(x => x.id == otherReceipt.contact_id);

            if (contactData != null)
            {
                // The contact name is kept in the reference because the receipt's contact is
                // cleared below.
                otherReceipt.reference = otherReceipt.reference + " (" + contactData.name + ")";
            }

            otherReceipt.contact_id = null;
            return otherReceipt;
        }
        #endregion

        private void OffsetDuplicatedBalances(Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.OtherPayment item, bool importJournalEntryOnly)
        {
            // When only journal entries are imported the matching journal is kept; otherwise it is
            // removed so its balances are not counted alongside this payment.
            if (importJournalEntryOnly) return;
            BelviVanImportHelper.RemoveJournalEntry(this.Entity, item.JournalId, item.Date);
        }
    }

}
