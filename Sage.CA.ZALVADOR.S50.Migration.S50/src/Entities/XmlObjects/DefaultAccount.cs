/*
 * Declares an empty type deriving from ExpBase that adds no members of its own.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Entities.XmlObjects;
using System.Xml.Serialization;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    public class DefaultAccount:ExpBase
    {

    }
}
