/*
 * Export variant that takes an IProgressReporter and an XmlWriter and returns an int.
 */
using System.Xml;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IExport2
        {
        int Export(IProgressReporter progressReporter, XmlWriter writer);
        }

    }
