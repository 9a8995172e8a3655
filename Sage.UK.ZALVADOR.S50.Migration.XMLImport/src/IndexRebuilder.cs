/*
 * Rebuilds index files from scratch by walking each record set with MoveFirst/MoveNext and
 * collecting codes in an IndexManager. Each old file is zapped and then written, which matters
 * because WriteIndex appends. Customers, suppliers and products also get an active index holding
 * only records whose inactive flag is 0. The delivery-address rebuilds then build an account index
 * from the file they have just written.
 */
using System.Text;
using System.IO;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class IndexRebuilder
    {
        public static void RebuildCustomerIndex()
        {
            var index = new IndexManager("SALINDEX");
            var activeindex = new IndexManager("SALES_ACTIVE_INDEX");
            var customer = new S50Customer();
            var success = customer.MoveFirst();
            // Both indexes are filled in memory during a single pass over the records.
            while (success)
            {
                index.AddIndex(customer.AccountRef, customer.RecordNumber);
                if (customer.Inactive == 0)
                {
                    activeindex.AddIndex(customer.AccountRef, customer.RecordNumber);
                }
                success = customer.MoveNext();
            }
            // Zapping comes before writing because WriteIndex appends; without it, old entries
            // would remain ahead of the new ones.
            SDO.ZapFile("SALINDEX.DTA");
            SDO.ZapFile("SALES_ACTIVE_INDEX.DTA");
            // Writing SALINDEX also stores the customer count in control data, while the active
            // index count is not stored.
            index.WriteIndex();
            activeindex.WriteIndex();
        }

        public static void RebuildSupplierIndex()
        {
            var index = new IndexManager("PURINDEX");
            var activeindex = new IndexManager("PURCHASE_ACTIVE_INDEX");
            var supplier = new S50Supplier();
            var success = supplier.MoveFirst();
            while (success)
            {
                index.AddIndex(supplier.AccountRef, supplier.RecordNumber);
                if (supplier.Inactive == 0)
                {
                    activeindex.AddIndex(supplier.AccountRef, supplier.RecordNumber);
                }
                success = supplier.MoveNext();
            }
            SDO.ZapFile("PURINDEX.DTA");
            SDO.ZapFile("PURCHASE_ACTIVE_INDEX.DTA");
            index.WriteIndex();
            activeindex.WriteIndex();
        }

        public static void RebuildProductIndex()
        {
            var index = new IndexManager("STKINDEX");
            var activeindex = new IndexManager("STOCK_ACTIVE_INDEX");
            var stock = new S50Product();
            var success = stock.MoveFirst();
            while (success)
            {
                index.AddIndex(stock.StockCode, stock.RecordNumber);
                if (stock.InactiveFlag == 0)
                {
                    activeindex.AddIndex(stock.StockCode, stock.RecordNumber);
                }
                success = stock.MoveNext();
            }
            SDO.ZapFile("STKINDEX.DTA");
            SDO.ZapFile("STOCK_ACTIVE_INDEX.DTA");
            index.WriteIndex();
            activeindex.WriteIndex();
        }

        public static void RebuildNominalIndex()
        {
            var index = new IndexManager("NOMINDEX");
            var nominal = new S50NominalAccount();
            var success = nominal.MoveFirst();
            var rowindex = 0;
            while (success)
            {
                // Nominal entries get running numbers 1, 2, 3… in MoveNext order instead of a
                // stored record number.
                index.AddIndex(nominal.AccountRef, ++rowindex);
                success = nominal.MoveNext();
            }
            SDO.ZapFile("NOMINDEX.DTA");
            index.WriteIndex();
        }

        public static void RebuildBankIndex()
        {
            var index = new IndexManager("BNKINDEX");
            var bank = new S50BankAccount();
            var success = bank.MoveFirst();
            var rowindex = 0;
            while (success)
            {
                // Bank entries are numbered the same way as nominal entries, starting at 1.
                index.AddIndex(bank.AccountRef, ++rowindex);
                success = bank.MoveNext();
            }
            SDO.ZapFile("BNKINDEX.DTA");
            index.WriteIndex();
        }

        public static void RebuildPurchaseDeliveryAddressIndex()
        {
            var index = new IndexManager("PURDAIDX");
            var pda = new S50PurchaseDeliveryAddress();
            var success = pda.MoveFirst();
            while (success)
            {
                index.AddIndex(pda.Reference, pda.RecordNumber);
                success = pda.MoveNext();
            }
            SDO.ZapFile("PURDAIDX.DTA");
            index.WriteIndex();
            
            // The account index reads PURDAIDX.DTA from disk, so it must run after that file has
            // been written.
            RebuildPurchaseDAAccountIndex();
        }

        public static void RebuildSalesDeliveryAddressIndex()
        {
            var index = new IndexManager("SALDAIDX");
            var sda = new S50SalesDeliveryAddress();
            var success = sda.MoveFirst();
            while (success)
            {
                index.AddIndex(sda.Reference, sda.RecordNumber);
                success = sda.MoveNext();
            }
            SDO.ZapFile("SALDAIDX.DTA");
            index.WriteIndex();
            
            // Follows SALDAIDX.DTA being written, for the same reason as in the purchase rebuild.
            RebuildSalesDAAccountIndex();
        }
        
        public static void RebuildPurchaseDAAccountIndex()
        {
            RebuildDAAccountIndex("PURCHASEDA_ACCOUNT_INDEX.DTA", "PURDAIDX.DTA");
        }

        public static void RebuildSalesDAAccountIndex()
        {
            RebuildDAAccountIndex("SALESDA_ACCOUNT_INDEX.DTA", "SALDAIDX.DTA");
        }

        private static void RebuildDAAccountIndex(string daaccindex, string daindex)
        {
            var index = new IndexManager(daaccindex);
            // The source delivery-address index is read as 17-byte records: 13 code bytes followed
            // by a 4-byte int.
            var br = new BinaryReader(File.Open(Path.Combine(SDO.TargetFolder, daindex), FileMode.Open));

            // Only the target file is zapped; the source file stays open for reading.
            SDO.ZapFile(daaccindex);

            var recno = 0;
            while (br.BaseStream.Position != br.BaseStream.Length)
            {
                var code = br.ReadBytes(13);
                br.ReadInt32(); //skip row index
                
                //add the records to the da account index to be written after the whole index is read
                index.AddIndex(Encoding.ASCII.GetString(code, 0, code.Length), ++recno);
            }
            index.WriteIndex();
            br.Close();
        }
    }
}
