/*
 * XML-serialisable nominal account built from an S50NominalAccount record. MapRecord copies the
 * record's fields, renaming several of them along the way. It derives AccountGroup from the
 * account number through AccountCategoryMappingHelper and sets UseMultiCurrency from whether the
 * corrected currency code is CAD. GetIdentifiableInfo builds a readable label from the name, the
 * display account number and the currency.
 */
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    using System.Xml.Serialization;

    /// <summary>
    /// XmlSerializer writes this object as an element named NominalAccount.
    /// </summary>
    [XmlRoot("NominalAccount")]
    public class NominalAccount : S50XMLBase
    {
        /// <summary>
        /// Properties marked XmlAttribute are written as attributes of the NominalAccount element.
        /// </summary>
        [XmlAttribute]
        public int Id { get; set; }

        [XmlAttribute]
        public int InternalId { get; set; }

        [XmlAttribute]
        public string Name { get; set; }

        [XmlAttribute]
        public string NameF { get; set; }

        [XmlAttribute]
        public string AccountNo { get; set; }

        /// <summary>
        /// Without an XmlAttribute marker, XmlSerializer writes this public property as a child
        /// element rather than an attribute.
        /// </summary>
        public string AccountNoDisplayName { get; set; }

        [XmlAttribute]
        public decimal Balance { get; set; }

        [XmlAttribute]
        public bool IsUsed { get; set; }

        [XmlAttribute]
        public bool IsCreditCard { get; set; }

        [XmlAttribute]
        public bool IsInventory { get; set; }

        [XmlAttribute]
        public bool IsAllocatedToProject { get; set; }

        [XmlAttribute]
        public bool DoBankRec { get; set; }

        [XmlAttribute]
        public int AccountClass { get; set; }

        [XmlAttribute]
        public int AccountType { get; set; }

        [XmlAttribute]
        public string AccountGroup { get; set; }

        [XmlAttribute]
        public string AccountNotes { get; set; }

        [XmlAttribute]
        public string CurrencyCode { get; set; }

        [XmlAttribute]
        public string BranchName { get; set; }

        [XmlAttribute]
        public string TransitNumber { get; set; }

        [XmlAttribute]
        public string BankAccountNum { get; set; }

        [XmlAttribute]
        public string BankName { get; set; }

        [XmlAttribute]
        public string MappedAccountType { get; set; }

        [XmlAttribute]
        public bool UseMultiCurrency { get; set; }

        [XmlAttribute]
        public string GifiCode { get; set; }

        public override void MapRecord(IRecord record)
        {
            var s50NominalAccount = record as S50NominalAccount;
            // Records of any other type return early and leave every property at its current
            // value.
            if (s50NominalAccount == null)
            {
                return;
            }
            // A new helper is created for each mapped record.
            var accountCategoryMappingHelper = new AccountCategoryMappingHelper();
            this.Id = s50NominalAccount.Id;
            // The account number is stored as text for the string attribute.
            this.AccountNo = s50NominalAccount.AccountNo.ToString();
            this.AccountNoDisplayName = s50NominalAccount.AccountNoDisplayName.ToString();
            this.Name = s50NominalAccount.Name;
            this.NameF = s50NominalAccount.NameF;
            this.Balance = s50NominalAccount.Balance;
            this.IsUsed = s50NominalAccount.IsUsed;
            // Several target names differ from the source names, for example IsCreditCardAcct
            // becomes IsCreditCard and IsSetForBankRec becomes DoBankRec.
            this.IsCreditCard = s50NominalAccount.IsCreditCardAcct;
            this.IsInventory = s50NominalAccount.IsInventoryAcct;
            this.IsAllocatedToProject = s50NominalAccount.IsAllocatedToProject;
            this.DoBankRec = s50NominalAccount.IsSetForBankRec;
            this.AccountClass = s50NominalAccount.AccountClass;
            // AccountType is taken from the record's BankAccountType.
            this.AccountType = s50NominalAccount.BankAccountType;
            // The account group is derived from the account number rather than read from the
            // record.
            this.AccountGroup = accountCategoryMappingHelper.GetS50AccountGroup(s50NominalAccount.AccountNo);
            this.AccountNotes = s50NominalAccount.AccountNotes;
            this.CurrencyCode = s50NominalAccount.CurrencyCode;
            this.BranchName = s50NominalAccount.BranchName;
            this.TransitNumber = s50NominalAccount.TranNumber;
            this.BankAccountNum = s50NominalAccount.AccountNum;
            this.BankName = s50NominalAccount.BankName;
            this.GifiCode = s50NominalAccount.GifiCode;
            // The corrected code is compared with "CAD" ignoring case. For example, "cad" gives
            // UseMultiCurrency false, while "USD" gives true.
            this.UseMultiCurrency = !System.String.Equals(Utility.CorrectBaseCurrCode(s50NominalAccount.CurrencyCode), "CAD", System.StringComparison.OrdinalIgnoreCase);
        }

        public override string GetIdentifiableInfo()
        {
            // For example, Name "Cash", display number "1060" and currency "CAD" give "Cash (1060
            // - CAD)".
            return string.Format("{0} ({1} - {2})", this.Name, this.AccountNoDisplayName, this.CurrencyCode);
        }
    }
}
