using System;
using System.ComponentModel;
using System.Globalization;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Expense type containing a Nominal account description where Name equals Description.
    /// </summary>
    [XmlRoot("NominalAccount")]
    public class ExpNominalAccount : ExpBase
    {
        /// <summary>
        /// Internal Id for this nominal account.
        /// </summary>
        [XmlAttribute()]
        public int Id { get; set; }

        /// <summary>
        /// External Ledger Code for this nominal account, e.g. g-l-code from Nominal table.
        /// </summary>
        [XmlAttribute()]
        public string ExpRef { get; set; }
        
        /// <summary>
        /// Internal Ledger Code for this nominal account, e.g. nl-code from Nominal table.
        /// </summary>
        [XmlAttribute()]
        public string AccountRef { get; set; }

        /// <summary>
        /// Name of the nominal account.
        /// </summary>
        [XmlAttribute()]
        [DefaultValue("")]
        public string Name { get; set; }

        /// <summary>
        /// Description of the nominal account.
        /// </summary>
        [XmlAttribute()]
        [DefaultValue("")]
        public string Description { get; set; }

        /// <summary>
        /// The type of thus nominal account, from Accounttype structure.
        /// \rNone = 0
        /// \rLiability = 1
        /// \rAssets = 2
        /// \rCostOfSales = 3
        /// \rExpenses = 4
        /// \rIncome = 5
        /// \rCapital = 6
        /// \rForOrderAccounting = 7
        /// \rMultiNatCurrProfitAndLoss = 8
        /// \rMultiNatCurrBalanceSheet = 9
        /// </summary>
        [XmlAttribute()]
        public byte AccountType { get; set; }

        /// <summary>
        /// The type of control account.
        /// \rNone = 0
        /// \rCustomer = 1
        /// \rSupplier = 2
        /// \rBank = 3
        /// \rPettyCash = 4
        /// \rForOrderAccounts = 5
        /// </summary>
        [XmlAttribute()]
        [DefaultValue(0)]
        public byte ControlAccountType { get; set; }

        /// <summary> 
        /// The balance of this nominal account.
        /// </summary>
        [XmlAttribute()]
        [DefaultValue(0)]
        public double Balance { get; set; }

        /// <summary>
        /// Referenced as BalanceTransactionsExported from Sage 50.
        /// Set value to Yes if you have exported any transactions that relate to balances brought forward (BBF) and opening
        /// balance (OPBAL) transactions from your previous accounting system, for example using The Transaction Class feature
        /// This property remains easily accessible even following updates to your company data.
        /// This property can be amended for accounting type nominal accounts only, you can not update control accounts.
        /// </summary>
        [XmlAttribute()]
        [DefaultValue("")]
        public string BalanceTransactionsExported { get; set; }

        /// <summary>
        /// This property gets or sets the name of the reporting nominal category that this nominal account is assigned to.
        /// If set to an empty string, this property indicates that the nominal account has no reporting category.
        /// </summary>
        [XmlAttribute()]
        [DefaultValue("")]
        public string ReportingCategory { get; set; }

        /// <summary>
        /// Helper method to setup a Nominal type of account.
        /// </summary>
        /// <param name="writer">The XML writer.</param>
        /// <param name="id">Internal id of this account.</param>
        /// <param name="expRef">External account code.</param>
        /// <param name="accountRef">Internal account code.</param>
        /// <param name="name">Name of account to import.</param>
        public void AddAccount(XmlWriter writer, int id, string expRef, string accountRef, string name, byte accountType = 0, byte controlAccountType = 0, double balance = 0.0)
        {
            // The properties are set on this instance and are not reset. After the call it still
            // holds this account's values, even if writing fails. BalanceTransactionsExported and
            // ReportingCategory are not parameters, so on a reused instance they carry over from
            // the previous account.
            try
            {
                Id = id;
                ExpRef = expRef;
                AccountRef = accountRef;
                Name = name;
                // Name is copied into Description, so both attributes always match for accounts
                // written through this helper.
                Description = name;
                AccountType = accountType;
                ControlAccountType = controlAccountType;
                Balance = balance;
                // Writing happens only after every property is assigned, so the output reflects
                // the full set of values passed in.
                ToXml(writer);
            }
            catch (ArgumentOutOfRangeException ex)
            {
                // Only ArgumentOutOfRangeException and FormatException are turned into a warning;
                // any other exception propagates to the caller. The message is formatted with this
                // instance and keyed by the account id, so the run continues with the next
                // account.
                Status.WarnOfError(StatusArea.VAT, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1700), this), ex, 1700, id.ToStr(), true);
            }
            catch (FormatException ex)
            {
                // Handled identically to the out-of-range case, with the same message number 1700
                // and the same id.
                Status.WarnOfError(StatusArea.VAT, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1700), this), ex, 1700, id.ToStr(), true);
            }
        }
    }
}
