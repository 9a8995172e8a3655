/*
 * Holds one product category for XML export, written by XmlSerializer as a ProductCategory element
 * with Id and Name attributes.
 */
using System.Xml.Serialization;
using System.Xml;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    [XmlRoot("ProductCategory")]
    public class ExpProductCategory : ExpBase
    {
        [XmlAttribute]
        public int Id { get; set; }

        [XmlAttribute]
        public string Name { get; set; }

        public ExpProductCategory()
            : base()
        {

        }
    }
}
