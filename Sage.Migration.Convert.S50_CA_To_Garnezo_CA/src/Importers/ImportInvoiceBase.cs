/*
 * Turns source sales or purchase invoices into target invoices and credit notes, with subclasses
 * supplying the contact mapping, artefact types, payables-or-receivables side and the calls that
 * add documents. The shared steps build the main and delivery addresses, picking a province from
 * tax evidence, and merge journal lines per account. For a zero-total invoice it imports a 0.01
 * invoice plus a matching credit note and allocates one against the other. When the full
 * transaction is imported rather than only its journal, it removes the source journal entry and
 * takes the open part out of the contact opening balance. Multi-currency and cash-basis sources
 * are rejected before processing.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

using Sage.UK.ZALVADOR.S50.Migration.Common;

using Sage.CA.ZALVADOR.S1.Migration.XMLImport;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Resources = Sage.UK.ZALVADOR.S50.Migration.Common.Resources;


namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers
{
    public abstract class ImportInvoiceBase : ImportEntityBase
    {
        /// <summary>
        /// Supplies the opening balance record that OffsetDuplicatedBalances reduces for the
        /// invoice's contact.
        /// </summary>
        protected abstract ContactOpeningBalances GetContactOpeningBalance(InvoiceBase invoice);

        /// <summary>
        /// Chooses the receivable or payable store in the allocated-amount helpers, so ids from the
        /// two sides are kept apart.
        /// </summary>
        protected abstract bool IsAR { get; }
        /// <summary>
        /// Returns the id of the added document; ProcessZeroAmountInvoice treats a null or empty id
        /// as failure.
        /// </summary>
        protected abstract string AddToInvoice(InvoiceBase data);
        protected abstract string AddToCreditNotes(InvoiceBase data);

        protected abstract string GetContactId(string venCusId);
        protected abstract string GetContactAllocationTransactionType();
        protected abstract string GetInvoiceArtefactType();
        protected abstract string GetCreditNoteArtefactType();

        #region Protected functions

        /// <summary>
        /// Removes the invoice's own journal entry and lowers the contact opening balance by the
        /// part still open after posting. Nothing happens when only journal entries are imported.
        /// </summary>
        protected void OffsetDuplicatedBalances(InvoiceBase invoice, bool importJournalEntryOnly)
        {
            if(importJournalEntryOnly)
            {
                return;
            }
            BelviVanImportHelper.RemoveJournalEntry(this.Entity, invoice.JournalId, invoice.JournalDate);
            decimal amountToOffset = 0;
            amountToOffset += invoice.InvoiceAmount;
            amountToOffset += invoice.PrepaidAmount;
            // Example: invoice 100, prepaid 30, not paid on post gives 100 + 30 - 30 = 100; paid
            // on post gives 100 + 30 - 100 = 30.
            amountToOffset -= invoice.InvoicePaidOnPost ? invoice.InvoiceAmount : invoice.PrepaidAmount;
            if (amountToOffset != 0)
            {
               // The amount is negated so the helper decreases the balance; a zero result leaves
               // the balance untouched.
               BelviVanImportHelper.IncreaseContactOpeningBalance(this.GetContactOpeningBalance(invoice), -amountToOffset);
            }
            
        }


        /// <summary>
        /// Creates either address when the caller passes null, fills both from the invoice and
        /// validates them. The shipping province comes from the ship-to value, then the business
        /// region as a fallback, then a tax-based override.
        /// </summary>
        protected void PopulateAddress(ref ArtefactMainAddress main_address, ref ArtefactAddress delivery_address, InvoiceBase data)
        {
            
            string region = Entity.business_address.county;

            // first look for the general ship to, it may give us the answer we want.
            string shippingProv = AddressRegion.GetProvince(data.ShippingProvState, data.GetIdentifiableInfo());

            // we need to check the tax codes to see if we have tax amounts common to canadian provinces
            // if we have 1 or more tax amounts and not a genuine canadian province - use the business region
            bool hasTaxAmounts = false;
            // A null LineItems skips the tax check; the same value is still passed to
            // DetermineProvinceByTaxes below.
            if (data.LineItems != null)
            {
                // The flag is set only when some line carries tax and the ship-to province is not
                // Canadian.
                if (data.LineItems.Any(x => x.TaxAmount != 0) && !ConvertHelper.IsCanadianProvince(shippingProv))
                {
                    hasTaxAmounts = true;
                }
            }

            if (string.IsNullOrWhiteSpace(shippingProv) || hasTaxAmounts)
            {
                shippingProv = region;
            }

            string billingProv = AddressRegion.GetProvince(data.MailingProvState, data.GetIdentifiableInfo());
            
            if (string.IsNullOrWhiteSpace(billingProv))
            {
                billingProv = region;
            }

            // Runs after the fallbacks, so the tax lines can still override whatever province was
            // chosen above.
            shippingProv = ConvertHelper.DetermineProvinceByTaxes(data.GetIdentifiableInfo(), data.LineItems, shippingProv);

            if (delivery_address == null)
            {
                delivery_address = new ArtefactAddress();
            }

            // When the business region was forced, the street, city and postal code are not
            // copied. A new delivery address then carries only region and country.
            if (!hasTaxAmounts)
            {
                delivery_address.address_line_1 = BelviVanImportHelper.GetNonEmpty(data.ShippingStreet1);
                delivery_address.address_line_2 = BelviVanImportHelper.GetNonEmpty(data.ShippingStreet2);
                delivery_address.city = BelviVanImportHelper.GetNonEmpty(data.ShippingCity);
                delivery_address.postal_code = BelviVanImportHelper.GetNonEmpty(data.ShippingPostalZip);
            }
            delivery_address.region = shippingProv;
            // "CA" is the default the country lookup is given; the next line reconciles the
            // country with the chosen region.
            delivery_address.country_id = BelviVanImportHelper.GetNonEmpty(BelviVanImportHelper.GetTwoLetterCountryCode(data.ShippingCountry, data.GetIdentifiableInfo(), "CA"));
            delivery_address.country_id = ConvertHelper.CheckCountryByProvince(delivery_address.region, delivery_address.country_id);

            if (main_address == null)
            {
                main_address = new ArtefactMainAddress();
            }

            main_address.address_line_1 = BelviVanImportHelper.GetNonEmpty(data.MailingStreet1);
            main_address.address_line_2 = BelviVanImportHelper.GetNonEmpty(data.MailingStreet2);
            main_address.city = BelviVanImportHelper.GetNonEmpty(data.MailingCity);
            main_address.region = billingProv;
            main_address.postal_code = BelviVanImportHelper.GetNonEmpty(data.MailingPostalZip);
            main_address.country_id = BelviVanImportHelper.GetNonEmpty(BelviVanImportHelper.GetTwoLetterCountryCode(data.MailingCountry, data.GetIdentifiableInfo(), "CA"));
            main_address.country_id = ConvertHelper.CheckCountryByProvince(main_address.region, main_address.country_id);


            // Reached when the region is still empty, for example when the business county was
            // blank too; the county is then retried through the province lookup.
            if (string.IsNullOrEmpty(main_address.region))
            {
                main_address.region = AddressRegion.GetProvince(Entity.business_address.county, data.GetIdentifiableInfo());
            }
            if (string.IsNullOrEmpty(delivery_address.region))
            {
                delivery_address.region = AddressRegion.GetProvince(Entity.business_address.county, data.GetIdentifiableInfo());
            }
            // The context text reads, for example, "InvoiceNo:1042".
            this.Validate(main_address, string.Format("InvoiceNo:{0}", data.InvoiceNo), true, true);
            this.Validate(delivery_address, string.Format("InvoiceNo:{0}", data.InvoiceNo), true, true);
        }

      
        #region Consolidate Account Journal Entry Lines

        protected void ConsolidateJournalLines(ref S50Journal s50Journal)
        {
            var journalLines = from x in s50Journal.JournalLines
                               group x by x.AccountID into newGroup
                               select newGroup;

            //Do not need to consolidate
            if (journalLines.Any(x => x.Count() > 1) == false)
                return;

            var newJournalLines = new List<S50JournalLine>();
            foreach (var account in journalLines)
            {
                var firstLine = account.ElementAt(0);
                if (account.Count() == 1)
                {
                    newJournalLines.Add(firstLine);
                }
                else
                {
                    var newLine = firstLine.Clone() as S50JournalLine;
                    // The merged line may stand for several departments, so it carries none.
                    newLine.AccountDptID = 0;
                    newLine.Amount = account.Sum(x => x.Amount);
                    newJournalLines.Add(newLine);
                }
            }

            // The new lines replace the old ones only when the totals match; otherwise the journal
            // keeps its original lines.
            if (s50Journal.JournalLines.Sum(x => x.Amount) != newJournalLines.Sum(x => x.Amount))
            {
                return;
            }
            s50Journal.JournalLines = newJournalLines;
        }
        #endregion Consolidate Account Journal Entry Lines


        /// <summary>
        /// Returns true when the invoice is dealt with, either by warning that every line is zero
        /// or by creating both documents, and false when either add returns no id.
        /// </summary>
        protected bool ProcessZeroAmountInvoice(InvoiceBase data)
        {
            var newLines = data.LineItems.Where(x => x.TotalLineAmount != 0).ToList();
            if (newLines.Count == 0)
            {
                Status.Warn(StatusArea.Primary, string.Format(Resources.ResourceUtil.GetString("Message_ZeroAmountInvoice"), data.GetIdentifiableInfo()));
                return true;
            }

            InvoiceLineItemBase newLine = new InvoiceLineItemBase();
            // The offset line posts to the account of the first line with a nonzero total.
            newLine.AccountNo = newLines.First().AccountNo;
            newLine.TaxAmount = 0;
            newLine.TotalLineAmount = 0.01M;
            // Numbered after the existing lines; with 3 lines it gets 4.
            newLine.LineNum = data.LineItems.Count + 1;
            newLine.ItemDesc = Resources.ResourceUtil.GetString("OffsetLineForZeroAmountInvoice_Desc");

            Status.Info(StatusArea.Primary, string.Format("{0}: {1}", data.GetIdentifiableInfo(), Resources.ResourceUtil.GetString("Message_AddOffsetLineForZeroAmountInvoice")));
            InvoiceBase invoice = data.Clone() as InvoiceBase;
            // Cleared so the 0.01 invoice is imported unpaid and stays open for the allocation.
            invoice.InvoicePaidOnPost = false;
            invoice.LineItems.Add(newLine);
            invoice.InvoiceAmount = newLine.TotalLineAmount;
            string newInvoiceID = AddToInvoice(invoice);

            // Clearing the lines and tax data leaves the credit note with only the offset line and
            // no tax.
            invoice.LineItems.Clear();
            invoice.TaxLookupInfo.TaxDetailLines.Clear();
            invoice.TaxLookupInfo.TaxTotal.Clear();

            // The same line object is reused with its sign flipped, making the credit note total
            // -0.01.
            newLine.TotalLineAmount = -0.01M;
            invoice.LineItems.Add(newLine);
            invoice.InvoiceAmount = newLine.TotalLineAmount;
            string newCreditnoteID = AddToCreditNotes(invoice);

            if (string.IsNullOrEmpty(newInvoiceID) || string.IsNullOrEmpty(newCreditnoteID))
            {
                return false;
            }
            // Math.Abs turns the credit note's -0.01 into the 0.01 allocated on each side.
            ContactAllocation allocation = CreateContactAllocationForZeroInvoice(data, newInvoiceID, newCreditnoteID, Math.Abs(invoice.InvoiceAmount));
            ConvertHelper.AddContactAllocation(this.Entity, allocation);
            return true;
        }

        /// <summary>
        /// Builds the allocation but does not add it; the caller adds it. The allocation list is
        /// created if missing so its count can seed the id, and 4 existing entries give id number
        /// 5.
        /// </summary>
        protected ContactAllocation CreateContactAllocationForZeroInvoice(InvoiceBase data, string invoiceId, string creditNoteId, decimal amountToInvoice)
        {
            ContactAllocation newAllocation = new ContactAllocation();
            if (this.Entity.business.contact_allocations == null)
            {
                this.Entity.business.contact_allocations = new List<ContactAllocation>();
            }
            newAllocation.id = ConvertHelper.GetContactAlloationId(this.Entity.business.contact_allocations.Count + 1);
            newAllocation.contact_id = GetContactId(data);
            newAllocation.transaction_type_id = GetContactAllocationTransactionType();
            newAllocation.date = this.GetDate(data.JournalDate);
            newAllocation.allocated_artefacts = this.CreateAllocatedArtefactInvoiceCreditNote(invoiceId, creditNoteId, amountToInvoice);
            return newAllocation;
        }

        /// <summary>
        /// The invoice gets +amount and the credit note -amount, so the pair nets to zero. Each
        /// line id is built from its document id and "1".
        /// </summary>
        protected List<AllocatedArtefact> CreateAllocatedArtefactInvoiceCreditNote(string invoiceId, string creditNoteId, decimal amountToInvoice)
        {
            AllocatedArtefact invoice = new AllocatedArtefact
            {
                amount = amountToInvoice,
                artefact_type = GetInvoiceArtefactType(),
                id = ConvertHelper.GetAllocationLineId(invoiceId, "1"),
                artefact_id = invoiceId
            };

            AllocatedArtefact creditNote = new AllocatedArtefact
            {
                amount = -amountToInvoice,
                artefact_type = GetCreditNoteArtefactType(),
                id = ConvertHelper.GetAllocationLineId(creditNoteId, "1"),
                artefact_id = creditNoteId
            };

            var newAllocatedArtefacts = new List<AllocatedArtefact> { invoice, creditNote };
            return newAllocatedArtefacts;
        }

        #endregion

        /// <summary>
        /// Sources that are not invoices are ignored; a multi-currency or cash-basis invoice raises
        /// a validation exception.
        /// </summary>
        protected override void VerifyPreCondition(ISourceEntity source)
        {
            InvoiceBase invoice = source as InvoiceBase;
            if (invoice == null)
            {
                return;
            }

            if (invoice.UseMultiCurrency)
            {
                ConvertHelper.ThrowValidationException(invoice.GetIdentifiableInfo(), Resources.ResourceUtil.GetString("Message_NotSupported_MultiCurrency"), true);
            }
            if (invoice.IsCashBasisAccounting)
            {
                ConvertHelper.ThrowValidationException(invoice.GetIdentifiableInfo(), Resources.ResourceUtil.GetString("Message_NotSupported_CashBasis"), true);
            }
        }

        #region calculated amount support

        protected void AddInvoiceCreditNoteAllocatedAmount(string id, decimal amount)
        {
            ConvertHelper.AddInvoiceCreditNoteAllocatedAmount(this.IsAR, id, amount);
        }
        protected decimal GetInvoiceCreditNoteAllocatedAmount(string id)
        {
            return ConvertHelper.GetInvoiceCreditNoteAllocatedAmount(this.IsAR, id);
        }


        #endregion calculated amount support

        /// <summary>
        /// Converts the numeric vendor or customer id to text and passes it to the subclass
        /// mapping.
        /// </summary>
        protected string GetContactId(InvoiceBase data)
        {
            return GetContactId(data.VendorCustomerId.ToString());
        }
    }
}
