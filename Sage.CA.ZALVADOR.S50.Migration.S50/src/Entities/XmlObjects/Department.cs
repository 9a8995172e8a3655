/*
 * Describes a department as a Department XML element with Id, NominalAccountId and Balance written
 * as attributes, and Balance is marked with a default value of 0.
 */
using System.ComponentModel;
using System.Xml;
using System.Xml.Serialization;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    #pragma warning disable 1591
    [XmlRoot("Department")]
    public class Department : ExpBase
    {
        [XmlAttribute]
        public int Id { get; set; }

        [XmlAttribute]
        public int NominalAccountId { get; set; }

        [XmlAttribute]
        [DefaultValue(0)]
        public double Balance { get; set; }
    }
    #pragma warning restore 1591
}
