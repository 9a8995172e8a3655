/*
 * Builds a destination code from a source code and a CodeMapper, and maxLength defaults to 0.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IReferenceCodeGenerator
        {
        string GenerateDestinationCode(string sourceCode, CodeMapper codeMapper, int maxLength = 0);
        }
    }
