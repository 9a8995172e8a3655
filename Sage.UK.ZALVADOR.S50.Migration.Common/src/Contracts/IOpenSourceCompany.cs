namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    /// <summary>
    /// Open company attribute identifier
    /// </summary>
    public interface IOpenSourceCompany
        {
        /// <summary>
        /// Name of company
        /// </summary>
        string CompanyName { get; set; }
        /// <summary>
        /// Connection string of company
        /// </summary>
        string ConnectionString { get; set; }
        }

    }
