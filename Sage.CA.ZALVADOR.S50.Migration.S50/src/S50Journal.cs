using System;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using System.Collections.Generic;
using System.Linq;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// A journal entry read with the default query. JournalLines carries no Field attribute.
    /// </summary>
    public class S50Journal : IRecord, ICloneable
    {
        #region Properites
        /// <summary>
        /// Id from db field (lId)
        /// </summary>
        [Field("lId")]
        public int Id { get; set; }

        /// <summary>
        /// JournalNum from db field (lId)
        /// </summary>
        [Field("lId")]
        public int JournalNum { get; set; }

        /// <summary>
        /// Date of the Journal Entry.
        /// </summary>
        [Field("dtJourDate")]
        public DateTime Date { get; set; }

        /// <summary>
        /// The Reference value of the journal entry.
        /// </summary>
        [Field("sSource")]
        public string Reference { get; set; }

        /// <summary>
        /// The Description value of the journal entry.
        /// </summary>
        [Field("sComment")]
        public string Description { get; set; }

        /// <summary>
        /// Currency Id used for this journal.
        /// </summary>
        [Field("lCurrncyId")]
        public int CurrencyID { get; set; }

        /// <summary>
        /// The exchange rate used for this journal.
        /// </summary>
        [Field("dExchRate")]
        public decimal ExchangeRate { get; set; }

        /// <summary>
        /// Recurring id used for this transaction.
        /// </summary>
        [Field("lRecId")]
        public int RecId { get; set; }

        /// <summary>
        /// Module type for this journal
        /// </summary>
        [Field("nModule")]
        public int Module { get; set; }

        /// <summary>
        /// Payment class for this journal
        /// </summary>
        [Field("nPymtClass")]
        public int PaymentType { get; set; }

        /// <summary>
        /// Type of the journal.
        /// </summary>
        [Field("nType")]
        public int JournalType { get; set; }

        /// <summary>
        /// Journal Lines for journal
        /// </summary>
        public List<S50JournalLine> JournalLines { get; set; }
        #endregion

        #region ICloneable Members
        public object Clone()
        {
            // MemberwiseClone copies the list reference. The list is replaced below so the clone
            // and the source do not share lines.
            var newJournal = this.MemberwiseClone() as S50Journal;
            // Each line is cloned as well, so the copy's lines can be edited without touching the
            // source. JournalLines must be set first, because LINQ over a null source throws
            // ArgumentNullException.
            newJournal.JournalLines = new List<S50JournalLine>(from x in newJournal.JournalLines
                                                               select x.Clone() as S50JournalLine);

            return newJournal;
        }
        #endregion

        #region IRecord Members

        public Query GetDefaultQuery()
        {
            // Only journals that pass the fiscal date filter are read. The SQL text is looked up
            // by its key.
            return new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_JOURNALS"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
            };
        }
        #endregion
    }
}
