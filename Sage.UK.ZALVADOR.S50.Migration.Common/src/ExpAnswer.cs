/*
 * Serializes as an XML element named Answer whose id, rate, description and follow-up text are all
 * written as attributes.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    using System.Xml.Serialization;

    [XmlRoot("Answer")]
    public class ExpAnswer : ExpBase
    {
        [XmlAttribute]
        public int Id { get; set; }

        [XmlAttribute]
        public string Rate { get; set; }

        [XmlAttribute]
        public string Description { get; set; }

        [XmlAttribute]
        public string TextShownAfterChoosing { get; set; }
    }
}
