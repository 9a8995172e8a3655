/*
 * Imports customer accounts. The constructor empties SALES.DTA and two sales index files and opens
 * the customer resources. Import zeroes the balance unless BalanceTransactionsExported is "N" and
 * saves the customer with Update. On success it writes the customer's memo to a MEMO folder next
 * to the target data folder. A failed Update gives warning 3003 and still returns true. An
 * exception, including a rejected memo path, is reported through WarnOfError and returns false.
 */
using System;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Text;
using Ini;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class ImportCustomers : ImporterBase, IImporter2
    {
        private bool _disposed;

        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                S50Customer.ReleaseResources();
            }

            _disposed = true;

            base.Dispose(disposing);
        }

        public ImportCustomers()
        {
            // Emptied at construction, before any customer is written.
            SDO.ZapFile("SALES.DTA");
            SDO.ZapFile("SALINDEX.DTA");
            SDO.ZapFile("SALES_ACTIVE_INDEX.DTA");

            S50Customer.OpenResources();
        }

        public bool Import(ISourceEntity source)
        {
            Prepare();

            bool result = true;
            string exportRef = "";

            try
            {

                using (var customer = source as S50Customer)
                {
                    if (customer == null)
                    {
                        return LogError("Deserialization");
                    }

                    exportRef = customer.ExpRef;

                    // Any value other than exactly "N", including null, zeroes the balance before
                    // saving.
                    if (customer.BalanceTransactionsExported != "N")
                    {
                        customer.Balance = 0;
                    }


                    if (customer.Update())
                    {
                        Status.Update("Importing Customers", customer.AccountRef);

                        WriteMemo(customer);
                    }
                    else
                    {
                        Status.Warn(StatusArea.Customers, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(3003), customer.Name), 3003, exportRef);

                        Status.Debug(this, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(3003), customer.Name));
                    }
                }
            }
            catch (Exception ex)
            {
                Status.Debug(this, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(3003), exportRef));
                // Exceptions here are reported as warnings with the exception attached rather than
                // through LogError, and the record then counts as failed.
                Status.WarnOfError(StatusArea.Customers, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(3003), this), ex, 3003, exportRef);
                result = false;
            }
            finally
            {
                WrapUp();
            }

            return result;
        }

        public bool Rollback()
        {
            return true;
        }

        public bool LogError(object message, string currentRef = "", Exception ex = null)
        {
            Status.Error(StatusArea.Customers, string.Format(Status.GetMessageString(3003), message), 3003, currentRef, ex);
            return false;
        }

        /// <summary>
        /// Does nothing when the memo is null or empty.
        /// </summary>
        private void WriteMemo(S50Customer customer)
        {
            if (string.IsNullOrEmpty(customer.Memo))
            {
                return;
            }

            // The MEMO folder is a sibling of the target folder. For example, a target of
            // C:\Co\ACCDATA gives C:\Co\MEMO.
            var memoFolder = Path.GetFullPath(Path.Combine(SDO.TargetFolder, "..", "MEMO"));
            // Spaces are stripped from the account reference. For example, "AB 12" becomes
            // AB12.SLM.
            var memoPath = Path.GetFullPath(Path.Combine(memoFolder, customer.AccountRef.Replace(" ", "") + ".SLM"));

            // The memo must resolve directly inside the MEMO folder. A reference containing
            // separators or ".." resolves elsewhere and throws, which makes Import return false.
            if (!string.Equals(Path.GetDirectoryName(memoPath), memoFolder, StringComparison.OrdinalIgnoreCase))
            {
                throw new InvalidDataException(string.Format(CultureInfo.InvariantCulture, "Invalid account reference for memo file: {0}", customer.AccountRef));
            }

            // The file is opened with append set to false, so an existing memo is overwritten.
            var file = new StreamWriter(memoPath, false, Encoding.GetEncoding("ISO-8859-15"));
            // Each "\n\n" pair becomes a single CRLF while a lone "\n" is kept. For example,
            // "a\n\nb" becomes "a\r\nb". A NUL character is appended, and WriteLine then adds a
            // line break after it.
            file.WriteLine(string.Concat(customer.Memo.Replace("\n\n", "\r\n"), Convert.ToChar(0)));
            file.Close();
        }
    }
}
