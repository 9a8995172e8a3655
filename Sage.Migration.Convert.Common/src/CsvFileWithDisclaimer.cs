/*
 * A CsvFile whose header row starts with a fixed disclaimer. The disclaimer is joined directly to
 * the headings with no separator, so it must supply its own comma or line break.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.Common
{
    public class CsvFileWithDisclaimer : CsvFile
    {
        private readonly string _disclaimer;

        public CsvFileWithDisclaimer(string fileName, string filePath, StatusArea reportingStatusArea, string disclaimer) :
            base(fileName, filePath, reportingStatusArea)
        {
            _disclaimer = disclaimer;
        }

        public override void WriteHeaderRow(ITargetEntity entity)
        {
            base.WriteHeaderRow(string.Concat(_disclaimer, string.Join(",", entity.FriendlyFieldHeaders())));
        }

        public override void WriteHeaderRow(ITargetCsvEntity entity)
        {
            base.WriteHeaderRow(_disclaimer + entity.CSVHeadings());
        }
    }
}
