/*
 * Wraps one bank record for XML import, exposing its columns as typed properties and the record
 * object's navigation and save calls as pass-throughs. The constructor creates the record object
 * and starts a new blank record. FromXml builds an instance from an XmlReader through XMLBase, and
 * the XmlRoot and XmlAttribute markings set the element and attribute names used. Field properties
 * read and write named fields through the inherited GetField and SetField, while Id lives only on
 * the wrapper. Resource handling is static and shares one manager across instances.
 */
using System;
using FenveTec;
using System.Xml.Serialization;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    using System.Xml;

    /// <summary>
    /// The S50Bank wrapper class
    ///
    /// </summary>
    [XmlRoot("BankAccount")]
    public class S50BankAccount : S50RecordBase
    {
        /// <summary>
        /// Record object behind AddNew, Edit, Update, the Move calls, Count and RecordNumber.
        /// </summary>
        private readonly BankRecord _object;
        private bool _disposed;
        /// <summary>
        /// Shared by all instances because OpenResources and ReleaseResources are static.
        /// </summary>
        private static SDOFileResourceManager _rm;
        /// <summary>
        /// Only sets the local flag before handing on; every call reaches base.Dispose.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
            }
            _disposed = true;
            base.Dispose(disposing);
        }
        /// <summary>
        /// The reader is passed by ref, so XMLBase.FromXml may replace the caller's reader
        /// variable; the parsing itself happens there.
        /// </summary>
        public static S50BankAccount FromXml(ref XmlReader reader)
        {
            return new XMLBase().FromXml<S50BankAccount>(ref reader);
        }
        public S50BankAccount()
        {
            // _object must be assigned before AddNew runs, because AddNew uses it; a null record
            // object makes the cast give null and AddNew throw NullReferenceException.
            _object = (BankRecord)CreateRecordBaseObject("BankRecord");
            AddNew();
        }
        /// <summary>
        /// This static property returns an array of file resources.
        /// </summary>
        public static string[] FileResources => new string[]{"BankData", "BankIndex"};

        public static bool OpenResources()
        {
            return OpenResources(out _rm, FileResources);
        }
        public static bool ReleaseResources()
        {
            return ReleaseResources(_rm);
        }
        public bool AddNew()
        {
            return _object.AddNew();
        }
        /// <summary>
        /// Each of these pass-throughs returns the record object's bool result unchanged, so
        /// callers must check it; nothing is reported here on false.
        /// </summary>
        public bool Update()
        {
            return _object.Update();
        }
        public bool Edit()
        {
            return _object.Edit();
        }
        public bool MoveFirst()
        {
            return _object.MoveFirst();
        }
        public bool MoveNext()
        {
            return _object.MoveNext();
        }
        /// <summary>
        /// Count is a property on the record object, while RecordNumber calls a method; both are
        /// read live on each access, not cached.
        /// </summary>
        public int Count => _object.Count;

        public int RecordNumber => _object.RecordNumber();

        /// <summary>
        /// Plain auto-property, written as an XML attribute but never stored in a record field.
        /// </summary>
        [XmlAttribute]
        public int Id { get; set; }
        public string AccountName
        {
            get => (string)GetField("ACCOUNT_NAME");
            set => SetField("ACCOUNT_NAME", value);
        }
		
        public string AccountNumber
        {
            get => (string)GetField("ACCOUNT_NUMBER");
            set => SetField("ACCOUNT_NUMBER", value);
        }
		
        public string AccountRef
        {
            get => (string)GetField("ACCOUNT_REF");
            set => SetField("ACCOUNT_REF", value);
        }
		
        /// <summary>
        /// Declared as sbyte here, and Currency as byte: the getter's unboxing cast only succeeds
        /// if the field is boxed as exactly that type, otherwise it throws InvalidCastException.
        /// </summary>
        public sbyte AccountType
        {
            get => (sbyte)GetField("ACCOUNT_TYPE");
            set => SetField("ACCOUNT_TYPE", value);
        }
        /// <summary>
        /// Index 1 builds "Address1" and reaches the ADDRESS_1 field; only 1 to 5 match a property,
        /// so any other index fails in the reflective lookup.
        /// </summary>
        public string GetAddress(int index)
        {
            return GetProperty(this, "Address" + index);
        }
        public void SetAddress(int index, string value)
        {
            SetProperty(this, "Address" + index, value);
        }
        public string Address1
        {
            get => (string)GetField("ADDRESS_1");
            set => SetField("ADDRESS_1", value);
        }
        public string Address2
        {
            get => (string)GetField("ADDRESS_2");
            set => SetField("ADDRESS_2", value);
        }
        public string Address3
        {
            get => (string)GetField("ADDRESS_3");
            set => SetField("ADDRESS_3", value);
        }
        public string Address4
        {
            get => (string)GetField("ADDRESS_4");
            set => SetField("ADDRESS_4", value);
        }
        public string Address5
        {
            get => (string)GetField("ADDRESS_5");
            set => SetField("ADDRESS_5", value);
        }
        public string BACSRef
        {
            get => (string)GetField("BACS_REFERENCE");
            set => SetField("BACS_REFERENCE", value);
        }
		
        public short BankRef
        {
            get => (short)GetField("BANK_REF");
            set => SetField("BANK_REF", value);
        }
		
        public string BICSwift
        {
            get => (string)GetField("BANK_BICSwift");
            set => SetField("BANK_BICSwift", value);
        }
		
        public string ContactName
        {
            get => (string)GetField("CONTACT_NAME");
            // The length limit is 30, and the account is identified by reading AccountRef from the
            // record at the moment of the set, so AccountRef should already be set for any warning
            // to name the right account.
            set =>
                // clip the name to fit the new length
                SetField("CONTACT_NAME", Safety.TruncateAndWarn(StatusArea.SalesLedger, "Contact Name", value, 30, "Bank Account", this.AccountRef));
        }
		
        public byte Currency
        {
            get => (byte)GetField("CURRENCY");
            set => SetField("CURRENCY", value);
        }
		
        public short DeletedFlag
        {
            get => (short)GetField("DELETED_FLAG");
            set => SetField("DELETED_FLAG", value);
        }
		
        public string EMail
        {
            get => (string)GetField("E_MAIL");
            set => SetField("E_MAIL", value);
        }
		
        public short ElecTrans
        {
            get => (short)GetField("ELEC_TRANS");
            set => SetField("ELEC_TRANS", value);
        }
		
        public DateTime ExpiryDate
        {
            get => (DateTime)GetField("EXPIRY_DATE");
            set => SetField("EXPIRY_DATE", value);
        }
		
        public int ExternalUsage
        {
            get => (int)GetField("EXTERNAL_USAGE");
            set => SetField("EXTERNAL_USAGE", value);
        }
		
        public string Fax
        {
            get => (string)GetField("FAX");
            set => SetField("FAX", value);
        }
		
        public int FirstSplit
        {
            get => (int)GetField("FIRST_SPLIT");
            set => SetField("FIRST_SPLIT", value);
        }
		
        public double ForeignBalance
        {
            get => (double)GetField("FOREIGN_BALANCE");
            set => SetField("FOREIGN_BALANCE", value);
        }
		
        public string IBAN
        {
            get => (string)GetField("BANK_IBAN");
            set => SetField("BANK_IBAN", value);
        }
		
        public double LastRecBalance
        {
            get => (double)GetField("LAST_REC_BALANCE");
            set => SetField("LAST_REC_BALANCE", value);
        }

        public DateTime LastRecDate
        {
            get => (DateTime)GetField("LAST_REC_DATE");
            set => SetField("LAST_REC_DATE", value);
        }
		
        public int LastSplit
        {
            get => (int)GetField("LAST_SPLIT");
            set => SetField("LAST_SPLIT", value);
        }
		
        public string Name
        {
            get => (string)GetField("NAME");
            set => SetField("NAME", value);
        }
		
        public string NextChqNo
        {
            get => (string)GetField("NEXT_CHQ_NO");
            set => SetField("NEXT_CHQ_NO", value);
        }
		
        public string NextDepNo
        {
            get => (string)GetField("NEXT_DEP_NO");
            set => SetField("NEXT_DEP_NO", value);
        }
		
        public string NextWithdrawalNo
        {
            get => (string)GetField("NEXT_WITHDRAWAL_NO");
            set => SetField("NEXT_WITHDRAWAL_NO", value);
        }
		
        public int NoOfSplit
        {
            get => (int)GetField("NO_OF_SPLIT");
            set => SetField("NO_OF_SPLIT", value);
        }
		
        public int NoOfTran
        {
            get => (int)GetField("NO_OF_TRAN");
            set => SetField("NO_OF_TRAN", value);
        }
		
        public int NoOfUnreconciledItems
        {
            get => (int)GetField("NO_OF_UNRECONCILED_ITEMS");
            set => SetField("NO_OF_UNRECONCILED_ITEMS", value);
        }
		
        public sbyte NoReconciliationFlag
        {
            get => (sbyte)GetField("NO_RECONCILIATION_FLAG");
            set => SetField("NO_RECONCILIATION_FLAG", value);
        }
		
        public double OverdraftLimit
        {
            get => (double)GetField("OVERDRAFT_LIMIT");
            set => SetField("OVERDRAFT_LIMIT", value);
        }

        /// <summary>
        /// Date fields unbox to DateTime; if the lookup yields a non-date value, for example a
        /// boxed 0, the getter throws InvalidCastException.
        /// </summary>
        public DateTime RecordCreateDate
        {
            get => (DateTime)GetField("RECORD_CREATE_DATE");
            set => SetField("RECORD_CREATE_DATE", value);
        }
		
        public short RecordDeleted
        {
            get => (short)GetField("RECORD_DELETED");
            set => SetField("RECORD_DELETED", value);
        }
		
        public DateTime RecordModifyDate
        {
            get => (DateTime)GetField("RECORD_MODIFY_DATE");
            set => SetField("RECORD_MODIFY_DATE", value);
        }
		
        public string SortCode
        {
            get => (string)GetField("SORT_CODE");
            set => SetField("SORT_CODE", value);
        }
		
        public string Telephone
        {
            get => (string)GetField("TELEPHONE");
            set => SetField("TELEPHONE", value);
        }
		
        public string Www
        {
            get => (string)GetField("WWW");
            set => SetField("WWW", value);
        }
    }
}
