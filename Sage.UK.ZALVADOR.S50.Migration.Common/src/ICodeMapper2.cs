/*
 * Maps source code entities to target code entities, checks either side for existence and returns
 * target codes as strings.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface ICodeMapper2
    {
        bool SourceCodeExists(ICodeEntity sourceCode);

        bool TargetCodeExists(ICodeEntity targetCode);

        string GetTargetCode(ICodeEntity sourceCode);

        void AddMapping(ICodeEntity sourceCode, ICodeEntity targetCode);
    }

}
