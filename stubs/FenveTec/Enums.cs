// Stand-in for the enumerations of the UK accounts product's data-objects type library
// (namespace FenveTec): the values the code names, numbered as in the embedded copies in 007
// src/FenveTec.
namespace FenveTec
{
    /// <summary>
    /// Access modes (0 to 2) are combined by OR with a share mode (0 to 64); the code passes the
    /// combined number cast to this type.
    /// </summary>
    public enum OpenMode
    {
    }

    public enum PriceListType
    {
        plDecreasePercent = 2,
    }

    public enum priceTypes
    {
        pricePriceList = 80,
    }

    /// <summary>
    /// Whether a diary event recurs: not at all, or as the master of a series.
    /// </summary>
    public enum DiaryEventOccurenceType
    {
        sdoNotRecurring = 0,
        sdoRecurrenceMaster = 1,
    }
}
