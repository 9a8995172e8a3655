using System;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using System.Linq;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// A single journal line. Every member is a value type or a string, so a shallow copy gives an
    /// independent line.
    /// </summary>
    public class S50JournalLine : IRecord, ICloneable
    {
        #region Properites
        /// <summary>
        /// Journal Id from db field (lJEntId)
        /// </summary>
        [Field("lJEntId")]
        public int JournalId { get; set; }

        /// <summary>
        /// Line Number  field (nLineNum)
        /// </summary>
        [Field("nLineNum")]
        public int LineNum { get; set; }

        /// <summary>
        /// Account ID for line (lAcctId)
        /// </summary>
        [Field("lAcctId")]
        public long AccountID { get; set; }

        /// <summary>
        /// Account Class for line (nAcctClass)
        /// </summary>
        [Field("nAcctClass")]
        public int AccountClass { get; set; }

        /// <summary>
        /// Account Department ID for line (lAcctDptId)
        /// </summary>
        [Field("lAcctDptId")]
        public int AccountDptID { get; set; }

        /// <summary>
        /// Amount for Line (dAmount)
        /// </summary>
        [Field("dAmount")]
        public decimal Amount { get; set; }

        /// <summary>
        /// Amount for Foregn Currency (dAmountFor)
        /// </summary>
        [Field("dAmountFor")]
        public decimal AmountForeign { get; set; }

        /// <summary>
        /// Comment for line (szComment)
        /// </summary>
        [Field("szComment")]
        public string Comment { get; set; }

        /// <summary>
        /// Account Name for Line (sName)
        /// </summary>
        [Field("sName")]
        public string AccountName { get; set; }

        /// <summary>
        /// Account Name in Foregn Language for Line (sNameAlt)
        /// </summary>
        [Field("sNameAlt")]
        public string AccountNameF { get; set; }
        #endregion

        #region ICloneable Members
        public object Clone()
        {
            // Strings are immutable, so MemberwiseClone leaves nothing shared that could change.
            return this.MemberwiseClone() as S50JournalLine;
        }

        public Query GetDefaultQuery()
        {
            // This record type defines no query of its own and returns null.
            return null;
        }
        #endregion
    }
}
