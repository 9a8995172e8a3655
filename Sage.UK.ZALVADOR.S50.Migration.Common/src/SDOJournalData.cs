using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// One line of an SDOJournal before it is written out as a transaction split.
    /// </summary>
    public class SDOJournalData
    {
        public S50TransType TrxType { get; set; }
        public DateTime PostingDate { get; set; }
        public string NominalAcct { get; set; }
        public short DepartmentRef { get; set; }
        public short VatRate { get; set; }
        public string LineDesc { get; set; }
        public string InvRef { get; set; }
        public string HeaderDesc { get; set; }
        public double Amt { get; set; }
        public double VatAmt { get; set; }
        public double ForeignNetAmt { get; set; }
        public double ForeignTaxAmt { get; set; }
    }
}
