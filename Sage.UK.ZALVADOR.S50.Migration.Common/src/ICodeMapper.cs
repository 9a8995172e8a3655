/*
 * Maps source codes to destination codes as plain strings, with existence checks and an optional
 * length limit.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface ICodeMapper
    {
        bool SourceCodeExists(string sCode);

        bool DestCodeExists(string sCode);

        string GetSageCode(string sCode, int maxLength = 0);

        void AddMapping(string sourceCode, string destinationCode);
     }
}
