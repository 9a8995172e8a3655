/*
 * Lists six heading options with implicit values 0 to 5 in declaration order.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    /// <summary>
    /// A default-initialised field of this type holds UseHeadingOnly, the zero member.
    /// </summary>
    public enum MapperHeadingOptions
        {
        /// <summary>
        /// Selected through IMapperMetadata.HeaderFormat.
        /// </summary>
        UseHeadingOnly,
        UseProductNamePrefixes,
        UseSourceAndTargetPrefixes,
        WithoutSourceAndTargetPrefixes,
        Source,
        Destination
        }
    }
