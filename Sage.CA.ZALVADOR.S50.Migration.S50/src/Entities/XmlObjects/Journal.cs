/*
 * Converts an S50Journal header and its lines into XML-serializable Journal and JournalLine
 * elements. Journal.MapRecord copies the header fields and derives UseMultiCurrency from the
 * exchange rate. It then maps each source line through JournalLine.MapRecord, which also looks up
 * an account group for the line's account. GetIdentifiableInfo builds a localized label from the
 * date, Id and reference for error reports.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    /// <summary>
    /// Entity Name: Journal Entry
    /// </summary>
    [XmlRoot("Journal")]
    public class Journal : S50XMLBase
    {
        /// <summary>
        /// Gets or sets the Journal ID.
        /// </summary>
        [XmlAttribute]
        public int Id { get; set; }

        /// <summary>
        /// Gets or sets the JournalNum.
        /// </summary>
        [XmlAttribute]
        public int JournalNum { get; set; }

        /// <summary>
        /// Gets or sets the Date.
        /// </summary>
        [XmlAttribute]
        public DateTime Date { get; set; }

        /// <summary>
        /// Gets or sets the Reference.
        /// </summary>
        [XmlAttribute]
        public string Reference { get; set; }

        /// <summary>
        /// Gets or sets the Description.
        /// </summary>
        [XmlAttribute]
        public string Description { get; set; }

        /// <summary>
        /// Gets or sets the CurrencyID.
        /// </summary>
        [XmlAttribute]
        public int CurrencyID { get; set; }

        /// <summary>
        /// This value is not copied from the source; MapRecord derives it from the header's
        /// exchange rate.
        /// </summary>
        [XmlAttribute]
        public bool UseMultiCurrency { get; set; }

        [XmlAttribute]
        public int RecId { get; set; }

        [XmlAttribute]
        public int JournalType { get; set; }

        /// <summary>
        /// Child element list, left null when the header has no lines.
        /// </summary>
        public List<JournalLine> JournalLines { get; set; } 

        public override void MapRecord(IRecord record)
        {
            var s50JournalHeader = record as S50Journal;

            // skip processing  if record is not of the expected type
            if (s50JournalHeader == null)
            {
                return;
            }

            Id = s50JournalHeader.Id;
            JournalNum = s50JournalHeader.JournalNum;
            Date = s50JournalHeader.Date;
            Reference = s50JournalHeader.Reference;
            Description = s50JournalHeader.Description;
            CurrencyID = s50JournalHeader.CurrencyID;
            // True only for a rate other than 0 and 1. For example, a rate of 1.25 gives true,
            // while 1 or 0 give false.
            UseMultiCurrency = s50JournalHeader.ExchangeRate != 0m &&
                               s50JournalHeader.ExchangeRate != 1m;
            RecId = s50JournalHeader.RecId;
            JournalType = s50JournalHeader.JournalType;

            // A null or empty line sequence leaves JournalLines unassigned. Otherwise a new list
            // replaces any earlier one, so a repeated mapping does not pile up lines.
            if (s50JournalHeader.JournalLines != null &&
                s50JournalHeader.JournalLines.Count() > 0)
            {
                JournalLines = new List<JournalLine>();

                foreach (var line in s50JournalHeader.JournalLines)
                {
                    var journalLine = new JournalLine();
                    journalLine.MapRecord(line);
                    JournalLines.Add(journalLine);
                }
            }
        }

        public override string GetIdentifiableInfo()
        {
            // The resource string gives the layout and receives the current-culture short date, Id
            // and Reference as placeholders 0, 1 and 2.
            return string.Format(ResourceUtil.GetString("ErrorReport_IDInfo_Journal"), Date.ToShortDateString(), Id, Reference);
        }
    }

    [XmlType("JournalLine")]
    public class JournalLine : S50XMLBase
    {
        [XmlAttribute]
        public int JournalId { get; set; }

        [XmlAttribute]
        public int LineNum { get; set; }

        [XmlAttribute]
        public string AccountID { get; set; }

        [XmlAttribute]
        public int AccountClass { get; set; }

        [XmlAttribute]
        public string AccountGroup { get; set; }

        [XmlAttribute]
        public int AccountDptID { get; set; }

        [XmlAttribute]
        public decimal Amount { get; set; }

        [XmlAttribute]
        public decimal AmountForeign { get; set; }

        [XmlAttribute]
        public string Comment { get; set; }

        [XmlAttribute]
        public string AccountName { get; set; }

        [XmlAttribute]
        public string AccountNameF { get; set; }

        public override void MapRecord(IRecord record)
        {
            var s50JournalLineHeader = record as S50JournalLine;

            // skip processing  if record is not of the expected type
            if (s50JournalLineHeader == null)
            {
                // A null record, or a record of another type, leaves the line untouched.
                return;
            }

            // A new helper is created for every line that is mapped.
            var mappingHelper = new AccountCategoryMappingHelper();

            JournalId = s50JournalLineHeader.JournalId;
            LineNum = s50JournalLineHeader.LineNum;
            AccountID = s50JournalLineHeader.AccountID.ToString();
            AccountClass = s50JournalLineHeader.AccountClass;
            // The group is looked up from the source AccountID itself, not from the string form
            // stored in AccountID.
            AccountGroup = mappingHelper.GetS50AccountGroup(s50JournalLineHeader.AccountID);
            AccountDptID = s50JournalLineHeader.AccountDptID;
            Amount = s50JournalLineHeader.Amount;
            AmountForeign = s50JournalLineHeader.AmountForeign;
            Comment = s50JournalLineHeader.Comment;
            AccountName = s50JournalLineHeader.AccountName;
            AccountNameF = s50JournalLineHeader.AccountNameF;
        }
    }
}
