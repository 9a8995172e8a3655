/*
 * Import contract that reads from an XmlReader passed by ref and returns a bool.
 */
using System.Xml;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IImporter
        {
        bool Import(ref XmlReader reader);
        }

    }
