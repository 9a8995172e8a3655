namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    /// <summary>
    /// Defines the standard functionalities of a data entity object.
    /// </summary>
    public interface IRecord
    {
        /// <summary>
        /// Gets the default query.
        /// </summary>
        /// <returns>Returns a Query object.</returns>
        Query GetDefaultQuery();
    }
}
