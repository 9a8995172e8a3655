/*
 * Source entity contract with an EntityName method and a settable MigrationReference.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface ISourceEntity
        {
        string EntityName();
        string MigrationReference { get; set; }
        }
    }
