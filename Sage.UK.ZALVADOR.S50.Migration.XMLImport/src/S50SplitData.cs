/*
 * Wraps one split record in a field store inherited from S50Base. Apart from Id and ExpRef, every
 * property reads and writes through GetField and SetField under a fixed upper-case key and has no
 * backing field of its own. FromXml deserializes an element with a lazily created, shared
 * XmlSerializer, which fills the record by calling each setter, so parsed values land in the field
 * store. Getters unbox the stored object to the property's exact type, which ties each key to one
 * CLR type. The member set is that of S50ImpTransactionSplit plus Id and ExpRef.
 */
using System;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class S50SplitData : S50Base
    {
        /// <summary>
        /// _serial is shared by every call and built on first use. There is no lock, so concurrent
        /// first calls can each build one, and the last assignment is the one kept.
        /// </summary>
        private static System.Xml.Serialization.XmlSerializer _serial;

        /// <summary>
        /// Expects the reader on an element named S50SplitData, since no XmlRoot renames it, and
        /// reads that element through its end tag into a new instance. A different root name or
        /// malformed XML makes Deserialize throw InvalidOperationException. The reader is passed by
        /// ref but never reassigned.
        /// </summary>
        public static S50SplitData FromXml(ref System.Xml.XmlReader reader)
        {
            if (_serial == null)
            {
                _serial = new XmlSerializer(typeof(S50SplitData));
            }
            return (S50SplitData)_serial.Deserialize(reader);
        }

        #region Properties

        /// <summary>
        /// Id is an ordinary auto-property filled from the Id attribute and is not kept under any
        /// field key.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public int Id { get; set; } // Identifier 

        /// <summary>
        /// XmlIgnore keeps ExpRef out of both reading and writing. After FromXml it stays null
        /// until code assigns it.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public string ExpRef { get; set; } // Export reference 

        /// <summary>
        /// The getter unboxes, so it works only if AMOUNT_PAID holds a boxed double. A boxed int
        /// such as 5 throws InvalidCastException, and a null value throws NullReferenceException.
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

        /// <summary>
        /// When an element is missing from the XML, its setter is never called. What the getter
        /// then returns for that key, or whether it throws, is decided by S50Base.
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
        /// No member here carries DefaultValue, so serializing calls every getter and writes every
        /// element. A key that lacks a value of the matching type makes that getter throw, and the
        /// serialization fails.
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

        /// <summary>
        /// short properties need a boxed short under their key. A boxed int or byte holding the
        /// same number, such as 1, still fails to unbox.
        /// </summary>
        public short DeletedFlag // Deleted Split 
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

        public short DeptNumber // Department No. 
        {
            get
            {
                return (short)GetField("DEPT_NUMBER");
            }
            set
            {
                SetField("DEPT_NUMBER", value);
            }
        }

        /// <summary>
        /// String getters use a reference cast, so a null stored value comes back as null instead
        /// of throwing. A stored value of another type throws InvalidCastException.
        /// </summary>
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

        public short DisputeType // Dispute Type 
        {
            get
            {
                return (short)GetField("DISPUTE_TYPE");
            }
            set
            {
                SetField("DISPUTE_TYPE", value);
            }
        }

        public int DoctorLink // Doctor Link 
        {
            get
            {
                return (int)GetField("DOCTOR_LINK");
            }
            set
            {
                SetField("DOCTOR_LINK", value);
            }
        }

        public int FirstUsage // 1st Usage Number 
        {
            get
            {
                return (int)GetField("FIRST_USAGE");
            }
            set
            {
                SetField("FIRST_USAGE", value);
            }
        }

        public double ForeignAmountPaid // Foreign Amount Paid 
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

        public int FundNumber // Fund No. 
        {
            get
            {
                return (int)GetField("FUND_NUMBER");
            }
            set
            {
                SetField("FUND_NUMBER", value);
            }
        }

        /// <summary>
        /// HeaderNumber is kept as given. Nothing here matches it against any header's Id or
        /// UniqueRef.
        /// </summary>
        public int HeaderNumber // Header No. 
        {
            get
            {
                return (int)GetField("HEADER_NUMBER");
            }
            set
            {
                SetField("HEADER_NUMBER", value);
            }
        }

        public string InternalRef // Internal Reference 
        {
            get
            {
                return (string)GetField("INTERNAL_REF");
            }
            set
            {
                SetField("INTERNAL_REF", value);
            }
        }

        public int LastUsage // Last Usage Number 
        {
            get
            {
                return (int)GetField("LAST_USAGE");
            }
            set
            {
                SetField("LAST_USAGE", value);
            }
        }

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

        public int NextNominal // Next Nominal 
        {
            get
            {
                return (int)GetField("NEXT_NOMINAL");
            }
            set
            {
                SetField("NEXT_NOMINAL", value);
            }
        }

        public int NextSplit // Next Split 
        {
            get
            {
                return (int)GetField("NEXT_SPLIT");
            }
            set
            {
                SetField("NEXT_SPLIT", value);
            }
        }

        public int NoOfUsage // Number of Usage 
        {
            get
            {
                return (int)GetField("NO_OF_USAGE");
            }
            set
            {
                SetField("NO_OF_USAGE", value);
            }
        }

        public string NominalCode // Nominal Code 
        {
            get
            {
                return (string)GetField("NOMINAL_CODE");
            }
            set
            {
                SetField("NOMINAL_CODE", value);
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

        public DateTime PostedDate // Posted Date 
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

        public int PrevNominal // Prev Nominal 
        {
            get
            {
                return (int)GetField("PREV_NOMINAL");
            }
            set
            {
                SetField("PREV_NOMINAL", value);
            }
        }

        public int PrevSplit // Prev Split No. 
        {
            get
            {
                return (int)GetField("PREV_SPLIT");
            }
            set
            {
                SetField("PREV_SPLIT", value);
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

        public short RecordDeleted // Record Deleted 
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

        public DateTime RecordModifyDate // Record Modify 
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

        public short Status // status 
        {
            get
            {
                return (short)GetField("STATUS");
            }
            set
            {
                SetField("STATUS", value);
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

        public short TaxCode // Tax Code 
        {
            get
            {
                return (short)GetField("TAX_CODE");
            }
            set
            {
                SetField("TAX_CODE", value);
            }
        }

        public int TranNumber // Transaction No. 
        {
            get
            {
                return (int)GetField("TRAN_NUMBER");
            }
            set
            {
                SetField("TRAN_NUMBER", value);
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

        public DateTime VatReconciledDate // VAT Reconciled Date 
        {
            get
            {
                return (System.DateTime)GetField("VAT_RECONCILED_DATE");
            }
            set
            {
                SetField("VAT_RECONCILED_DATE", value);
            }
        }

        /// <summary>
        /// VatReturnId is read like the other int members and needs a boxed int under
        /// VAT_RETURN_ID.
        /// </summary>
        public int VatReturnId // VAT Return ID 
        {
            get
            {
                return (int)GetField("VAT_RETURN_ID");
            }
            set
            {
                SetField("VAT_RETURN_ID", value);
            }
        }

        #endregion // Properties
    }
}
