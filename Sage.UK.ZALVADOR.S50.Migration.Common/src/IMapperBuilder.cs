/*
 * Builds an IGenericMapper for a given MapperType.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IMapperBuilder
        {
        IGenericMapper GetMapper(MapperType type);
        }
    }
