/*
 * Declares a contract for code values that compare themselves against other code entities.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface ICodeEntity
    {
        bool Equals(ICodeEntity codeEntity);
    }
}
