/*
 * Imports customer delivery addresses while keeping an index of them. The constructor opens the
 * address resources and creates an IndexManager for "SALDAIDX". Each address that updates
 * successfully adds an entry keyed by its Reference, with its Count. Dispose writes the index out
 * and releases the resources, so Dispose has to be called for the index to be saved.
 */
using System;
using Sage.UK.ZALVADOR.S50.Migration.Common;


namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class ImportCustomerAddresses : ImporterBase, IImporter2
    {
        /// <summary>
        /// Static, so every instance shares it. Constructing a new importer replaces the manager,
        /// and disposing any instance writes it and clears it for all of them.
        /// </summary>
        private static IndexManager _index;
        private bool _disposed;

        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                // The null check covers the case where another instance has already written and
                // cleared the shared index.
                if (_index != null)
                {
                    _index.WriteIndex();
                    _index = null;
                }

                S50SalesDeliveryAddress.ReleaseResources();
            }

            _disposed = true;

            base.Dispose(disposing);
        }

        public ImportCustomerAddresses()
        {
            S50SalesDeliveryAddress.OpenResources();
            _index = new IndexManager("SALDAIDX");
        }

        public bool Import(ISourceEntity source)
        {
            Prepare();

            try
            {

                using (var s50DeliveryAddress = source as S50SalesDeliveryAddress)
                {
                    if (s50DeliveryAddress == null)
                    {
                        return LogError("Deserialization");
                    }

                    // A rejected address is logged as error 6500 against its Reference and makes
                    // Import return false.
                    if (!s50DeliveryAddress.Update())
                    {
                        return LogError("Update", s50DeliveryAddress.Reference);
                    }
                    Status.Update("Importing Customer Addresses", s50DeliveryAddress.Reference);

                    // The index is updated only when Update succeeds.
                    _index.AddIndex(s50DeliveryAddress.Reference, s50DeliveryAddress.Count);
                }

                return true;
            }
            catch (Exception ex)
            {
                return LogError(this, ex: ex);
            }
            finally
            {
                WrapUp();
            }
        }

        public bool Rollback()
        {
            return true;
        }

        /// <summary>
        /// Reports message 6500 in the CustomerAddresses area and always returns false.
        /// </summary>
        public bool LogError(object message, string currentRef = "", Exception ex = null)
        {
            Status.Error(StatusArea.CustomerAddresses, string.Format(Status.GetMessageString(6500), message), 6500, currentRef, ex);
            return false;
        }
    }
}
