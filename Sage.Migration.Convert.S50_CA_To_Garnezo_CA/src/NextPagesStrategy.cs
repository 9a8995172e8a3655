/*
 * Decides where the wizard goes after the company selection and login pages. The base strategy
 * reads the company record and its additional settings. It returns the not-supported page name
 * when either cannot be read or the company fails a support rule, and null when every check
 * passes. The two derived strategies run that check only while a connection is open, turning null
 * into their first page option, and otherwise return a fixed fallback page.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Pages;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    public class S50NextPageStrategy : NextPageStrategyBase
    {
        public S50NextPageStrategy(IConversionPlugin converter)
            : base(converter)
        {
        }

        public override string NextPage
        {
            get
            {
                S50CompanyRecord companyData = null;
                // An unavailable scan result and a null record both count as failure, so the rules
                // below never read a null record.
                if (RecordsScanner.Instance.ScanCompany(ref companyData) != PreScan.Available || companyData == null)
                {
                    Status.Debug(StatusArea.WIZARD, "Failed to Check Company Data");
                    return S50PageName.PAGE_NOTSUPPORTED;
                }

                S50CompanyOth companyOth = null;
                var sql = Query.GetCompanyOth();
                if (RecordsScanner.Instance.GetSingleEntity(ref companyOth, sql) != PreScan.Available || companyOth == null)
                {
                    Status.Debug(StatusArea.WIZARD, "Failed to Check Company Data");
                    return S50PageName.PAGE_NOTSUPPORTED;
                }

                // Any single rule rejects the company: a corrected base currency code other than
                // CAD, history mode, cash basis, negative inventory allowed, or IsSage50Supported
                // returning false.
                if (!"CAD".Equals(Utility.CorrectBaseCurrCode(companyData.BaseCurrCode)) ||
                    companyData.IsInHistoryMode ||
                    companyOth.UseCashBasis ||
                    companyOth.AllowNegativeInventory ||
                    !RecordsScanner.Instance.IsSage50Supported())
                {
                    Status.Error(StatusArea.WIZARD, ResourceUtil.GetString("CompanyNotSupportedPage_ErrorMsg"));
                    return S50PageName.PAGE_NOTSUPPORTED;
                }
                // Null means no redirect, so each derived strategy supplies its own next page.
                return null;
            }
        }
    }

    public class LoginPageStrategy : S50NextPageStrategy
    {
        public LoginPageStrategy(string page1, string page2, IConversionPlugin converter)
            : base(converter)
        {
            // Order matters: index 0 is the page after a passed check, and index 1 is the page
            // used when no connection is open.
            PageOptions.Add(page1);
            PageOptions.Add(page2);
        }

        public override string NextPage
        {
            get
            {
                if (ConnectionManager.Instance.IsConnectionOpen)
                {
                    // Example: with an open connection and a CAD company that passes every rule,
                    // base returns null and PageOptions[0] is used.
                    return base.NextPage ?? PageOptions[0];
                }
                return PageOptions[1];
            }
        }
    }

    public class NotSupportedErrorStrategy : S50NextPageStrategy
    {
        public NotSupportedErrorStrategy(string page, IConversionPlugin converter)
            : base(converter)
        {
            PageOptions.Add(page);
        }

        public override string NextPage
        {
            get
            {
                if (ConnectionManager.Instance.IsConnectionOpen)
                {
                    return base.NextPage ?? PageOptions[0];
                }
                return S50PageName.PAGE_NOTSUPPORTED;
            }
        }
    }
}
