namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    /// <summary>
    /// The not-supported page of the SBC Payroll page set: the page S50CANotSupportedPage, which lists
    /// the errors that stopped the migration (for payroll, a company without employees).
    /// </summary>
    public class S50CASBCPNotSupportedPage : S50CANotSupportedPage
    {
    }
}
