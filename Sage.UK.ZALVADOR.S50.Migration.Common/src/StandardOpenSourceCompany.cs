/*
 * Pairs a company name with a connection string, both set through the constructor and freely
 * settable afterwards.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class StandardOpenSourceCompany : IOpenSourceCompany
    {
        public string CompanyName { get; set; }
        public string ConnectionString { get; set; }

        public StandardOpenSourceCompany(string companyName, string connectionString)
        {
            CompanyName = companyName;
            ConnectionString = connectionString;
        }
    }
}
