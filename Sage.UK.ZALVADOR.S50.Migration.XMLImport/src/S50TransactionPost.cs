/*
 * Represents one posted transaction as a record in the S50Base field store. Apart from Id and
 * ExpRef, each property passes straight through to GetField and SetField under a fixed upper-case
 * key. FromXml builds one lazily shared XmlSerializer for the type and deserializes an element
 * into a new instance, and the serializer's setter calls are what fill the store. Getters unbox
 * the stored object to the exact declared type, so each key must hold that type whenever it is
 * read. Property names and types match S50ImpTransactionHeader, which carries the same data as
 * plain auto-properties with defaults.
 */
using System;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class S50TransactionPost : S50Base
    {
        #region Properties

        /// <summary>
        /// Each class declares its own static _serial, so this cache belongs to S50TransactionPost
        /// alone and is separate from the one in S50SplitData. It is filled without a lock, so
        /// concurrent first calls can each build a serializer.
        /// </summary>
        private static System.Xml.Serialization.XmlSerializer _serial;

        /// <summary>
        /// Reads one element named S50TransactionPost, since no XmlRoot renames it, from the
        /// reader's position through its end tag, and returns the filled object. A different root
        /// name or malformed XML makes Deserialize throw InvalidOperationException. The reader goes
        /// in by ref but is never reassigned. S50VATRate.FromXml, by contrast, builds a fresh
        /// serializer on every call.
        /// </summary>
        public static S50TransactionPost FromXml(ref System.Xml.XmlReader reader)
        {
            // Building the serializer for this type is the costly step, so only the first call
            // pays for it and later calls reuse the cached instance.
            if(_serial == null)
            {
                _serial = new XmlSerializer(typeof(S50TransactionPost)); 
            }
            return (S50TransactionPost) _serial.Deserialize(reader);
        }

        /// <summary>
        /// Id is read from the Id attribute into a plain auto-property outside the field store.
        /// With no DefaultValue it is always written, even when it is 0.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public int Id { get; set; } // Identifier 

        /// <summary>
        /// XmlIgnore means FromXml never sets ExpRef and serialization never writes it.
        /// S50ImpTransactionHeader, by contrast, keeps ExpRef as an attribute.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public string ExpRef { get; set; } // Export reference 

        /// <summary>
        /// The string getter uses a reference cast: a null stored value returns null, while a value
        /// of any other type throws InvalidCastException.
        /// </summary>
        public string AccountRef // Account Ref 
        {
            get
            {
                return (string)GetField("ACCOUNT_REF");
            }
            set
            {
                SetField("ACCOUNT_REF", value);
            }
        }

        /// <summary>
        /// The getter unboxes, so AMOUNT_PAID must hold a boxed double. A boxed float such as 1.5f,
        /// or a boxed int, throws InvalidCastException even though the number would convert, and
        /// null throws NullReferenceException.
        /// </summary>
        public double AmountPaid // Amount Paid 
        {
            get
            {
                return (double)GetField("AMOUNT_PAID");
            }
            set
            {
                SetField("AMOUNT_PAID", value);
            }
        }

        public string BankCode // Bank Code 
        {
            get
            {
                return (string)GetField("BANK_CODE");
            }
            set
            {
                SetField("BANK_CODE", value);
            }
        }

        /// <summary>
        /// byte getters need a boxed byte under their key. A flag of 1 stored as an int fails to
        /// unbox even though it fits in a byte.
        /// </summary>
        public byte BankFlag // Bank Flag 
        {
            get
            {
                return (byte)GetField("BANK_FLAG");
            }
            set
            {
                SetField("BANK_FLAG", value);
            }
        }

        /// <summary>
        /// An element missing from the XML means its setter is never called. What the getter later
        /// returns for that key, or whether it throws, is decided by S50Base.
        /// </summary>
        public byte Currency // Currency 
        {
            get
            {
                return (byte)GetField("CURRENCY");
            }
            set
            {
                SetField("CURRENCY", value);
            }
        }

        public byte CurrencyUsed // Currency Used 
        {
            get
            {
                return (byte)GetField("CURRENCY_USED");
            }
            set
            {
                SetField("CURRENCY_USED", value);
            }
        }

        /// <summary>
        /// No member carries DefaultValue, so serialization calls every getter and writes every
        /// date, including any that equal DateTime.MinValue. A key without a boxed DateTime makes
        /// serialization fail.
        /// </summary>
        public DateTime Date // Date 
        {
            get
            {
                return (System.DateTime)GetField("DATE");
            }
            set
            {
                SetField("DATE", value);
            }
        }

        public DateTime DateDue // Date Due 
        {
            get
            {
                return (System.DateTime)GetField("DATE_DUE");
            }
            set
            {
                SetField("DATE_DUE", value);
            }
        }

        public DateTime DateForecast // Date of Forecast 
        {
            get
            {
                return (System.DateTime)GetField("DATE_FORECAST");
            }
            set
            {
                SetField("DATE_FORECAST", value);
            }
        }

        public DateTime DateLastCharge // Date Last Charge 
        {
            get
            {
                return (System.DateTime)GetField("DATE_LAST_CHARGE");
            }
            set
            {
                SetField("DATE_LAST_CHARGE", value);
            }
        }

        /// <summary>
        /// short members need a boxed short, the same width as Int16 in S50ImpTransactionHeader. An
        /// XML value outside -32768 to 32767 fails to parse on read.
        /// </summary>
        public short DeletedFlag // Deleted Transaction 
        {
            get
            {
                return (short)GetField("DELETED_FLAG");
            }
            set
            {
                SetField("DELETED_FLAG", value);
            }
        }

        public DateTime DepositDate // Deposit Date 
        {
            get
            {
                return (System.DateTime)GetField("DEPOSIT_DATE");
            }
            set
            {
                SetField("DEPOSIT_DATE", value);
            }
        }

        public byte DepositFlag // Deposit Flag 
        {
            get
            {
                return (byte)GetField("DEPOSIT_FLAG");
            }
            set
            {
                SetField("DEPOSIT_FLAG", value);
            }
        }

        public string Details // Details 
        {
            get
            {
                return (string)GetField("DETAILS");
            }
            set
            {
                SetField("DETAILS", value);
            }
        }

        public short ElecTrans // Electronic Transaction 
        {
            get
            {
                return (short)GetField("ELEC_TRANS");
            }
            set
            {
                SetField("ELEC_TRANS", value);
            }
        }

        public double EuroGross // Euro Gross 
        {
            get
            {
                return (double)GetField("EURO_GROSS");
            }
            set
            {
                SetField("EURO_GROSS", value);
            }
        }

        public double EuroRate // Euro Rate 
        {
            get
            {
                return (double)GetField("EURO_RATE");
            }
            set
            {
                SetField("EURO_RATE", value);
            }
        }

        public byte FinanceCharge // Financial Charge 
        {
            get
            {
                return (byte)GetField("FINANCE_CHARGE");
            }
            set
            {
                SetField("FINANCE_CHARGE", value);
            }
        }

        /// <summary>
        /// FirstSplit, LastSplit and NoOfSplit are stored independently. For example, FirstSplit
        /// 10, LastSplit 12 and NoOfSplit 5 are all accepted as given, with no check between them.
        /// </summary>
        public int FirstSplit // 1st Split Number 
        {
            get
            {
                return (int)GetField("FIRST_SPLIT");
            }
            set
            {
                SetField("FIRST_SPLIT", value);
            }
        }

        public DateTime ForecastInclude // Forecast Include 
        {
            get
            {
                return (System.DateTime)GetField("FORECAST_INCLUDE");
            }
            set
            {
                SetField("FORECAST_INCLUDE", value);
            }
        }

        public double ForeignAmountPaid // Forein Amount Paid 
        {
            get
            {
                return (double)GetField("FOREIGN_AMOUNT_PAID");
            }
            set
            {
                SetField("FOREIGN_AMOUNT_PAID", value);
            }
        }

        public double ForeignGross // Foreign Gross 
        {
            get
            {
                return (double)GetField("FOREIGN_GROSS");
            }
            set
            {
                SetField("FOREIGN_GROSS", value);
            }
        }

        public double ForeignNetAmount // Foreign Net Amount 
        {
            get
            {
                return (double)GetField("FOREIGN_NET_AMOUNT");
            }
            set
            {
                SetField("FOREIGN_NET_AMOUNT", value);
            }
        }

        public double ForeignRate // Foreign Rate 
        {
            get
            {
                return (double)GetField("FOREIGN_RATE");
            }
            set
            {
                SetField("FOREIGN_RATE", value);
            }
        }

        public double ForeignTaxAmount // Foreign Tax Amount 
        {
            get
            {
                return (double)GetField("FOREIGN_TAX_AMOUNT");
            }
            set
            {
                SetField("FOREIGN_TAX_AMOUNT", value);
            }
        }

        public double InterestRate // Interest Rate 
        {
            get
            {
                return (double)GetField("INTEREST_RATE");
            }
            set
            {
                SetField("INTEREST_RATE", value);
            }
        }

        public string InvRef // Invoice Reference 
        {
            get
            {
                return (string)GetField("INV_REF");
            }
            set
            {
                SetField("INV_REF", value);
            }
        }

        public string JobReference // Job Reference 
        {
            get
            {
                return (string)GetField("JOB_REFERENCE");
            }
            set
            {
                SetField("JOB_REFERENCE", value);
            }
        }

        public int LastSplit // Last Split 
        {
            get
            {
                return (int)GetField("LAST_SPLIT");
            }
            set
            {
                SetField("LAST_SPLIT", value);
            }
        }

        /// <summary>
        /// NetAmount, TaxAmount and the gross figures are separate keys. Nothing here adds net and
        /// tax, so a net of 100 and tax of 20 produce no 120 and no check against ForeignGross or
        /// EuroGross.
        /// </summary>
        public double NetAmount // Net Amount 
        {
            get
            {
                return (double)GetField("NET_AMOUNT");
            }
            set
            {
                SetField("NET_AMOUNT", value);
            }
        }

        public int NextAccount // Next Account 
        {
            get
            {
                return (int)GetField("NEXT_ACCOUNT");
            }
            set
            {
                SetField("NEXT_ACCOUNT", value);
            }
        }

        public int NextBank // Next Bank 
        {
            get
            {
                return (int)GetField("NEXT_BANK");
            }
            set
            {
                SetField("NEXT_BANK", value);
            }
        }

        public short NoDisputed // No. of Disputed Splits 
        {
            get
            {
                return (short)GetField("NO_DISPUTED");
            }
            set
            {
                SetField("NO_DISPUTED", value);
            }
        }

        public int NoOfSplit // Number of Split 
        {
            get
            {
                return (int)GetField("NO_OF_SPLIT");
            }
            set
            {
                SetField("NO_OF_SPLIT", value);
            }
        }

        public short OpeningBalanceTrans // Opening Balance Transaction 
        {
            get
            {
                return (short)GetField("OPENING_BALANCE_TRANS");
            }
            set
            {
                SetField("OPENING_BALANCE_TRANS", value);
            }
        }

        public byte PaidFlag // Paid Flag 
        {
            get
            {
                return (byte)GetField("PAID_FLAG");
            }
            set
            {
                SetField("PAID_FLAG", value);
            }
        }

        /// <summary>
        /// POSTED_DATE is a separate key from DATE, so setting one does not change the other.
        /// </summary>
        public DateTime PostedDate // Date 
        {
            get
            {
                return (System.DateTime)GetField("POSTED_DATE");
            }
            set
            {
                SetField("POSTED_DATE", value);
            }
        }

        public short PostingLocation // Posting Location 
        {
            get
            {
                return (short)GetField("POSTING_LOCATION");
            }
            set
            {
                SetField("POSTING_LOCATION", value);
            }
        }

        public string PracticeSolutionsRefn // Practice Solutions Reference 
        {
            get
            {
                return (string)GetField("PRACTICE_SOLUTIONS_REFN");
            }
            set
            {
                SetField("PRACTICE_SOLUTIONS_REFN", value);
            }
        }

        public int PrevAccount // Previous  Account 
        {
            get
            {
                return (int)GetField("PREV_ACCOUNT");
            }
            set
            {
                SetField("PREV_ACCOUNT", value);
            }
        }

        public int PrevBank // Previous Bank 
        {
            get
            {
                return (int)GetField("PREV_BANK");
            }
            set
            {
                SetField("PREV_BANK", value);
            }
        }

        public byte PrintedFlag // Printed Flag 
        {
            get
            {
                return (byte)GetField("PRINTED_FLAG");
            }
            set
            {
                SetField("PRINTED_FLAG", value);
            }
        }

        public string ProtxRefn // Protx Reference 
        {
            get
            {
                return (string)GetField("PROTX_REFN");
            }
            set
            {
                SetField("PROTX_REFN", value);
            }
        }

        public DateTime ReconDate // Reconciliation Date 
        {
            get
            {
                return (System.DateTime)GetField("RECON_DATE");
            }
            set
            {
                SetField("RECON_DATE", value);
            }
        }

        public DateTime RecordCreateDate // Record Create Date 
        {
            get
            {
                return (System.DateTime)GetField("RECORD_CREATE_DATE");
            }
            set
            {
                SetField("RECORD_CREATE_DATE", value);
            }
        }

        public short RecordDeleted // Record Deleted Flag 
        {
            get
            {
                return (short)GetField("RECORD_DELETED");
            }
            set
            {
                SetField("RECORD_DELETED", value);
            }
        }

        public DateTime RecordModifyDate // Record Modify Date 
        {
            get
            {
                return (System.DateTime)GetField("RECORD_MODIFY_DATE");
            }
            set
            {
                SetField("RECORD_MODIFY_DATE", value);
            }
        }

        public short RevaluationTrans // Revaluation Transaction 
        {
            get
            {
                return (short)GetField("REVALUATION_TRANS");
            }
            set
            {
                SetField("REVALUATION_TRANS", value);
            }
        }

        /// <summary>
        /// SettDiscountRate and InterestRate are stored as any double, with no range check.
        /// </summary>
        public double SettDiscountRate // Settlement Discount Rate 
        {
            get
            {
                return (double)GetField("SETT_DISCOUNT_RATE");
            }
            set
            {
                SetField("SETT_DISCOUNT_RATE", value);
            }
        }

        public double TaxAmount // Tax Amount 
        {
            get
            {
                return (double)GetField("TAX_AMOUNT");
            }
            set
            {
                SetField("TAX_AMOUNT", value);
            }
        }

        public byte Type // Type 
        {
            get
            {
                return (byte)GetField("TYPE");
            }
            set
            {
                SetField("TYPE", value);
            }
        }

        /// <summary>
        /// UniqueRef is a plain int under UNIQUE_REF. This class does not enforce that it is
        /// unique.
        /// </summary>
        public int UniqueRef // Unique Reference 
        {
            get
            {
                return (int)GetField("UNIQUE_REF");
            }
            set
            {
                SetField("UNIQUE_REF", value);
            }
        }

        public string UserName // User Name 
        {
            get
            {
                return (string)GetField("USER_NAME");
            }
            set
            {
                SetField("USER_NAME", value);
            }
        }

        /// <summary>
        /// VatFlag is the last key-backed member and follows the same unboxing rule: VAT_FLAG must
        /// hold a boxed byte when read or serialized.
        /// </summary>
        public byte VatFlag // VAT Flag 
        {
            get
            {
                return (byte)GetField("VAT_FLAG");
            }
            set
            {
                SetField("VAT_FLAG", value);
            }
        }

        #endregion // Properties
    }
}
