/*
 * Maps a remittance record onto a Remittance XML element holding its id, contact, date, reference,
 * amount, bank account id, journal id and the HasBothEntries flag. MapRecord copies each value
 * unchanged from an S50Remittance. GetIdentifiableInfo builds the error-report text from the date,
 * contact name and reference.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System;
using System.Text;
using System.Xml.Serialization;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    [XmlRoot("Remittance")]
     public class Remittance: S50XMLBase
    {
        [XmlAttribute]
        public int Id { get; set; }

        [XmlAttribute]
        public int ContactId { get; set; }

        [XmlAttribute]
        public string ContactName { get; set; }

        [XmlAttribute]
        public DateTime Date { get; set; }

        [XmlAttribute]
        public string Reference { get; set; }

        [XmlAttribute]
        public decimal Amount { get; set; }

        [XmlAttribute]
        public int BankAcctId { get; set; }

        [XmlAttribute]
        public int JournalId { get; set; }

        [XmlAttribute]
        public bool HasBothEntries { get; set; }

        #region Recoverable Error Reporting
        /// <summary>
        /// Overloaded method to provide identifiable information for error reporting
        /// </summary>
        /// <returns></returns>
        public override string GetIdentifiableInfo()
        {
            // ToShortDateString follows the current culture, so the date in the message varies
            // with the machine's regional settings.
            return String.Format(ResourceUtil.GetString("ErrorReport_IDInfo_Remittance"), Date.ToShortDateString(), ContactName, Reference);

        }
        #endregion

        /// <summary>
        /// A record that is not an S50Remittance returns early and leaves the properties as they
        /// were. No sign or value is changed on the way.
        /// </summary>
        public override void MapRecord(IRecord record)
        {
            S50Remittance remit = record as S50Remittance;
            if (remit == null)
                return;
            this.Id = remit.Id;
            this.ContactId = remit.ContactID;
            this.ContactName = remit.ContactName;
            this.Date = remit.Date;
            this.Reference = remit.Reference;
            this.Amount = remit.Amount;
            this.BankAcctId = remit.BankAcctId;
            this.JournalId = remit.JournalId;
            this.HasBothEntries = remit.HasBothEntries;

        }


    }
}
