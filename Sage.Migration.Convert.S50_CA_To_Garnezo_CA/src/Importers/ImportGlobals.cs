/*
 * Collects imported source entities into the static Global properties and shortens account numbers
 * using company settings. ProcessEntity keeps only the latest LinkedAccounts and CompanyOther but
 * appends every CompanyTax and TaxAuthority to lists created on first use. ResetEntities and
 * SaveEntity are empty, so this importer never clears the static state. GetAccountNoDisplayName
 * only trims once CompanyOther has been stored.
 */
using System;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport;
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers
{
    public class ImportGlobals : ImportEntityBase
    {
        protected override void ResetEntities()
        {
        }

        protected override void SaveEntity(ISourceEntity source)
        {
        }

        /// <summary>
        /// Returns true for every source; types not tested below are ignored.
        /// </summary>
        protected override bool ProcessEntity(ISourceEntity source)
        {
            // Linked Account
            if (source is LinkedAccounts)
            { 
            Global.LinkedAccounts = source as LinkedAccounts;
           
            }
            if (source is CompanyOther)
            {
                Global.CompanyOther = source as CompanyOther;
            }
            if(source is CompanyTax)
            {
                // The list is created once and then only appended to, so it keeps items from
                // earlier calls in the same process.
                if (Global.CompanyTaxList == null)
                {
                    Global.CompanyTaxList = new System.Collections.Generic.List<CompanyTax>();
                }
                Global.CompanyTaxList.Add(source as CompanyTax);

            }
            if(source is TaxAuthority)
            {
                if (Global.TaxAuthorityList == null)
                {
                    Global.TaxAuthorityList = new System.Collections.Generic.List<TaxAuthority>();

                }
                Global.TaxAuthorityList.Add(source as TaxAuthority);
            }
                
            return true;
        }
    }
    public class Global
    {
        public static LinkedAccounts LinkedAccounts { get; set; }
        public static CompanyOther CompanyOther { get; set; }
        public static System.Collections.Generic.List<CompanyTax> CompanyTaxList { get; set; }
        public static System.Collections.Generic.List<TaxAuthority> TaxAuthorityList { get; set; }

        public static string GetAccountNoDisplayName(string accountNo)
        {
            if (CompanyOther == null || accountNo == null)
                return accountNo;

            // An account number no longer than AccountNumberLength is returned unchanged.
            if (CompanyOther.AccountNumberLength >= accountNo.Length)
                return accountNo;


            // For example, "LA_12345" becomes "12345".
            if (accountNo.Length >= 8 && accountNo.Substring(0, 3) == "LA_")
                return accountNo.Substring(3);

            if (accountNo.Length >= 8 && accountNo.Substring(0, 4) == "9999")
            {
                 // For example, "9999001234" with AccountNumberLength 4 gives Substring(5), which
                 // is "01234".
                 return accountNo.Substring(accountNo.Length - CompanyOther.AccountNumberLength - 1);
            }

            // For example, "12345678" with AccountNumberLength 4 gives "1234".
            return accountNo.Substring(0, CompanyOther.AccountNumberLength);
      }

    }
}
