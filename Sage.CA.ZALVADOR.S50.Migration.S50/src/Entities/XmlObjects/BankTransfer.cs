/*
 * Builds one bank transfer XML record from a group of journal detail lines and writes it straight
 * to an XmlWriter. Add copies the header values from the first detail and expects exactly two
 * details. It sorts them into a sending side and a receiving side by sign, looks up each account's
 * group and marks each detail as paired. Only then does it serialize the object. The generic
 * MapRecord entry point has no body, so this type is filled only through Add.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    [XmlRoot("BankTransfer")]
    public class BankTransfer : S50XMLBase
    {
        #region properties

        [XmlAttribute]
        public Int32 JournalId { get; set; }

        [XmlAttribute]
        public DateTime Date { get; set; }

        [XmlAttribute]
        public string Comment { get; set; }

        [XmlAttribute]
        public string Currency { get; set; }

        [XmlAttribute]
        public string FromAccountNo { get; set; }

        [XmlAttribute]
        public int FromAccountClass { get; set; }

        [XmlAttribute]
        public int FromBankType { get; set; }

        [XmlAttribute]
        public string FromAccountGroup { get; set; }

        [XmlAttribute]
        public string ToAccountNo { get; set; }

        [XmlAttribute]
        public int ToAccountClass { get; set; }

        [XmlAttribute]
        public int ToBankType { get; set; }

        [XmlAttribute]
        public string ToAccountGroup { get; set; }

        [XmlAttribute]
        public decimal FromAmount { get; set; }

        [XmlAttribute]
        public decimal FromAmountFor { get; set; }

        [XmlAttribute]
        public decimal ToAmount { get; set; }

        [XmlAttribute]
        public decimal ToAmountFor { get; set; }

        /// <summary>
        /// The sequence must hold at least one element, because element 0 is read before the count
        /// is checked. When the count is not two, an error is reported and nothing is written, but
        /// the header fields already assigned stay on this object.
        /// </summary>
        public void Add(System.Xml.XmlWriter xmlWriter, IEnumerable<S50BankTransfer> s50BankTransferDetails)
        {
            this.JournalId = s50BankTransferDetails.ElementAt<S50BankTransfer>(0).JEntId;
            this.Date = s50BankTransferDetails.ElementAt<S50BankTransfer>(0).Date;
            this.Comment = s50BankTransferDetails.ElementAt<S50BankTransfer>(0).Comment;
            this.Currency = s50BankTransferDetails.ElementAt<S50BankTransfer>(0).Currency;

            var accountMappingHelper = new AccountCategoryMappingHelper();

            // A non-empty detail comment is appended to the header comment after a comma and
            // space, so "Transfer" and "Rent" give "Transfer, Rent".
            if (!string.IsNullOrEmpty(s50BankTransferDetails.ElementAt<S50BankTransfer>(0).DetailComment))
            {
                this.Comment = s50BankTransferDetails.ElementAt<S50BankTransfer>(0).Comment + ", " + s50BankTransferDetails.ElementAt<S50BankTransfer>(0).DetailComment;
            }

            // The error message is formatted with the JournalId and Date assigned above, which is
            // why those are set before this check.
            if (s50BankTransferDetails.Count() != 2)
            {
                Status.Error(StatusArea.BankTransfer, string.Format(ResourceUtil.GetString("ErrorReport_InvalidBankTransferDetails"), JournalId, Date), 0, "", null);
                return;
            }

            foreach (S50BankTransfer bankTransferDetails in s50BankTransferDetails)
            {
                // A detail with a negative home or foreign amount is the source side, and any
                // other detail is the destination; signs are kept as they are, so details of -250
                // and 250 give FromAmount -250 and ToAmount 250. If both details fall on the same
                // side, the second overwrites the first and the other side keeps its previous
                // values.
                if ((bankTransferDetails.Amount < 0) || (bankTransferDetails.AmountFor < 0))
                {
                    this.FromAccountNo = bankTransferDetails.AccountNo.ToString();
                    this.FromAmount = bankTransferDetails.Amount == 0 ? Math.Abs(bankTransferDetails.Amount) : bankTransferDetails.Amount;
                    this.FromAmountFor = bankTransferDetails.AmountFor == 0 ? Math.Abs(bankTransferDetails.AmountFor) : bankTransferDetails.AmountFor;

                    this.FromAccountClass = bankTransferDetails.AccountClass;
                    this.FromBankType = bankTransferDetails.BankAccountType;
                    this.FromAccountGroup = accountMappingHelper.GetS50AccountGroup(bankTransferDetails.AccountNo);
                }
                else
                {
                    this.ToAccountNo = bankTransferDetails.AccountNo.ToString();
                    this.ToAmount = bankTransferDetails.Amount == 0 ? Math.Abs(bankTransferDetails.Amount) : bankTransferDetails.Amount;
                    this.ToAmountFor = bankTransferDetails.AmountFor == 0 ? Math.Abs(bankTransferDetails.AmountFor) : bankTransferDetails.AmountFor;

                    this.ToAccountClass = bankTransferDetails.AccountClass;
                    this.ToBankType = bankTransferDetails.BankAccountType;
                    this.ToAccountGroup = accountMappingHelper.GetS50AccountGroup(bankTransferDetails.AccountNo);
                }

                // Each detail is flagged as paired whichever side it fed. Serialization through
                // the base class's ToXml follows only after both details have been placed.
                bankTransferDetails.isPaired = true;
            }
            //writing to xml
            this.ToXml(xmlWriter);
        }
        #endregion properties

        #region methods
        /// <summary>
        /// Has no body; a BankTransfer gets its values from Add instead of from a record.
        /// </summary>
        public override void MapRecord(IRecord record)
        {
        }
        #endregion
    }
}
