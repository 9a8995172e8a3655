using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// Sends each element of the migration file to its importer. The element name is the XmlRoot
    /// of the entity class the importer takes. The importers are made once, after the company is
    /// connected, and disposed together at the end, when they write their indexes.
    /// </summary>
    public class Sage50EntityImporterFactory : EntityImporterFactoryBase, IEntityImporterFactory, IImporter
    {
        protected readonly Dictionary<string, IImporter2> _importers = new Dictionary<string, IImporter2>();

        private bool _disposed;

        public Sage50EntityImporterFactory()
        {
            SetupImporters();
        }

        protected virtual void SetupImporters()
        {
            AddImporter<ImportCentral>("SetupData");
            AddImporter<ImportCurrencies>("CurrencyData");
            AddImporter<ImportVATRates>("VATRate");
            AddImporter<ImportCOA>("NominalAccount");
            AddImporter<ImportNominalRanges>("NominalRange");
            AddImporter<ImportDepartments>("Department");
            AddImporter<ImportBankAccounts>("BankAccount");
            AddImporter<ImportCustomers>("Customer");
            AddImporter<ImportCustomerAddresses>("SalesDeliveryAddress");
            AddImporter<ImportSuppliers>("Supplier");
            AddImporter<ImportSupplierAddresses>("PurchaseDeliveryAddress");
            AddImporter<ImportProductGroups>("ProductCategory");
            AddImporter<ImportProducts>("Product");
            AddImporter<ImportTransactions>("Transaction");
            AddImporter<ImportSubmissionSettings>("ESubmissionSettings");
            _importers.Add("Attachment", new ImportAttachments(Path.GetFullPath(Path.Combine(SDO.TargetFolder, "..")), new Shortcuts(), new Folder()));
        }

        protected void AddImporter<T>(string xmlTag) where T : IImporter2, new()
        {
            _importers.Add(xmlTag, new T());
        }

        /// <summary>
        /// Reads the entity of the element the reader is on and leaves the reader after it; null
        /// for an element no importer takes.
        /// </summary>
        public ISourceEntity GetEntity(ref XmlReader reader)
        {
            switch (reader.Name)
            {
                case "SetupData": return S50SetupData.FromXml(ref reader);
                case "CurrencyData": return S50Currency.FromXml(ref reader);
                case "VATRate": return S50VATRate.FromXml(ref reader);
                case "NominalAccount": return S50NominalAccount.FromXml(ref reader);
                case "NominalRange": return S50Category.FromXml(ref reader);
                case "Department": return S50Department.FromXml(ref reader);
                case "BankAccount": return S50BankAccount.FromXml(ref reader);
                case "Customer": return S50Customer.FromXml(ref reader);
                case "SalesDeliveryAddress": return S50SalesDeliveryAddress.FromXml(ref reader);
                case "Supplier": return S50Supplier.FromXml(ref reader);
                case "PurchaseDeliveryAddress": return S50PurchaseDeliveryAddress.FromXml(ref reader);
                case "ProductCategory": return S50ProductCategory.FromXml(ref reader);
                case "Product": return S50Product.FromXml(ref reader, 0);
                case "Transaction": return S50ImpTransaction.FromXml(ref reader);
                case "ESubmissionSettings": return S50SubmissionSettings.FromXml(ref reader);
                case "Attachment": return new XMLBase().FromXml<S50ExpDocLib>(ref reader);
                default: return null;
            }
        }

        /// <summary>
        /// The importer of the element the reader is on (by the case-sensitive element name); null
        /// when there is none.
        /// </summary>
        public IImporter2 GetImporter(ref XmlReader reader)
        {
            _importers.TryGetValue(reader.Name, out IImporter2 importer);
            return importer;
        }

        public IEnumerable<IImporter2> AvailableImporters()
        {
            return _importers.Values;
        }

        public void Import(ref XmlReader reader)
        {
            ((IImporter)this).Import(ref reader);
        }

        /// <summary>
        /// The importer is picked before the entity is read, since reading moves the reader on.
        /// </summary>
        bool IImporter.Import(ref XmlReader reader)
        {
            var importer = GetImporter(ref reader);
            return importer != null && importer.Import(GetEntity(ref reader));
        }

        protected override void Dispose(bool disposing)
        {
            if (!_disposed && disposing)
            {
                foreach (var importer in _importers.Values)
                {
                    (importer as IDisposable)?.Dispose();
                }
            }
            _disposed = true;
            base.Dispose(disposing);
        }
    }
}
