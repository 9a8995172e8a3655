/*
 * Holds one payment term for XML serialization under a PaymentTerm root, with Id as an attribute
 * and the other values as child elements.
 */
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// A Payment Terms destination object.
    /// </summary>
    [XmlRoot("PaymentTerm")]
    public class ExpPaymentTerms : ExpBase
    {
        [XmlAttribute()]
        public int Id { get; set; }
        /// <summary>
        /// Without XmlAttribute, XmlSerializer writes this and the following properties as
        /// elements, and day and percent values are carried as text.
        /// </summary>
        public string ListId { get; set; }
        public string Name { get; set; }
        public string DueDays { get; set; }
        public string DiscDays { get; set; }
        public string DiscPercent { get; set; }
        public bool DateDriven { get; set; }
        public string DueBefore { get; set; }
        public string DiscBefore { get; set; }
        public string MinDays { get; set; }
    }
}
