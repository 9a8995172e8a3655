/*
 * Export contract whose ToXml writes through a supplied XmlWriter.
 */
using System.Xml;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IExporter
        {
        void ToXml(XmlWriter writer);
        }

    }
