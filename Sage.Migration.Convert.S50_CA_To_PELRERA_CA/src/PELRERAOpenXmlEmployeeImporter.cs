/*
 * Supplies the employee target and converter types, error number 2800 and the reporting name to
 * the generic row-writing importer.
 */
using Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport.Entities;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.Migration.Convert.S50_CA_To_PELRERA_CA
{
    /// <summary>
    /// Writes one row per employee in the PELRERACsvEmployee column layout, using S50ToPELRERACsvEmployee
    /// to convert each one.
    /// </summary>
    public class PELRERAOpenXmlEmployeeImporter : PELRERAOpenXmlBaseImporter
    {
        public PELRERAOpenXmlEmployeeImporter(IOpenXmlFileRenderer buffer) : base(buffer) { }

        protected override void WriteHeadersToFile()
        {
            // Runs from the base constructor, before this class's constructor body.
            WriteHeader<PELRERACsvEmployee>();
        }

        protected override void WriteSourcesToFile(ISourceEntity source)
        {
            WriteSource<PELRERACsvEmployee, S50ToPELRERACsvEmployee>(source);
        }

        protected override StatusArea EntityStatusArea
        {
            get { return StatusArea.Importer; }
        }

        protected override int ErrorNumber
        {
            // Used as the message number when a row fails, with the failing importer itself passed
            // as the message argument.
            get { return 2800; }
        }

        protected override string ReportingName
        {
            get { return "Employees"; }
        }
    }
}
