/*
 * Numbers ten account category groups, starting at 1 for Sales and rising by 80 for each next
 * group.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport {
    public enum CategoryType {
        Sales = 1,
        Purchase = 81,
        Expenses = 161,
        Overheads = 241,
        FixedAssets = 321,
        CurrentAssets = 401,
        CurrentLiab = 481,
        LongTermLiab = 561,
        CapitalReserves = 641,
        Taxation = 721,
    }
}
