/*
 * Turns an XML export into an encrypted JSON provision file. For each XML element, its tag picks
 * two things: a deserializer in GetSourceEntity and an importer registered in SetupImporters.
 * Every importer writes into the same Provision instance. Import handles the element the reader is
 * on. ImportToJSON runs once, after all elements are imported. It prunes and drops data from the
 * shared provision, reports counts, writes or deletes debug files, and writes the output. The
 * encrypted write replaces the provision's business with its ciphertext, so the plain business is
 * gone afterwards.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.Migration.Convert.Common;
using Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml;
using XmlObjects = Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    public class BelviVanEntityImporterFactory
        : EntityImporterFactoryBase, IEntityImporterFactory
    {
        /// <summary>
        /// OutputFile is the path of the encrypted output and also the base name of the verbose
        /// debug file, which gets "_DEBUG.json" appended.
        /// </summary>
        protected readonly OutputFileNames _fileNames;
        /// <summary>
        /// Path of the source XML, deleted by ProcessDebugFiles when not in verbose mode.
        /// </summary>
        private string InputXMLFile;

        /// <summary>
        /// Keyed by XML tag with the default case-sensitive comparer. Several tags share an
        /// importer type, but AddImporter creates a separate instance for each tag.
        /// </summary>
        protected readonly Dictionary<string, IImporter2> _importers = new Dictionary<string, IImporter2>();

        /// <summary>
        /// Passed unchanged to every importer created in AddImporter.
        /// </summary>
        private IEnumerable<IGenericMapper> _mappers;
        /// <summary>
        /// The single conversion target. Every importer writes into it and the output is serialized
        /// from it.
        /// </summary>
        private Provision _provision;

        public BelviVanEntityImporterFactory(OutputFileNames fileNames,
                                            string inputXMLFile,
                                            IEnumerable<IGenericMapper> mappers)
        {
            InputXMLFile = inputXMLFile;
            _fileNames = fileNames;
            // Must exist before SetupImporters runs, because AddImporter hands this instance to
            // each importer.
            _provision = new Provision();
            _mappers = mappers;

            // SetupImporters is virtual and is called from this constructor. An override therefore
            // runs before a derived class's constructor body has set that class's own fields.
            SetupImporters();
        }

        /// <summary>
        /// Factory method to get XmlEntity with data from SageXML file
        /// </summary>
        /// <param name="reader">is an input XmlReader</param>
        /// <returns>returns an instance of the given XmlEntity</returns>
        public ISourceEntity GetEntity(ref XmlReader reader)
        {
            // Returns null for any tag that GetSourceEntity does not list.
            return GetSourceEntity(ref reader);
        }

        /// <summary>
        /// Returns an importer for the given XmlReader
        /// </summary>
        /// <param name="reader">input XmlReader</param>
        /// <returns>importer suitable for the given XmlReader</returns>
        public IImporter2 GetImporter(ref XmlReader reader)
        {
            // TryGetValue leaves importer null for an unregistered tag; the match is exact and
            // case-sensitive.
            _importers.TryGetValue(reader.Name, out IImporter2 importer);

            // Each unknown tag gets a fresh NullImporterBase rather than a shared one.
            return importer ?? GetNullImporter();
        }

        /// <summary>
        /// Imports the element the reader is on with the importer registered for its tag.
        /// </summary>
        /// <param name="reader">input XmlReader</param>
        public void Import(ref XmlReader reader)
        {
            // C# evaluates the receiver before the argument, so GetImporter reads reader.Name
            // before GetEntity passes the reader by ref into deserialization, which may move it.
            // An unknown tag sends a null entity to the null importer. "TaxProfile" is
            // deserialized but has no registered importer, so it also goes to the null importer.
            GetImporter(ref reader).Import(GetEntity(ref reader));
        }

        /// <summary>
        /// Returns a collection of available importers.
        /// </summary>
        /// <returns>IEnumerable<IImporter></returns>
        public IEnumerable<IImporter2> AvailableImporters()
        {
            // Returns the dictionary's live value collection, one importer per registered tag.
            return _importers.Values;
        }

        /// <summary>
        /// Imports the source data into the destination file.
        /// </summary>
        /// <param name="outputFilePath">Path to the output file.</param>
        public void ImportToJSON(string outputFilePath)
        {
            // If errors are recorded after pruning, nothing is reported or written and the input
            // XML is kept. Status errors raised while importing also stop output here.
            PrepareDataForImport();

            if (Status.HasErrors)
                return;

            // Counts are taken after pruning, so they describe the data actually written.
            UpdateSummaryReport();

            // Must come before the encrypted write, because the debug file serializes the plain
            // business, which the encrypted write then sets to null.
            ProcessDebugFiles();

            // Runs last and leaves _provision.business null, so no later step here can read the
            // business data.
            CreateJsonFileEncypted();
        }

        /// <summary>
        /// additional logic is applied here after conversion is done.
        /// </summary>
        protected virtual void PrepareDataForImport()
        {
            // The ConvertHelper checks run first on the shared provision, in this order, before
            // the zero-value pruning below.
            int idx = 0;
            ConvertHelper.VerifyTradeDebitCreditAccount(_provision);
            ConvertHelper.AddReversalEntryForTradeDebitCreditAccount(_provision);
            ConvertHelper.VerifyContactOpeningBalancesWithAllocatedArtefactsCN(_provision);
            ConvertHelper.VerifyContactOpeningBalancesWithAllocatedArtefactsINV(_provision);
            ConvertHelper.VerifyContactOpeningBalancesWithContactAllocation(_provision);

            if (_provision.business.customer_opening_balances != null)
            {
                idx = 0;
                IList<ContactOpeningBalances> customer_balances = (_provision.business.customer_opening_balances);

                // The index advances only when nothing was removed, so the item that slides into
                // idx is checked too. Totals [0, 5, 0] go to [5, 0] at idx 0, then idx moves to 1
                // and removes the 0, giving [5].
                while (idx < customer_balances.Count)
                {
                    if (customer_balances[idx].total_amount == 0)
                        customer_balances.RemoveAt(idx);
                    else
                        idx++;
                }
            }

            if (_provision.business.supplier_opening_balances != null)
            {
                idx = 0;
                IList<ContactOpeningBalances> supplier_balances = (_provision.business.supplier_opening_balances);

                while (idx < supplier_balances.Count)
                {
                    if (supplier_balances[idx].total_amount == 0)
                        supplier_balances.RemoveAt(idx);
                    else
                        idx++;
                }
            }


            // A bank balance survives if either credit or debit is nonzero; only entries where
            // both are zero are removed.
            if (_provision.business.bank_opening_balances != null)
            {
                idx = 0;
                var op_balances = _provision.business.bank_opening_balances;

                while (idx < op_balances.Count)
                {
                    if (op_balances[idx].credit == 0 && op_balances[idx].debit == 0)
                        op_balances.RemoveAt(idx);
                    else
                        idx++;
                }
            }


            if (_provision.business.nominal_opening_balances != null)
            {
                idx = 0;
                var journal_lines = _provision.business.nominal_opening_balances.journal_lines;

                while (idx < journal_lines.Count)
                {
                    if (journal_lines[idx].credit == 0 && journal_lines[idx].debit == 0)
                        journal_lines.RemoveAt(idx);
                    else
                        idx++;
                }

                // When every journal line was zero, the whole nominal opening balance becomes null
                // rather than an empty journal.
                if (journal_lines.Count == 0)
                    _provision.business.nominal_opening_balances = null;
            }

            // Only when NumberYearToExport is 0 and ImportOpeningBalanceOnly is set are the
            // transaction lists below removed. Each list is scanned for warnings first and then
            // set to null, whatever its items' dates. With NumberYearToExport nonzero, every list
            // is kept.
            if (SageMigration.NumberYearToExport == 0)
            {
                if (_provision.business.journals != null && SageMigration.ImportOpeningBalanceOnly)
                {
                    foreach (var journal in _provision.business.journals)
                    {
                        // Only items dated after AccountsStartDate produce a warning. Items on or
                        // before it are dropped silently. ParseExact throws if a date does not
                        // match BelviVanImportHelper.DateFormat exactly.
                        if (DateTime.Compare(DateTime.ParseExact(journal.date, BelviVanImportHelper.DateFormat, CultureInfo.InvariantCulture), SageMigration.AccountsStartDate) > 0)
                        {
                            Status.Warn(StatusArea.GeneralJournalFlatFile, string.Format(ResourceUtil.GetString("#ErrorReport_Future_Journal#"), journal.reference), 0, "", MessageDetailLevel.Standard);
                        }
                    }
                    // The whole list is discarded, including items that only produced a warning.
                    _provision.business.journals = null;
                }

                if (_provision.business.purchase_invoices != null && SageMigration.ImportOpeningBalanceOnly)
                {
                    foreach (var invoice in _provision.business.purchase_invoices)
                    {
                        if (DateTime.Compare(DateTime.ParseExact(invoice.date, BelviVanImportHelper.DateFormat, CultureInfo.InvariantCulture), SageMigration.AccountsStartDate) > 0)
                        {
                            Status.Warn(StatusArea.GeneralJournalFlatFile, string.Format(ResourceUtil.GetString("#ErrorReport_Future_Purchase_Invoice#"), invoice.reference), 0, "", MessageDetailLevel.Standard);
                        }
                    }
                    _provision.business.purchase_invoices = null;
                }

                // Purchase credit notes reuse the purchase invoice warning text, just as sales
                // credit notes below reuse the sales invoice text.
                if (_provision.business.purchase_credit_notes != null && SageMigration.ImportOpeningBalanceOnly)
                {
                    foreach (var credit in _provision.business.purchase_credit_notes)
                    {
                        if (DateTime.Compare(DateTime.ParseExact(credit.date, BelviVanImportHelper.DateFormat, CultureInfo.InvariantCulture), SageMigration.AccountsStartDate) > 0)
                        {
                            Status.Warn(StatusArea.GeneralJournalFlatFile, string.Format(ResourceUtil.GetString("#ErrorReport_Future_Purchase_Invoice#"), credit.reference), 0, "", MessageDetailLevel.Standard);
                        }
                    }
                    _provision.business.purchase_credit_notes = null;
                }

                if (_provision.business.sales_invoices != null && SageMigration.ImportOpeningBalanceOnly)
                {
                    foreach (var invoice in _provision.business.sales_invoices)
                    {
                        if (DateTime.Compare(DateTime.ParseExact(invoice.date, BelviVanImportHelper.DateFormat, CultureInfo.InvariantCulture), SageMigration.AccountsStartDate) > 0)
                        {
                            Status.Warn(StatusArea.GeneralJournalFlatFile, string.Format(ResourceUtil.GetString("#ErrorReport_Future_Sales_Invoice#"), invoice.reference), 0, "", MessageDetailLevel.Standard);
                        }
                    }
                    _provision.business.sales_invoices = null;
                }

                if (_provision.business.sales_credit_notes != null && SageMigration.ImportOpeningBalanceOnly)
                {
                    foreach (var credit in _provision.business.sales_credit_notes)
                    {
                        if (DateTime.Compare(DateTime.ParseExact(credit.date, BelviVanImportHelper.DateFormat, CultureInfo.InvariantCulture), SageMigration.AccountsStartDate) > 0)
                        {
                            Status.Warn(StatusArea.GeneralJournalFlatFile, string.Format(ResourceUtil.GetString("#ErrorReport_Future_Sales_Invoice#"), credit.reference), 0, "", MessageDetailLevel.Standard);
                        }
                    }
                    _provision.business.sales_credit_notes = null;
                }

                if (_provision.business.other_payments != null && SageMigration.ImportOpeningBalanceOnly)
                {
                    foreach (var payment in _provision.business.other_payments)
                    {
                        if (DateTime.Compare(DateTime.ParseExact(payment.date, BelviVanImportHelper.DateFormat, CultureInfo.InvariantCulture), SageMigration.AccountsStartDate) > 0)
                        {
                            Status.Warn(StatusArea.GeneralJournalFlatFile, string.Format(ResourceUtil.GetString("#ErrorReport_Future_Other_Payment#"), payment.reference), 0, "", MessageDetailLevel.Standard);
                        }
                    }
                    _provision.business.other_payments = null;
                }

                if (_provision.business.contact_payments != null && SageMigration.ImportOpeningBalanceOnly)
                {
                    foreach (var payment in _provision.business.contact_payments)
                    {
                        if (DateTime.Compare(DateTime.ParseExact(payment.date, BelviVanImportHelper.DateFormat, CultureInfo.InvariantCulture), SageMigration.AccountsStartDate) > 0)
                        {
                            // Contact payments and refunds identify an item by its
                            // transaction_type_id followed by a space and its reference, not by
                            // the reference alone.
                            Status.Warn(StatusArea.GeneralJournalFlatFile, string.Format(ResourceUtil.GetString("#ErrorReport_Future_Contact_Payment#"), payment.transaction_type_id + " " + payment.reference), 0, "", MessageDetailLevel.Standard);
                        }
                    }
                    _provision.business.contact_payments = null;
                }

                if (_provision.business.contact_refunds != null && SageMigration.ImportOpeningBalanceOnly)
                {
                    foreach (var payment in _provision.business.contact_refunds)
                    {
                        if (DateTime.Compare(DateTime.ParseExact(payment.date, BelviVanImportHelper.DateFormat, CultureInfo.InvariantCulture), SageMigration.AccountsStartDate) > 0)
                        {
                            Status.Warn(StatusArea.GeneralJournalFlatFile, string.Format(ResourceUtil.GetString("#ErrorReport_Future_Contact_Payment#"), payment.transaction_type_id + " " + payment.reference), 0, "", MessageDetailLevel.Standard);
                        }
                    }
                    _provision.business.contact_refunds = null;
                }

                // Allocations are dropped with no date check and no warning.
                if (_provision.business.contact_allocations != null && SageMigration.ImportOpeningBalanceOnly)
                {
                    _provision.business.contact_allocations = null;
                }

            }
        }

        /// <summary>
        /// A new XMLBase is created on each call. The "LinkedAccount" tag deserializes into the
        /// LinkedAccounts type. Adding a tag needs both a case here and an AddImporter call in
        /// SetupImporters, or the element gets a null entity or the null importer.
        /// </summary>
        protected virtual ISourceEntity GetSourceEntity(ref XmlReader reader)
        {
            var xmlHelper = new XMLBase();

            // reader.Name must match a case exactly, including letter case; anything else falls to
            // default and yields null.
            switch (reader.Name)
            {
                case "Company":
                    return xmlHelper.FromXml<XmlObjects.Company>(ref reader);
                case "CompanyOther":
                    return xmlHelper.FromXml<XmlObjects.CompanyOther>(ref reader);
                case "CustomerContact":
                    return xmlHelper.FromXml<XmlObjects.CustomerContact>(ref reader);
                case "VendorContact":
                    return xmlHelper.FromXml<XmlObjects.VendorContact>(ref reader);
                case "SalesInvoice":
                    return xmlHelper.FromXml<XmlObjects.SalesInvoice>(ref reader);
                case "SalesReceipt":
                    return xmlHelper.FromXml<XmlObjects.SalesReceipt>(ref reader);
                case "SalesCreditNote":
                    return xmlHelper.FromXml<XmlObjects.SalesCreditNote>(ref reader);
                case "SalesDebitNote":
                    return xmlHelper.FromXml<XmlObjects.SalesDebitNote>(ref reader);
                case "SalesDeliveryOrder":
                    return xmlHelper.FromXml<XmlObjects.SalesDeliveryOrder>(ref reader);
                case "PurchaseInvoice":
                    return xmlHelper.FromXml<XmlObjects.PurchaseInvoice>(ref reader);
                case "PurchaseCreditNote":
                    return xmlHelper.FromXml<XmlObjects.PurchaseCreditNote>(ref reader);
                case "PurchaseDebitNote":
                    return xmlHelper.FromXml<XmlObjects.PurchaseDebitNote>(ref reader);
                case "PurchasePayment":
                    return xmlHelper.FromXml<XmlObjects.PurchasePayment>(ref reader);
                case "Remittance":
                    return xmlHelper.FromXml<XmlObjects.Remittance>(ref reader);
                case "OtherPayment":
                    return xmlHelper.FromXml<XmlObjects.OtherPayment>(ref reader);
                case "NominalAccount":
                    return xmlHelper.FromXml<XmlObjects.NominalAccount>(ref reader);
                case "BankTransfer":
                    return xmlHelper.FromXml<XmlObjects.BankTransfer>(ref reader);
                case "Journal":
                    return xmlHelper.FromXml<XmlObjects.Journal>(ref reader);
                case "TaxProfile":
                    return xmlHelper.FromXml<XmlObjects.TaxProfile>(ref reader);
                case "LinkedAccount":
                    return xmlHelper.FromXml<XmlObjects.LinkedAccounts>(ref reader);
                case "TaxAuthority":
                    return xmlHelper.FromXml<XmlObjects.TaxAuthority>(ref reader);
                case "CompanyTax":
                    return xmlHelper.FromXml<XmlObjects.CompanyTax>(ref reader);
                case "SalesOrderPrepayment":
                    return xmlHelper.FromXml<XmlObjects.SalesOrderPrepayment>(ref reader);
                case "PurchaseOrderPrepayment":
                    return xmlHelper.FromXml<XmlObjects.PurchaseOrderPrepayment>(ref reader);
                case "PriceList":
                    return xmlHelper.FromXml<XmlObjects.PriceList>(ref reader);
                case "Inventory":
                    return xmlHelper.FromXml<XmlObjects.Inventory>(ref reader);
                default:
                    return null;
            }
        }

        /// <summary>
        /// Each tag may be registered only once, because Dictionary.Add throws ArgumentException on
        /// a duplicate key. An override that registers a tag already added here would throw unless
        /// it skips the base call.
        /// </summary>
        protected virtual void SetupImporters()
        {
            AddImporter<ImportGlobals>("LinkedAccount");
            AddImporter<ImportGlobals>("CompanyOther");
            AddImporter<ImportGlobals>("TaxAuthority");
            AddImporter<ImportGlobals>("CompanyTax");

            AddImporter<ImportCompany>("Company");
            AddImporter<ImportNominalAccount>("NominalAccount");

            AddImporter<ImportContact>("VendorContact");
            AddImporter<ImportContact>("CustomerContact");

            AddImporter<ImportSalesInvoice>("SalesInvoice");
            AddImporter<ImportSalesInvoice>("SalesCreditNote");
            AddImporter<ImportSalesInvoice>("SalesDebitNote");

            AddImporter<ImportSalesReceipt>("SalesReceipt");
            AddImporter<ImportSalesDeliveryOrder>("SalesDeliveryOrder");

            AddImporter<ImportPurchaseInvoice>("PurchaseInvoice");
            AddImporter<ImportPurchaseInvoice>("PurchaseCreditNote");
            AddImporter<ImportPurchaseInvoice>("PurchaseDebitNote");

            AddImporter<ImportPurchasePayment>("PurchasePayment");
            AddImporter<ImportRemittance>("Remittance");
            AddImporter<ImportOtherPayment>("OtherPayment");

            AddImporter<ImportBankTransfer>("BankTransfer");
            AddImporter<ImportJournal>("Journal");

            AddImporter<ImportSalesOrderPrepayment>("SalesOrderPrepayment");
            AddImporter<ImportPurchaseOrderPrepayment>("PurchaseOrderPrepayment");

            AddImporter<ImportPriceList>("PriceList");

            AddImporter<ImportInventoryItems>("Inventory");
        }

        protected void AddImporter<T>(string xmlTag)
            where T : ImportEntityBase
        {
            // Needs a public parameterless constructor on T, otherwise Activator throws
            // MissingMethodException. The cast cannot fail because of the ImportEntityBase
            // constraint.
            var importer = (ImportEntityBase)Activator.CreateInstance(typeof(T));
            // Every importer gets the same provision reference, so all of them add to one shared
            // result.
            importer.Entity = _provision;
            importer.Mappers = _mappers;

            _importers.Add(xmlTag, importer);
        }

        private IImporter2 GetNullImporter()
        {
            return new NullImporterBase();
        }

        private void CreateJsonFile()
        {
            // File.CreateText overwrites any earlier file. This debug copy holds the unencrypted
            // provision and is written only in verbose mode.
            using (StreamWriter sw = File.CreateText(_fileNames.OutputFile + "_DEBUG.json"))
            {
                string json = _provision.ToJson();
                sw.Write(json);
            }
        }

        private void CreateJsonFileEncypted()
        {
            // The business is serialized and encrypted on its own and then removed. The ciphertext
            // goes into encrypted_business before the whole provision is serialized, so the output
            // file carries the business only in encrypted form.
            using (StreamWriter sw = File.CreateText(_fileNames.OutputFile))
            {
                IEncryptor e = new Encryptor();
                var data = _provision.business.ToJson();
                var cypherdata = e.Encrypt(data);
                _provision.business = null;
                _provision.encrypted_business = cypherdata;
                string json = _provision.ToJson();
                sw.Write(json);
            }
        }

        /// <summary>
        /// Send some information back for the import.
        /// </summary>
        private void UpdateSummaryReport()
        {
            // Counts recorded warnings whose StatusNumber is 1000 and reports that count through
            // the Message_ConvertToGeneralJournal text.
            int count = Status.GetWarningArray()
                  .Count(w => w.StatusNumber.Equals(1000));
            // A missing list counts as 0. In opening-balance-only mode with NumberYearToExport 0,
            // invoices and journals were already set to null and report 0.
            int bankAccounts = _provision?.business?.bank_accounts?.Count ?? 0;
            int contacts = _provision?.business?.contacts?.Count ?? 0;
            int purchaseInvoices = _provision?.business?.purchase_invoices?.Count ?? 0;
            int salesInvoices = _provision?.business?.sales_invoices?.Count ?? 0;
            int glFlatCount = _provision?.business?.journals?.Count() ?? 0;

            Status.Info(StatusArea.GeneralReport,
                        string.Format(ResourceUtil.GetString("Message_ConvertToGeneralJournal"), count), 0, "", MessageDetailLevel.Standard);
            Status.Info(StatusArea.GeneralReport,
                        string.Format(ResourceUtil.GetString("Message_BankAccounts"), bankAccounts), 0, "", MessageDetailLevel.Standard);
            Status.Info(StatusArea.GeneralReport,
                        string.Format(ResourceUtil.GetString("Message_Contacts"), contacts), 0, "", MessageDetailLevel.Standard);
            Status.Info(StatusArea.GeneralReport,
                        string.Format(ResourceUtil.GetString("Message_JournalEntries"), glFlatCount), 0, "", MessageDetailLevel.Standard);
            Status.Info(StatusArea.GeneralReport,
                        string.Format(ResourceUtil.GetString("Message_PurchaseInvoice"), purchaseInvoices), 0, "", MessageDetailLevel.Standard);
            Status.Info(StatusArea.GeneralReport,
                        string.Format(ResourceUtil.GetString("Message_SalesInvoice"), salesInvoices), 0, "", MessageDetailLevel.Standard);

            // Sorts after all six messages are added so they take their place among the earlier
            // warnings.
            Status.SortMessages();
        }

        /// <summary>
        /// remove given file from disk
        /// </summary>
        private void RemoveFile(string file)
        {
            // A file that does not exist is skipped. Any exception from the check or the delete is
            // logged at debug level and swallowed, so a failed delete never stops the output from
            // being written.
            try
            {
                if (File.Exists(@file))
                {
                    File.Delete(@file);
                }
            }
            catch (Exception exption)
            {
                Status.Debug(this, exption);
            }
        }

        /// <summary>
        /// Writes the debug JSON file in verbose mode, otherwise deletes the input XML file.
        /// </summary>
        private void ProcessDebugFiles()
        {
            // Exactly one branch runs. In verbose mode the debug JSON is written and the input XML
            // is kept; otherwise the input XML is deleted.
            if (DebugHelper.Verbose)
            {
                CreateJsonFile();
            }

            if (!DebugHelper.Verbose)
            {
                RemoveFile(InputXMLFile);
            }

        }

    }
}
