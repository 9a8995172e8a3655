/*
 * Keeps a process-wide record of which source codes have already been migrated, in one static
 * dictionary per kind of entity. Callers add a code once it is migrated and later ask whether it
 * was migrated, so duplicates can be skipped. The value stored for each code is its 1-based order
 * of first addition, and the counts come straight from the dictionary sizes. Nothing resets on its
 * own; entries stay until one of the clear methods or Clear runs.
 */
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public static class MigratedEntityCache
    {
        /// <summary>
        /// Unlike the code-keyed dictionaries below, this one is keyed by control type, and only
        /// Clear and ControlAccountWasMigrated touch it here; callers add to it directly.
        /// </summary>
        public static readonly ControlAccountsDictionary MigratedControlAccounts = new ControlAccountsDictionary();
        private static readonly Dictionary<string, int> MigratedCustomers = new Dictionary<string, int>();
        private static readonly Dictionary<string, int> MigratedSuppliers = new Dictionary<string, int>();
        private static readonly Dictionary<string, int> MigratedProducts = new Dictionary<string, int>();
        private static readonly Dictionary<string, int> MigratedSuppAdd = new Dictionary<string, int>();
        /// <summary>
        /// This dictionary and the other public ones can also be changed directly by callers,
        /// bypassing the Add methods and their duplicate check.
        /// </summary>
        public static readonly Dictionary<string, int> MigratedCustAdd = new Dictionary<string, int>();
        private static readonly Dictionary<string, int> MigratedBank = new Dictionary<string, int>();
        public static readonly Dictionary<string, int> MigratedNominal = new Dictionary<string, int>();
        public static readonly Dictionary<string, int> ProductCategories = new Dictionary<string, int>();
        public static readonly Dictionary<string, int> Employees = new Dictionary<string, int>();

        public static void AddMigratedCustomer(string code)
        {
            if (CustomerWasMigrated(code)) return;
            // The value is the position of first addition: the first code gets 1, the second 2. A
            // repeated code returns above, so Add never meets a duplicate key. A null code makes
            // the dictionary throw ArgumentNullException.
            MigratedCustomers.Add(code, MigratedCustomers.Count + 1);
        }

        public static bool CustomerWasMigrated(string code)
        {
            return MigratedCustomers.ContainsKey(code);
        }

        public static int MigratedCustomerCount
        {
            get { return MigratedCustomers.Count; }
        }

        public static int MigratedSupplierCount
        {
            get { return MigratedSuppliers.Count; }
        }
        public static int MigratedProductCount
        {
            get { return MigratedProducts.Count; }
        }
        public static int MigratedSupplierAddrCount
        {
            get { return MigratedSuppAdd.Count; }
        }
        public static int MigratedBankCount
        {
            get { return MigratedBank.Count; }
        }
        public static int MigratedNominalCount
        {
            get { return MigratedNominal.Count; }
        }


        public static void AddMigratedSupplier(string code)
        {
            if (SupplierWasMigrated(code)) return;
            MigratedSuppliers.Add(code, MigratedSuppliers.Count + 1);
        }

        public static bool SupplierWasMigrated(string code)
        {
            return MigratedSuppliers.ContainsKey(code);
        }

        /// <summary>
        /// Clears only the supplier codes; the other dictionaries keep their entries.
        /// </summary>
        public static void MigratedSuppliersClear()
        {
            MigratedSuppliers.Clear();
        }

        public static void AddMigratedProduct(string code)
        {
            if (ProductWasMigrated(code)) return;
            MigratedProducts.Add(code, MigratedProducts.Count + 1);
        }

        public static bool ProductWasMigrated(string code)
        {
            return MigratedProducts.ContainsKey(code);
        }

        public static void MigratedProductsClear()
        {
            MigratedProducts.Clear();
        }

        /// <summary>
        /// Customer and supplier addresses have no WasMigrated method, so the duplicate check is
        /// done inline with ContainsKey.
        /// </summary>
        public static void AddMigratedCustomerAddr(string code)
        {
            if (MigratedCustAdd.ContainsKey(code)) return;
            MigratedCustAdd.Add(code, MigratedCustAdd.Count + 1);
        }

        public static void AddMigratedSupplierAddr(string code)
        {
            if (MigratedSuppAdd.ContainsKey(code)) return;
            MigratedSuppAdd.Add(code, MigratedSuppAdd.Count + 1);
        }

        public static void AddMigratedBankAccount(string code)
        {
            if (BankAccountWasMigrated(code)) return;
            MigratedBank.Add(code, MigratedBank.Count + 1);

        }
        public static void AddMigratedNominalAccount(string code)
        {
            if (MigratedNominal.ContainsKey(code)) return;
            MigratedNominal.Add(code,MigratedNominal.Count+1);

        }
        public static bool BankAccountWasMigrated(string code)
        {
            return MigratedBank.ContainsKey(code);
        }

        /// <summary>
        /// Lookup is by control type rather than by code string.
        /// </summary>
        public static bool ControlAccountWasMigrated(SageMigration.SdoControlTypes code)
        {
            return MigratedControlAccounts.ContainsKey(code);
        }

        public static void AddMigratedEmployee(string code)
        {
            if (EmployeeWasMigrated(code)) return;
            Employees.Add(code, Employees.Count + 1);
        }
        public static bool EmployeeWasMigrated(string code)
        {
            return Employees.ContainsKey(code);
        }
        public static int MigratedEmployeeCount
        {
            get { return Employees.Count; }
        }
        public static void MigratedEmployeesClear()
        {
            Employees.Clear();
        }

        /// <summary>
        /// Resets every dictionary, including the product categories and control accounts, which
        /// have no separate clear method; employees are cleared through their own method.
        /// </summary>
        public static void Clear()
        {
            MigratedControlAccounts.Clear();
            MigratedCustomers.Clear();
            MigratedSuppliers.Clear();
            MigratedProducts.Clear();
            MigratedSuppAdd.Clear();
            MigratedCustAdd.Clear();
            MigratedBank.Clear();
            MigratedNominal.Clear();
            ProductCategories.Clear();
            MigratedEmployeesClear();
        }
    }
}
