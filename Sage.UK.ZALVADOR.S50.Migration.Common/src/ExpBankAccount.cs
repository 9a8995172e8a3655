using System;
using System.ComponentModel;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Class representing export structure.
    /// </summary>
    [XmlRoot("BankAccount")]
    public class ExpBankAccount : ExpBase
    {
        /// <summary>
        /// Unique id - pkBankAcc
        /// </summary>
        [XmlAttribute]
        public int Id { get; set; }

        /// <summary>
        /// External reference
        /// </summary>
        [XmlAttribute, DefaultValue("")]
        public string ExpRef { get; set; }

        /// <summary>
        /// Boolean Y/N
        /// </summary>
        [XmlAttribute, DefaultValue("N")]
        public string IsPrimaryBankAccount { get; set; }

        // required attributes

        /// <summary>
        /// BACS ref
        /// </summary>
        [DefaultValue("")]
        public string BACSRef { get; set; }

        /// <summary>
        /// Account code 
        /// </summary>
        [DefaultValue("")]
        public string AccountCode { get; set; }

        /// <summary>
        /// IBAN number
        /// </summary>
        [DefaultValue("")]
        public string IBAN { get; set; }

        /// <summary>
        /// BIC/Swift
        /// </summary>
        [DefaultValue("")]
        public string BICSwift { get; set; }

        /// <summary>
        /// Description
        /// </summary>
        [DefaultValue("")]
        public string AccountDescription { get; set; }

        /// <summary>
        /// Account name
        /// </summary>
        [DefaultValue("")]
        public string AccountName { get; set; }

        /// <summary>
        /// Account number
        /// </summary>
        [DefaultValue("")]
        public string AccountNumber { get; set; }

        /// <summary>
        /// Account reference - uniqueIdentifier
        /// </summary>
        [DefaultValue("")]
        public string AccountRef { get; set; }

        /// <summary>
        /// Account type
        /// </summary>
        [DefaultValue(0)]
        public byte AccountType { get; set; }

        /// <summary>
        /// Address1..Address5
        /// </summary>
        public string GetAddress(int index)
        {
            // The property is found by a name built at run time, so index 3 reads Address3. The
            // index is not checked here, and only 1 to 5 match an address property on this class.
            // Because the name is a plain string, renaming Address1..Address5 still compiles but
            // stops this lookup from finding them, so any rename has to keep the "Address" prefix
            // and the numeric suffix together.
            return GetProperty(this, "Address" + index);
        }

        /// <summary>
        /// Address1..Address5
        /// </summary>
        public void SetAddress(int index, string value)
        {
            // This writes through the same built name as GetAddress, so index 5 sets Address5, and
            // the two methods must keep the same naming rule. An empty string matches the
            // DefaultValue on each address line, so that element is left out of the exported XML,
            // just as it is for a null value.
            ExpBase.SetProperty(this, "Address" + index, value);
        }

        /// <summary>
        /// Address line 1
        /// </summary>
        [DefaultValue("")]
        public string Address1 { get; set; }

        /// <summary>
        /// Address line 2
        /// </summary>
        [DefaultValue("")]
        public string Address2 { get; set; }

        /// <summary>
        /// Address line 3
        /// </summary>
        [DefaultValue("")]
        public string Address3 { get; set; }

        /// <summary>
        /// Address line 4
        /// </summary>
        [DefaultValue("")]
        public string Address4 { get; set; }

        /// <summary>
        /// Address line 5
        /// </summary>
        [DefaultValue("")]
        public string Address5 { get; set; }

        /// <summary>
        /// Bank Sort Code ref - cjfBankRef
        /// </summary>
        [DefaultValue(0)]
        public Int16 BankRef { get; set; }

        /// <summary>
        /// Contact name
        /// </summary>
        [DefaultValue("")]
        public string ContactName { get; set; }

        /// <summary>
        /// Currency
        /// </summary>
        [DefaultValue(0)]
        public byte Currency { get; set; }

        /// <summary>
        /// Currency ISO code
        /// </summary>
        [DefaultValue("")]
        public string CurrencyISOCode { get; set; }

        /// <summary>
        /// Flag used to delete the account
        /// </summary>
        [DefaultValue(0)]
        public Int16 DeletedFlag { get; set; }

        /// <summary>
        /// Email
        /// </summary>
        [DefaultValue("")]
        public string EMail { get; set; }

        /// <summary>
        /// Electronic Transmission
        /// </summary>
        [DefaultValue(0)]
        public Int16 ElecTrans { get; set; }

        /// <summary>
        /// Expiry date - if card
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime ExpiryDate { get; set; }

        /// <summary>
        /// External usage
        /// </summary>
        [DefaultValue(0)]
        public Int32 ExternalUsage { get; set; }

        /// <summary>
        /// Fax
        /// </summary>
        [DefaultValue("")]
        public string Fax { get; set; }

        /// <summary>
        /// Split with largest id
        /// </summary> 
        [DefaultValue(0)]
        public Int32 FirstSplit { get; set; }

        /// <summary>
        /// Balance in foreign currency
        /// </summary>
        [DefaultValue(0)]
        public double ForeignBalance { get; set; }

        /// <summary>
        /// ** Internal bank account **
        /// </summary>
        [DefaultValue(0)]
        public double LastRecBalance { get; set; }

        /// <summary>
        /// ** Internal bank account **
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime LastRecDate { get; set; }

        /// <summary>
        /// Split with smallest id
        /// </summary>
        [DefaultValue(0)]
        public Int32 LastSplit { get; set; }

        /// <summary>
        /// Account name - szName
        /// </summary>
        [DefaultValue("")]
        public string Name { get; set; }

        /// <summary>
        /// Next cheque number
        /// </summary>
        [DefaultValue("")]
        public string NextChqNo { get; set; }

        /// <summary>
        /// Next deposit number
        /// </summary>
        [DefaultValue("")]
        public string NextDepNo { get; set; }

        /// <summary>
        /// Next withdrawl no
        /// </summary>
        [DefaultValue("")]
        public string NextWithdrawalNo { get; set; }

        /// <summary>
        /// Count of number of Bank Rec Splits linked to this Bank Account
        /// </summary>
        [DefaultValue(0)]
        public Int32 NoOfSplit { get; set; }

        /// <summary>
        /// Count of number of Accountlink records linked to this Bank Account
        /// </summary>
        [DefaultValue(0)]
        public Int32 NoOfTran { get; set; }

        /// <summary>
        /// Number of PROPOSED recs linked to Bank Acc
        /// ** Internal bank account **
        /// </summary>
        [DefaultValue(0)]
        public Int32 NoOfUnreconciledItems { get; set; }

        /// <summary>
        /// No reconciliation flag (-1/1)
        /// shown as 11 in Improt logs
        /// </summary>
        [DefaultValue(0)]
        public byte NoReconciliationFlag { get; set; }

        /// <summary>
        /// Overdraft limit
        /// </summary>
        [DefaultValue(0)]
        public double OverdraftLimit { get; set; }

        /// <summary>
        /// Creation date
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordCreateDate { get; set; }

        /// <summary>
        /// Indicator if record to be deleted - csecCSDeleted
        /// </summary>
        [DefaultValue(0)]
        public Int16 RecordDeleted { get; set; }

        /// <summary>
        /// Modified date
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordModifyDate { get; set; }

        /// <summary>
        /// Sort code - NatWest cards and current accounts only
        /// </summary>
        [DefaultValue("")]
        public string SortCode { get; set; }

        /// <summary>
        /// Telephone
        /// </summary>
        [DefaultValue("")]
        public string Telephone { get; set; }

        /// <summary>
        /// Website
        /// </summary>
        [DefaultValue("")]
        public string Www { get; set; }
    }
}
