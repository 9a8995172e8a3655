namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public enum MappingStatusFilter
    {
        /// <summary>
        /// Filters grid rows by mapping state.
        /// </summary>
        ShowCompleteOnly,
        ShowIncompleteOnly,
        ShowAll,
        /// <summary>
        /// Same filter as ShowCompleteOnly: mappers with every item mapped.
        /// </summary>
        ShowAllMapped = ShowCompleteOnly
    }
}
