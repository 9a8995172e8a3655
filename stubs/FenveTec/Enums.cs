// Stand-in for the enumerations of the UK accounts product's data-objects type library
// (namespace FenveTec). The values are those of the embedded copies in 007 src/FenveTec.
namespace FenveTec
{
    /// <summary>
    /// Access modes (0 to 2) are combined by OR with a share mode (0 to 64).
    /// </summary>
    public enum OpenMode
    {
        sdoRead = 0,
        sdoReadWrite = 1,
        sdoWrite = 2,
        sdoShareCompat = 0,
        sdoShareExclusive = 16,
        sdoShareDenyWrite = 32,
        sdoShareDenyRead = 48,
        sdoShareDenyNone = 64,
        sdoDelete = 512,
        sdoCreate = 4096,
        sdoExist = 16384,
    }

    public enum PriceListType
    {
        plFixed = 0,
        plStandard = 1,
        plDecreasePercent = 2,
        plDecreaseValue = 3,
        plMarkupCost = 4,
        plMarkupValue = 5,
        plMarkupSales = 6,
    }

    public enum priceTypes
    {
        pricePriceList = 80,
        priceSpecial = 83,
        priceSupplier = 85,
    }

    /// <summary>
    /// Describes how a diary event recurs, from not recurring to an exception within a series.
    /// </summary>
    public enum DiaryEventOccurenceType
    {
        sdoNotRecurring = 0,
        sdoRecurrenceMaster = 1,
        sdoRecurrenceOccurrence = 2,
        sdoRecurrenceException = 3,
    }
}
