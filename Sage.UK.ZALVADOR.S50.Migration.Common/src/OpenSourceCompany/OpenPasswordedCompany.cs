/*
 * Extends StandardOpenSourceCompany, passing it the company name and connection string, and adds a
 * user name and password that the constructor sets and that remain publicly writable afterwards.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common.OpenSourceCompany
{
    public class OpenPasswordedCompany : StandardOpenSourceCompany
    {
        #region Properties

        public string UserName { get; set; }

        public string Password { get; set; }

        #endregion

        public OpenPasswordedCompany(string companyName, string connectionString, string userName, string password)
            : base(companyName, connectionString)
        {
            UserName = userName;
            Password = password;
        }
    }
}
