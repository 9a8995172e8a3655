/*
 * Returns a config section's inner XML as an XDocument, so the section must hold exactly one root
 * element.
 */
using System.Configuration;
using System.Xml;
using System.Xml.Linq;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	internal class ConfigHandler : IConfigurationSectionHandler
	{
		public object Create(object parent, object configContext, XmlNode section)
		{
			return XDocument.Parse(section.InnerXml);
		}
	}
}
