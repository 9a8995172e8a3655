/*
 * Lists companies under a data root path, or reads one company's details from its path; each
 * operation comes in a blocking form and a Task-returning form.
 */
using System.Collections.Generic;

using System.Threading.Tasks;

using Sage.UK.ZALVADOR.S50.Migration.Common.Sage50;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface ICompaniesService
    {
        IEnumerable<CompanyInfo> ListCompanies(string dataRootPath = "");
        CompanyInfo GetCompanyInfo(string companyPath);

        Task<IEnumerable<CompanyInfo>> ListCompaniesAsync(string dataRootPath = "");
        Task<CompanyInfo> GetCompanyInfoAsync(string companyPath);
    }
}
