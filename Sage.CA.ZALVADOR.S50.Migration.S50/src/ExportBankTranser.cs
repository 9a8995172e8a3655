using System;
using System.Xml;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;
using System.Linq;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Groups transfer lines by JEntId and writes them as BankTransfer elements.
    /// </summary>
    public class ExportBankTranser : S50ExporterBase
    {
        public ExportBankTranser(IExportWriter writer, XmlDocument docMapping)
            : base(writer, docMapping)
        {
        }

        public override string SectionName
        {
            get { return "BankTransfers"; }
        }

        public override StatusArea StatusArea
        {
            get { return StatusArea.ExportBankTransfers; }
        }

        protected override int ExportEntities()
        {
            return AddBankTransfers();
        }

        /// <summary>
        /// Adds the bank transfers to the writer and counts them.
        /// </summary>
        private int AddBankTransfers()
        {
            var bankTransfers = 0;
            IEnumerable<S50BankTransfer> transactions = null;
            if (GetEntities<S50BankTransfer>(ref transactions) == PreScan.NoData)
            {
                return 0;
            }

            var btXml = new BankTransfer();
            // Count and ElementAt run over the sequence on each pass; for a non-list enumerable
            // that means scanning from the start every time.
            for(int i = 0; i < transactions.Count(); i++) 
            {                
                var transaction = transactions.ElementAt(i);

                if (!transaction.isPaired)
                {
                    // The filter skips the current row itself; the Add then places it in the list once.
                    var transferDetails = transactions.Where(dt => dt != null && !dt.isPaired && dt.JEntId == transaction.JEntId && !ReferenceEquals(dt, transaction)).ToList();
                    if (transferDetails.Count > 0)
                    {
                        transferDetails.Add(transaction);
                        btXml.Add(_writer.Writer, transferDetails);
                    }
                    // Every unpaired row is counted, including rows for which nothing was written.
                    // Add marks both rows of a written transfer as paired, so it is counted once.
                    bankTransfers++;
                }
            }
            return bankTransfers;
        }
    }

}
