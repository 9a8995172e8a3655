/*
 * Resolves how items from the old data map onto the new system: it looks up mappers by type in the
 * "Mappings" page content, translates departments, tax rates and nominal accounts through their
 * selected items, and reads migration choices from the first mapper in Options. Each time Options
 * is assigned, the selected value for each option key is compared with the value seen before, so
 * OptionHasChanged can report edits. PageContent must be set before any mapping lookup. Options
 * must be set before option queries return anything but Option_Null.
 */
using System;
using System.Collections.Generic;
using Sage.UK.ZALVADOR.S50.Migration.Departments;
using Sage.UK.ZALVADOR.S50.Migration.CustomersSuppliers;
using Sage.UK.ZALVADOR.S50.Migration.OpeningBalances;
using Sage.UK.ZALVADOR.S50.Migration.Transactions;
using Sage.UK.ZALVADOR.S50.Migration.Employees;
using Sage.UK.ZALVADOR.S50.Migration.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common {
  public static class MappingHelper {

    /// <summary>
    /// Created tax rates are numbered upward from this value, and IsCreatedTaxCode treats any code
    /// at or above it as created.
    /// </summary>
    private static int Sage50TaxRateCreationStart = 32; // first code given to created tax rates

    public enum Category {
      Customer,
      Supplier,
      Product,
      OpeningBalances,
      NominalCodes,
      Departments,
      Employees,
      Transactions
    }

    /// <summary>
    /// Scans the mappers in order and returns the first whose Type matches, throwing
    /// ArgumentException if none does.
    /// </summary>
    public static IGenericMapper Mapper(MapperType type) {

      dynamic c = PageContent.PageContent("Mappings");

      foreach (dynamic m in c.Mappers) {

        if (m.Type == type) {
          return m;
        }
      }

      throw new ArgumentException("Invalid MapperType");
    }

    public static Contracts.IPageContentHandler PageContent {
      get; set;
    }

    /// <summary>
    /// The first mapper in Options holds the migration option selections; returns null when Options
    /// is null or has no mappers.
    /// </summary>
    private static IGenericMapper OptionMapper {
      get {
        dynamic options = Options;

        if (options == null) {
          return null;
        }

        if (options.Mappers == null || options.Mappers.Count == 0) {
          return null;
        }

        return options.Mappers[0];
      }
    }

    public static object Options {
      get {
        return _options;
      }
      set {
        _options = value;
        UpdateChangeFlags();
      }
    }

    /// <summary>
    /// A key not yet cached is flagged true, while a cached key is flagged only if its selected
    /// value differs; the current value is then cached. Runs on every Options assignment, so the
    /// flags compare the latest assignment with the one before it.
    /// </summary>
    private static void UpdateChangeFlags() {

      IGenericMapper optionMapper = OptionMapper;

      if (optionMapper == null) {
        return;
      }

      foreach (var mapping in optionMapper.Mappings) {

        string apiName = mapping.Key.Key;

        // query for changes in mappings
        if (OptionCache.ContainsKey(apiName) == true) {
          OptionChanged[apiName] = (OptionCache[apiName] != mapping.Value.Key);
        }
        else {
          OptionChanged[apiName] = true;
        }

        OptionCache[apiName] = mapping.Value.Key;
      }
    }

    public static IIndexItem MappedItem(MapperType type, string FixedItemKey) {

      return Mapper(type).SelectedItem(FixedItemKey);
    }

    public static string MappedItemTagValue(MapperType type, string FixedItemKey, string TagName) {

      return Mapper(type).SelectedItem(FixedItemKey).TagValue(TagName);
    }

    public static short MappedDepartment(string department) {

      short val;

      // Mapped department keys carry an offset of 10000, so key "10003" gives department 3 and a
      // non-numeric key gives 0.
      return (short)(short.TryParse(MappedItem(MapperType.Departments, department).Key, out val) ? val - 10000 : 0);
    }

    /// <summary>
    /// Rates mapped to CREATENEW get sequential codes in FixedList order. If the second and fourth
    /// fixed items are both CREATENEW, the second gets "32" and the fourth "33". Codes therefore
    /// stay stable only while the list order and mappings stay the same.
    /// </summary>
    public static string MappedTaxCode(string taxRate) {

      var taxCode = Sage50TaxRateCreationStart;
      var mapper = SageMigration.IsIrish == true ? MapperType.TaxRatesForIreland : MapperType.TaxRatesForUk;

      // auto map any non-mapped tax rates (ie. where code = CREATENEW)
      if (MappedItem(mapper, taxRate).Key == "CREATENEW") {
        foreach (var item in Mapper(mapper).FixedList) {

          string itemKey = item.Key;

          // only tax codes marked as "CREATENEW" are applicable
          if (MappedItem(mapper, itemKey).Key == "CREATENEW") {

            if (itemKey == taxRate) {
              return taxCode.ToStr();
            }

            ++taxCode;
          }
        }
      }

      return MappedItem(mapper, taxRate).Key;
    }

    public static bool IsCreatedTaxCode(string taxRate) {
      return (taxRate.ToInt() >= Sage50TaxRateCreationStart);
    }

    public static string MappedNominalAccount(int nlAcct, string nlDept) {

      // The lookup key joins account and department with a dash, so 4000 and "2" become "4000-2",
      // and the result is that item's AccountNumber tag.
      return MappedItemTagValue(MapperType.NominalCodes, string.Format("{0}-{1}", nlAcct, nlDept), "AccountNumber");
    }

    public static bool IsExportingCustomers() {

      return (SelectedMigrationOption(Category.Customer) != Mapping.MigrationOptions.Customer_None);
    }

    public static bool IsExportingSuppliers() {

      return (SelectedMigrationOption(Category.Supplier) != Mapping.MigrationOptions.Supplier_None);
    }

    public static bool IsExportingProducts() {

      return (SelectedMigrationOption(Category.Product) != Mapping.MigrationOptions.Product_None);
    }

    public static bool IsExportingEmployees() {

      return (SelectedMigrationOption(Category.Employees) != Mapping.MigrationOptions.Employee_None);
    }

    public static bool IsExportingUnreconciledTransactions() {

      // Unreconciled transactions are exported only under the OpeningBal_All choice, not merely
      // when opening balances are exported.
      return (SelectedMigrationOption(Category.OpeningBalances) == Mapping.MigrationOptions.OpeningBal_All);
    }

    public static bool IsExportingOpeningBalances() {

      return (SelectedMigrationOption(Category.OpeningBalances) != Mapping.MigrationOptions.OpeningBal_None);
    }

    public static bool IsExportingTransactions() {

      return (SelectedMigrationOption(Category.Transactions) != Mapping.MigrationOptions.Transaction_None);
    }

    public static string FormatAccountNumber(int nlAcct, string nlDept) {

      // Both department options drop the department suffix. Any other choice, including
      // Option_Null, keeps the "account-department" form.
      switch (SelectedMigrationOption(Category.Departments)) {
        case Mapping.MigrationOptions.Dept_UseDepartments:
          return string.Format("{0}", nlAcct);

        case Mapping.MigrationOptions.Dept_IgnoreDepartmentsAndConsolidate:
          return string.Format("{0}", nlAcct);
      }

      return string.Format("{0}-{1}", nlAcct, nlDept);
    }

    public static string FormatAccountNumber(string key) {

      // Under those two options the key must contain a dash, so "4000-2" becomes "4000".
      int dashPos = key.IndexOf('-');

      switch (SelectedMigrationOption(Category.Departments)) {
        case Mapping.MigrationOptions.Dept_UseDepartments:
          return string.Format("{0}", key.Substring(0, dashPos));

        case Mapping.MigrationOptions.Dept_IgnoreDepartmentsAndConsolidate:
          return string.Format("{0}", key.Substring(0, dashPos));
      }

      return key;
    }

    public static Mapping.MigrationOptions SelectedMigrationOption(Category category) {

      if (OptionMapper == null) {
        return Mapping.MigrationOptions.Option_Null;
      }

      // The option is found by the category's enum name, such as "Customer", and its selected key
      // is parsed as a short and cast to the option enum.
      return (Mapping.MigrationOptions)OptionMapper.SelectedItem(category.ToString()).Key.ToShort();
    }

    private static Dictionary<string, string> OptionCache = new Dictionary<string, string>();  // cache of migration option selections
    private static Dictionary<string, bool> OptionChanged = new Dictionary<string, bool>();  // flags to say an option selection has been changed
    private static object _options;

    public static bool OptionHasChanged(Category Category) {

      // Returns false for a category that no Options assignment has yet included.
      return (OptionChanged.ContainsKey(Category.ToString()) && OptionChanged[Category.ToString()]);
    }

    internal static byte GetCurrency() {

      // Irish migrations use EUR and all others use GBP.
      return (byte)(SageMigration.IsIrish == true ? Currency.EUR : Currency.GBP);
    }
  }
}
