/*
 * Declares GetCountryCode, which takes the strings sCode and henx and returns a string.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface ICountryCodeMapper
        {
        string GetCountryCode(string sCode, string henx);
        }
    }
