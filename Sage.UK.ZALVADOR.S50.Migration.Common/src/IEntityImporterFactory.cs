/*
 * Factory contract working from an XmlReader passed by ref, so any call may advance or replace the
 * caller's reader variable.
 */
using System.Collections.Generic;
using System.Xml;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface IEntityImporterFactory
    {
        void Import(ref XmlReader reader);
        IImporter2 GetImporter(ref XmlReader reader);
        ISourceEntity GetEntity(ref XmlReader reader);
        /// <summary>
        /// Returns the importers as an IEnumerable of IImporter2.
        /// </summary>
        IEnumerable<IImporter2> AvailableImporters();
    }
}
