/*
 * Builds Sage 50 journals in memory and writes them out as XML export transactions. A static
 * factory creates one of four subclasses and calls its SetHeaderDetails. That call stores the
 * shared header (reference, description, date, trader or bank code, currency, rate) and starts an
 * empty line dictionary, so it must run before Addline, Save or the totals. Addline stores each
 * line as unsigned amounts, with the sign carried by a JD or JC type. Save writes trader and bank
 * journals as one header with a split per line, writes nominal journals as one transaction per
 * line, and re-posts lines whose tax code is -1 as a separate nominal journal.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.Xml;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// SDO Journal
    /// </summary>
    public class SDOJournal
    {
        /// <summary>
        /// The Journal type (Sales, Purchases, Nominal etc.)
        /// </summary>
        private S50TransType _trxType;
        /// <summary>
        /// Journal Lines
        /// </summary>
        private Dictionary<string, SDOJournalData> _dicJnlLines;
        /// <summary>
        /// Single Header JNL
        /// </summary>
        private bool _bSingleHeader;
        /// <summary>
        /// Account Code or Bank Code
        /// </summary>
        private string _sCode;
        /// <summary>
        /// Invoice Reference
        /// </summary>
        private string _sInvRef;
        /// <summary>
        /// Header Details
        /// </summary>
        private string _sHeaderDesc;
        /// <summary>
        /// Currency Key
        /// </summary>
        private byte _currencyKey;
        /// <summary>
        /// Foreign Rate
        /// </summary>
        private double _exchangeRate;
        /// <summary>
        /// Flags whether or this is an opening balance journal
        /// </summary>
        public bool IsOpeningBalanceJournal;
        /// <summary>
        /// An optional extra reference. Not standard across the journal types
        /// </summary>
        public string ExpRef;
        /// <summary>
        /// Date of Posting
        /// </summary>
        private DateTime _postingDate;

        /// <summary>
        /// Set by the trader and bank subclasses' SetHeaderDetails; the nominal subclass never sets
        /// it. In Save it picks the type code and header Type byte, and for single-header journals
        /// it also decides which code goes into AccountRef and BankCode.
        /// </summary>
        public S50TransType JournalType
        {
            get { return _trxType; }
            set { _trxType = value; }
        }

        public string JournalDesc
        {
            // Returns the description stored by SetHeaderDetails, and is null until that has run.
            get { return _sHeaderDesc; }
        }

        /// <summary>
        /// Sets the External (extended) property on the transaction
        /// Not used by all transaction types
        /// </summary>
        public string ExtendedRef { get; set; }

        /// <summary>
        /// Create a Nominal Opening Balance Journal from the supplied information
        /// </summary>
        /// <param name="nominalAccount"></param>
        /// <param name="departmentref"></param>
        /// <param name="openingBalanceControlAccount"></param>
        /// <param name="invRef"></param>
        /// <param name="description"></param>
        /// <param name="postingDate"></param>
        /// <param name="amount"></param>
        /// <returns></returns>
        public static SDONLJournal CreateNominalOpeningBalanceJournal(Int32 nominalAccount, short departmentref,
            Int32 openingBalanceControlAccount, string invRef, string description, DateTime postingDate,
            decimal amount, int currency = 0, double exchangeRate = 0d)
        {
            //create the journal and flag as an OB
            SDONLJournal oBal = CreateSingleLineNominalOpeningBalanceJournal(nominalAccount, departmentref, invRef, description, postingDate, amount, currency, exchangeRate);
            // create the balancing line on the Opening Bal Control account
            oBal.Addline(openingBalanceControlAccount, SageMigration.DefaultDepartmentRef, description, amount*-1);

            // The two lines cancel: for amount 250 the nominal account gets a JD line of 250 and
            // the control account a JC line of 250 on the default department. With amount 0
            // Addline drops both lines and the journal is empty.
            return oBal;
        }

        /// <summary>
        /// Create a Nominal Opening Balance Journal from the supplied information
        /// </summary>
        /// <param name="nominalAccount"></param>
        /// <param name="departmentref"></param>
        /// <param name="invRef"></param>
        /// <param name="description"></param>
        /// <param name="postingDate"></param>
        /// <param name="amount"></param>
        /// <returns></returns>
        public static SDONLJournal CreateSingleLineNominalOpeningBalanceJournal(Int32 nominalAccount,
            short departmentref, string invRef, string description, DateTime postingDate,
            decimal amount, int currency = 0, double exchangeRate = 0d)
        {
            //Create the journal and flag as an OB
            SDONLJournal oBal = new SDONLJournal();
            // The header must come first, because it creates the line dictionary that Addline
            // writes to and supplies the date, description and reference copied into each line.
            oBal.SetHeaderDetails(invRef, description, postingDate, currency, exchangeRate);
            // Setting this flag makes Save replace the posting date with
            // SageMigration.OpeningBalancesPostingDate and mark the header as an opening balance
            // transaction.
            oBal.IsOpeningBalanceJournal = true;
            // add the balance line on the nominal account
            oBal.Addline(nominalAccount, departmentref, description, amount);

            return oBal;
        }

        /// <summary>
        /// Create Customer Opening Balance Journal
        /// </summary>
        /// <param name="customercode"></param>
        /// <param name="departmentref"></param>
        /// <param name="openingBalanceControlAccount"></param>
        /// <param name="invRef"></param>
        /// <param name="description"></param>
        /// <param name="postingDate"></param>
        /// <param name="amount"></param>
        /// <param name="vatamount"></param>
        /// <param name="currency"></param>
        /// <param name="exchangeRate"></param>
        /// <returns></returns>
        public static SDOSLJournal CreateCustomerOpeningBalanceJournal(
            string customercode, short departmentref, Int32 openingBalanceControlAccount, string invRef, string extRef,
            string description, DateTime postingDate, decimal amount, decimal vatamount,
            int currency = 0, double exchangeRate = 0d)
        {
            //debtors are Invoices
            var transType = (amount < 0) ? S50TransType.sdoSC : S50TransType.sdoSI;

            // The customer code becomes the header account code, while the single line below is
            // posted to the opening balance control account. An amount of exactly zero gives an
            // SI, and if the VAT is also zero Addline drops the line.
            var so = CreateSalesJournal(customercode, transType, invRef, extRef, description,
                postingDate, currency, exchangeRate);

            // add the balance line on the OB account
            so.Addline(openingBalanceControlAccount,
                departmentref, description, amount, Sage50TaxCodes.NonVatableTaxCode.ToShort(), vatamount);

            // flag as OB
            so.IsOpeningBalanceJournal = true;

            return so;
        }

        /// <summary>
        /// Create Supplier OB Journal
        /// </summary>
        /// <param name="suppliercode"></param>
        /// <param name="departmentref"></param>
        /// <param name="openingBalanceControlAccount"></param>
        /// <param name="invRef"></param>
        /// <param name="description"></param>
        /// <param name="postingDate"></param>
        /// <param name="amount"></param>
        /// <param name="vatamount"></param>
        /// <param name="currency"></param>
        /// <param name="exchangeRate"></param>
        /// <returns></returns>
        public static SDOPLJournal CreateSupplierOpeningBalanceJournal(
            string suppliercode, short departmentref, Int32 openingBalanceControlAccount, string invRef, string extRef,
            string description, DateTime postingDate, decimal amount, decimal vatamount,
            int currency = 0, double exchangeRate = 0d)
        {
            // creditors are invoice
            var transType = (amount < 0) ? S50TransType.sdoPC : S50TransType.sdoPI;

            // As with customers, the supplier code goes into the header and the line goes to the
            // control account. A negative amount gives PC, zero or positive gives PI, and Addline
            // keeps only the magnitude.
            var po = CreatePurchaseJournal(suppliercode, transType, invRef, extRef, description,
                postingDate, currency, exchangeRate);

            // add the balance line on the OB account
            po.Addline(openingBalanceControlAccount,
                departmentref, description, amount, Sage50TaxCodes.NonVatableTaxCode.ToShort(), vatamount);

            // flag as OB
            po.IsOpeningBalanceJournal = true;

            return po;
        }

        /// <summary>
        /// Both trader factories copy extRef into ExtendedRef, which Save writes to every split's
        /// InternalRef.
        /// </summary>
        public static SDOPLJournal CreatePurchaseJournal(string sTraderCode, S50TransType eTrxType,
            string invRef, string extRef, string headerDesc, DateTime postingDate, int currency = 0, double exchangeRate = 0d)
        {
            SDOPLJournal journal = new SDOPLJournal();
            journal.SetHeaderDetails(sTraderCode, eTrxType, invRef, headerDesc, postingDate, currency, exchangeRate);
            journal.ExtendedRef = extRef;

            return journal;
        }

        public static SDOSLJournal CreateSalesJournal(string sTraderCode, S50TransType eTrxType,
            string invRef, string extRef, string headerDesc, DateTime postingDate, int currency = 0, double exchangeRate = 0d)
        {
            SDOSLJournal journal = new SDOSLJournal();
            journal.SetHeaderDetails(sTraderCode, eTrxType, invRef, headerDesc, postingDate, currency, exchangeRate);
            journal.ExtendedRef = extRef;

            return journal;
        }

        /// <summary>
        /// No ExtendedRef is set here, so bank splits get a null InternalRef unless the caller sets
        /// it afterwards.
        /// </summary>
        public static SDOCBJournal CreateBankJournal(string sBankCode, S50TransType eTrxType,
            string invRef, string headerDesc, DateTime postingDate, int currency = 0, double exchangeRate = 0d)
        {
            SDOCBJournal journal = new SDOCBJournal();
            journal.SetHeaderDetails(sBankCode, eTrxType, invRef, headerDesc, postingDate, currency, exchangeRate);

            return journal;
        }

        /// <summary>
        /// Nominal journals take no trader or bank code and no type; each line's own JD or JC
        /// decides the transaction type in Save.
        /// </summary>
        public static SDONLJournal CreateNominalJournal(string invRef, string headerDesc, DateTime postingDate,
            int currency = 0, double exchangeRate = 0d)
        {
            SDONLJournal journal = new SDONLJournal();
            journal.SetHeaderDetails(invRef, headerDesc, postingDate, currency, exchangeRate);

            return journal;
        }
        
        /// <summary>
        /// Resets all header state and replaces the line dictionary, so calling it again discards
        /// any lines already added. A non-zero currency is narrowed with Convert.ToByte, which
        /// throws OverflowException for values outside 0 to 255, negatives included.
        /// </summary>
        protected void SetHeaderDetails(string invRef, string headerDesc, DateTime postingDate, bool isSingleHeader, string sCode,
            int currency = 0, double exchangeRate = 0d)
        {
            _sInvRef = invRef;
            _sHeaderDesc = headerDesc;
            _postingDate = postingDate;
            _sCode = sCode;
            _bSingleHeader = isSingleHeader;
            _dicJnlLines = new Dictionary<string, SDOJournalData>();

            // The currency key comes from the currency argument when one is given; otherwise the
            // default from MappingHelper is used.
            _currencyKey = (currency != 0) ? Convert.ToByte(currency) : MappingHelper.GetCurrency();
            _exchangeRate = exchangeRate;
        }

        /// <summary>
        /// Maps a transaction type to its two-letter code for ExpTransaction.TypeID; any type not
        /// listed here yields an empty string.
        /// </summary>
        private string GetTrxTypeID(S50TransType type)
        {
            var trxType = string.Empty;
            switch (type)
            {
                case S50TransType.sdoBP:
                    trxType = "BP";
                    break;
                case S50TransType.sdoBR:
                    trxType = "BR";
                    break;
                case S50TransType.sdoCP:
                    trxType = "CP";
                    break;
                case S50TransType.sdoCR:
                    trxType = "CR";
                    break;
                case S50TransType.sdoSC:
                    trxType = "SC";
                    break;
                case S50TransType.sdoSD:
                    trxType = "SD";
                    break;
                case S50TransType.sdoPC:
                    trxType = "PC";
                    break;
                case S50TransType.sdoPD:
                    trxType = "PD";
                    break;
                case S50TransType.sdoPP:
                    trxType = "PP";
                    break;
                case S50TransType.sdoPR:
                    trxType = "PR";
                    break;
                case S50TransType.sdoSP:
                    trxType = "SP";
                    break;
                case S50TransType.sdoSR:
                    trxType = "SR";
                    break;
                case S50TransType.sdoSA:
                    trxType = "SA";
                    break;
                case S50TransType.sdoSI:
                    trxType = "SI";
                    break;
                case S50TransType.sdoPA:
                    trxType = "PA";
                    break;
                case S50TransType.sdoPI:
                    trxType = "PI";
                    break;
                case S50TransType.sdoJC:
                    trxType = "JC";
                    break;
                case S50TransType.sdoJD:
                    trxType = "JD";
                    break;
            }
            return trxType;
        }

        /// <summary>
        /// Writes the journal to the given writer and always returns true. Each split written
        /// increments the shared SageMigration.TransactionExportID, and a header Id is read before
        /// its splits are added, so later transactions get higher ids.
        /// </summary>
        public virtual bool Save(XmlWriter writer)
        {
            ExpTransaction exp = new ExpTransaction();

            var header = false;
            var noVatJournalLines = false; // flags that journal lines with not vat exist
            // This overwrites the stored posting date for good, so the header, every split and any
            // appended nominal journal use the opening-balance date; the copies already held in
            // the lines are not read by Save.
            if (IsOpeningBalanceJournal)
                _postingDate = SageMigration.OpeningBalancesPostingDate;

            foreach (var key in _dicJnlLines.Keys)
            {
                var jnlDetail = _dicJnlLines[key];
                // Single-header journals reuse one ExpTransaction for all lines; the others start
                // a fresh one per line, so each nominal line is written as its own transaction.
                if (!_bSingleHeader)
                {
                    exp = new ExpTransaction();
                }

                // The header flag only becomes true in the single-header branch, so for nominal
                // journals this block runs on every line and fills each fresh transaction's
                // header.
                if (!header)
                {
                    // Every type except JC, JD, BP and BR takes the stored code as AccountRef.
                    if (_bSingleHeader && (_trxType != S50TransType.sdoJC && _trxType != S50TransType.sdoJD && 
                        _trxType != S50TransType.sdoBP && _trxType != S50TransType.sdoBR))
                    {
                        exp.Header.AccountRef = _sCode;
                    }

                    exp.Id = SageMigration.TransactionExportID;
                    exp.TypeID = GetTrxTypeID(_trxType);
                    exp.ExpRef = ExpRef;
                    exp.Header.Date = _postingDate;
                    exp.Header.PostedDate = _postingDate;
                    exp.Header.Details = _sHeaderDesc;
                    exp.Header.InvRef = _sInvRef;
                    exp.Header.ForeignRate = _exchangeRate;
                    exp.Header.Currency = _currencyKey;
                    exp.Header.OpeningBalanceTrans = (IsOpeningBalanceJournal) ? (short)1 : (short)0;

                    if (_bSingleHeader)
                    {
                        // Header.Type holds the enum's numeric value, while TypeID holds its
                        // two-letter code.
                        exp.Header.Type = Convert.ToByte(_trxType);
                        header = true;

                        // BankCode comes from the stored code for SC, SD, PC, PD, BP, BR, CP and
                        // CR, and from the first line's nominal account for SR, SA, PP, PA, SP and
                        // PR. It is left unset for any other type, such as SI or PI.
                        switch (_trxType)
                        {
                            case S50TransType.sdoSC:
                            case S50TransType.sdoSD:
                            case S50TransType.sdoPC:
                            case S50TransType.sdoPD:
                            case S50TransType.sdoBP:
                            case S50TransType.sdoBR:
                            case S50TransType.sdoCP:
                            case S50TransType.sdoCR:
                                exp.Header.BankCode = _sCode;
                                break;
                            case S50TransType.sdoSR:
                            case S50TransType.sdoSA:
                            case S50TransType.sdoPP:
                            case S50TransType.sdoPA:
                            case S50TransType.sdoSP:
                            case S50TransType.sdoPR:
                                exp.Header.BankCode = jnlDetail.NominalAcct;
                                break;
                        }
                    }
                    else
                    {
                        // For nominal journals the line's JD or JC overrides the TypeID set just
                        // above, and the line's nominal account becomes the bank code.
                        exp.TypeID = GetTrxTypeID(jnlDetail.TrxType);
                        exp.Header.Type = Convert.ToByte(jnlDetail.TrxType);
                        exp.Header.BankCode = jnlDetail.NominalAcct;
                    }
                }

                // A line with tax code -1 produces no split here and is handled again after the
                // loop. Every other line becomes a split whose Type copies the header Type.
                if (jnlDetail.VatRate != -1)
                {
                    var split = exp.Add();
                    SageMigration.TransactionExportID++;
                    split.Type = exp.Header.Type;
                    split.NominalCode = jnlDetail.NominalAcct;
                    split.DeptNumber = jnlDetail.DepartmentRef;
                    split.TaxCode = jnlDetail.VatRate;
                    // Amounts are unsigned and the split's direction comes from its Type. In
                    // multi-currency journals NetAmount and TaxAmount are 0, and only the foreign
                    // amounts carry values.
                    split.NetAmount = jnlDetail.Amt;
                    split.TaxAmount = jnlDetail.VatAmt;
                    split.Date = _postingDate;
                    split.Details = jnlDetail.LineDesc;
                    split.InternalRef = ExtendedRef;
                    split.ForeignNetAmount = jnlDetail.ForeignNetAmt;
                    split.ForeignTaxAmount = jnlDetail.ForeignTaxAmt;
                }
                else
                {
                    noVatJournalLines = true;
                }

                if (!_bSingleHeader)
                {
                    // The transaction is written even when the line had tax code -1 and so added
                    // no split.
                    exp.ToXml(writer);
                }
            }
            // The shared transaction is written once after all lines. With no lines at all its
            // header is never filled, but it is still written.
            if (_bSingleHeader) exp.ToXml(writer);
            // There were valid journal lines that did not have any vat attached to it.
            if (noVatJournalLines)
            {
                // The -1 lines are posted again as a nominal journal with currency 0, which
                // selects MappingHelper.GetCurrency(), and rate 0. It shares the reference,
                // description and the possibly replaced posting date.
                var journaToAppend = new SDONLJournal();
                journaToAppend.SetHeaderDetails(_sInvRef, _sHeaderDesc, _postingDate, 0, 0);
                foreach (var key in _dicJnlLines.Keys)
                {
                    var jnlDetail = _dicJnlLines[key];
                    if (jnlDetail.VatRate == -1)
                    {
                        // The stored magnitude is signed again from the line type: a line added as
                        // -40 is JC with Amt 40 and comes back as -40, while one added as 40 stays
                        // 40. The padded nominal code is parsed back to an int, and Addline gives
                        // the new line the non-vatable tax code.
                        journaToAppend.Addline(Convert.ToInt32(jnlDetail.NominalAcct), jnlDetail.DepartmentRef,
                            jnlDetail.LineDesc, ((jnlDetail.TrxType == S50TransType.sdoJD)?1:-1) * Convert.ToDecimal(jnlDetail.Amt));
                    }
                }
                // The appended journal is not single-header, so it writes one transaction per line
                // and draws further ids from TransactionExportID.
                journaToAppend.Save(writer);
            }

            return true;
        }

        /// <summary>
        /// Sums the unsigned Amt of every line, so debits and credits do not cancel: lines of 100
        /// and -100 give 200. Multi-currency lines add 0 because their Amt is 0.
        /// </summary>
        public double GetJournalNetAmt()
        {
            return _dicJnlLines.Values.Aggregate(0.0, (current, line) => current + line.Amt);
        }

        /// <summary>
        /// Works like the net total but over VatAmt, again summing magnitudes.
        /// </summary>
        public double GetJournalVatAmt()
        {
            return _dicJnlLines.Values.Aggregate(0.0, (current, line) => current + line.VatAmt);
        }

        /// <summary>
        /// Overload to add line
        /// </summary>
        /// <param name="nominalAcct"></param>
        /// <param name="departmentref"></param>
        /// <param name="lineDescription"></param>
        /// <param name="amt"></param>
        /// <param name="vatRate"></param>
        /// <param name="vatAmt"></param>
        public virtual void Addline(int nominalAcct, short departmentref, string lineDescription, decimal amt,
            short vatRate, decimal vatAmt)
        {
            // The line type is JD for a positive amount and JC for zero or negative. The header
            // date, description and reference are copied in at this moment, so SetHeaderDetails
            // must already have run.
            var jnl = new SDOJournalData
                          {
                              PostingDate = _postingDate,
                              HeaderDesc = _sHeaderDesc,
                              InvRef = _sInvRef,
                              TrxType = amt > 0 ? S50TransType.sdoJD : S50TransType.sdoJC,
                              NominalAcct = nominalAcct.ToStr().PadAccount(),
                              DepartmentRef = departmentref,
                              VatRate = vatRate,
                              LineDesc = lineDescription
                          };
            // if we need to covert currency then use the foreign amounts
            if (SageMigration.CompanyUsesMultipleCurrencies && (_exchangeRate != 0d))
            {
                // Foreign amounts are used only when the company uses multiple currencies and a
                // non-zero rate was given; the base amounts are then 0.
                jnl.Amt = 0;
                jnl.VatAmt = 0;
                jnl.ForeignNetAmt = Convert.ToDouble(Math.Abs(amt));
                jnl.ForeignTaxAmt = Convert.ToDouble(Math.Abs(vatAmt));
            }
            else
            {
                jnl.Amt = Convert.ToDouble(Math.Abs(amt));
                jnl.VatAmt = Convert.ToDouble(Math.Abs(vatAmt));
                jnl.ForeignNetAmt = 0;
                jnl.ForeignTaxAmt = 0;
            }
            // A line is dropped only when both net and VAT are zero. Keys run K1, K2, K3 in the
            // order lines are added, and since nothing removes lines, Count + 1 never repeats a
            // key.
            if (!(amt == 0 && vatAmt == 0))
                _dicJnlLines.Add("K" + Convert.ToString(_dicJnlLines.Count + 1), jnl);
        }

    }

    /// <summary>
    /// A multi-line journal with no trader or bank code, whose transaction type is taken from each
    /// line.
    /// </summary>
    public class SDONLJournal : SDOJournal
    {
        public void SetHeaderDetails(string invRef, string headerDesc,
            DateTime postingDate, int currency = 0, double exchangeRate = 0d)
        {
            // Passing false makes Save write one transaction per line; the account code is left
            // empty.
            SetHeaderDetails(invRef, headerDesc, postingDate, false, "", currency, exchangeRate);
        }

        public void Addline(int nominalAcct, short departmentref, string lineDescription, decimal amt)
        {
            // Every nominal line gets the non-vatable tax code and zero VAT.
            base.Addline(nominalAcct, departmentref, lineDescription, amt, Sage50TaxCodes.NonVatableTaxCode.ToShort(), 0m);
        }
    }

    /// <summary>
    /// A purchase journal with one header carrying the supplier code and the given type.
    /// </summary>
    public class SDOPLJournal : SDOJournal
    {
        public void SetHeaderDetails(string sTraderCode, S50TransType trxType, string invRef,
            string headerDesc, DateTime postingDate,
            int currency = 0, double exchangeRate = 0d)
        {
            // Passing true makes Save write all lines under one header. JournalType is set after
            // the base call, which leaves it untouched.
            SetHeaderDetails(invRef, headerDesc, postingDate, true, sTraderCode, currency, exchangeRate);
            JournalType = trxType;
        }
    }
    /// <summary>
    /// A sales journal with one header carrying the customer code and the given type.
    /// </summary>
    public class SDOSLJournal : SDOJournal
    {
        public void SetHeaderDetails(string sTraderCode, S50TransType trxType, string invRef,
            string headerDesc, DateTime postingDate,
            int currency = 0, double exchangeRate = 0d)
        {
            SetHeaderDetails(invRef, headerDesc, postingDate, true, sTraderCode, currency, exchangeRate);
            JournalType = trxType;
        }
    }
    /// <summary>
    /// A bank journal with one header carrying the bank code, which Save uses as BankCode for the
    /// bank payment and receipt types.
    /// </summary>
    public class SDOCBJournal : SDOJournal
    {
        public void SetHeaderDetails(string sBankCode, S50TransType trxType, string invRef,
            string headerDesc, DateTime postingDate,
            int currency = 0, double exchangeRate = 0d)
        {
            SetHeaderDetails(invRef, headerDesc, postingDate, true, sBankCode, currency, exchangeRate);
            JournalType = trxType;
        }
    }
}
