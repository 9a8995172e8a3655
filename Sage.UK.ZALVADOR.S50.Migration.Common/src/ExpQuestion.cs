/*
 * Holds one question entry, written as a Question element whose Id, text Rate and Description are
 * all attributes.
 */
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    [XmlRoot("Question")]
    public class ExpQuestion : ExpBase
    {
        [XmlAttribute]
        public int Id { get; set; }

        [XmlAttribute]
        public string Rate { get; set; }

        [XmlAttribute]
        public string Description { get; set; }

        public ExpQuestion() :  base()
        {

        }
    }
}
