using System.Data;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Represents and entity mapper.
    /// </summary>
    public interface IEntityMapper
    {
        /// <summary>
        /// Maps the properties in a given IDataReader to this entity.
        /// </summary>
        void Map(IDataReader reader);
    }
}
