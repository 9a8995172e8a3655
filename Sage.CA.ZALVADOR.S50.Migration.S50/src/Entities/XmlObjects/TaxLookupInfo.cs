/*
 * Builds a tax lookup XML fragment from an S50TaxLookupInfo record, made of two lists: per-line
 * tax details and tax totals. The outer MapRecord walks each source list and hands each entry to a
 * new TaxDetailLineInfo or TaxTotalInfo, whose own MapRecord copies the values. The three classes
 * use XmlType rather than XmlRoot, which names the type wherever it is nested.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using System.Collections.Generic;
using System.Xml.Serialization;
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    [XmlType("TaxLookupInfo")]
    public class TaxLookupInfo : S50XMLBase
    {
        /// <summary>
        /// Both lists stay null until MapRecord finds a matching non-null source list; while a list
        /// is null, XmlSerializer leaves it out of the output.
        /// </summary>
        public List<TaxDetailLineInfo> TaxDetailLines { get; set; }
        public List<TaxTotalInfo> TaxTotal { get; set; }

        /// <summary>
        /// MapRecord does not set TaxEntryDate, so it keeps whatever value is assigned to it
        /// elsewhere.
        /// </summary>
        [XmlAttribute]
        public System.DateTime TaxEntryDate { get; set; }

         public override void MapRecord(IRecord record)
        {
            var taxinfoline = record as S50TaxLookupInfo;
            if (taxinfoline == null)
                return;
            if (taxinfoline.TaxDetailLines != null)
            {
                // The list is created only when missing and is never cleared. Mapping a second
                // record onto the same object therefore appends its lines after the first
                // record's: two records of three lines each give six.
                if (TaxDetailLines == null)
                {
                    this.TaxDetailLines = new List<TaxDetailLineInfo>();
                }
                foreach (S50TaxDetailLineInfo taxDetailLineInfo in taxinfoline.TaxDetailLines)
                {
                    TaxDetailLineInfo taxInfoLine = new TaxDetailLineInfo();
                    taxInfoLine.MapRecord(taxDetailLineInfo);
                    TaxDetailLines.Add(taxInfoLine);
                }

            }
            if (taxinfoline.TaxTotal != null)
            {
                if (TaxTotal == null)
                {
                    this.TaxTotal = new List<TaxTotalInfo>();
                }
                foreach (S50TaxTotalInfo taxDetailLineInfo in taxinfoline.TaxTotal)
                {
                    TaxTotalInfo taxInfoLine = new TaxTotalInfo();
                    taxInfoLine.MapRecord(taxDetailLineInfo);
                    TaxTotal.Add(taxInfoLine);
                }

            }
        }
    }

    [XmlType("TaxDetailLineInfo")]
    public class TaxDetailLineInfo : S50XMLBase
    {

        [XmlAttribute]
        public int ITRecId { get; set; }

        [XmlAttribute]
        public int LineNum { get; set; }

        [XmlAttribute]
        public int TaxAuthId { get; set; }

        [XmlAttribute]
        public decimal TaxAmount { get; set; }

        [XmlAttribute]
        public bool TaxExempt { get; set; }

        /// <summary>
        /// Copies the five values unchanged; a record of another type leaves the line as it was.
        /// </summary>
        public override void MapRecord(IRecord record)
        {
            var taxDetailLineInfo = record as S50TaxDetailLineInfo;
            if (taxDetailLineInfo == null)
                return;
            this.ITRecId = taxDetailLineInfo.ITRecId;
            this.LineNum = taxDetailLineInfo.LineNum;
            this.TaxAuthId = taxDetailLineInfo.TaxAuthId;
            this.TaxAmount = taxDetailLineInfo.TaxAmount;
            this.TaxExempt = taxDetailLineInfo.TaxExempt;

        }

    }

    [XmlType("TaxTotalInfo")]
    public class TaxTotalInfo : S50XMLBase
    {

        [XmlAttribute]
        public int ITRecId { get; set; }

        [XmlAttribute]
        public int TaxAuthId { get; set; }

        [XmlAttribute]
        public decimal TaxAmount { get; set; }

        [XmlAttribute]
        public decimal TaxAmountNonRefundable { get; set; }

        public override void MapRecord(IRecord record)
        {
            var taxTotalInfo = record as S50TaxTotalInfo;
            if (taxTotalInfo == null)
                return;
            this.ITRecId = taxTotalInfo.ITRecId;
            this.TaxAuthId = taxTotalInfo.TaxAuthId;
            this.TaxAmount = taxTotalInfo.TaxAmount;
            this.TaxAmountNonRefundable = taxTotalInfo.TaxAmountNonRefundable;

        }

    }
}
