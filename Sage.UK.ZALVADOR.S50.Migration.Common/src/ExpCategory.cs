using System;
using System.ComponentModel;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Class representing export structure
    /// </summary>
    [XmlRoot(ElementName = "NominalRange")]
    public class ExpCategory : ExpBase
    {
        /// <summary>
        /// Unique ID - pkNominalRange
        /// </summary>
        [XmlAttribute]
        public int Id { get; set; }

        /// <summary>
        /// Account type
        /// </summary>
        [XmlIgnore()]
        public string AccountType { get; set; }

        /// <summary>
        /// Low nominal (ref) number
        /// </summary>
        [XmlAttribute]
        public string Low { get; set; }

        /// <summary>
        /// High nominal (ref) number
        /// </summary>
        [XmlAttribute]
        public string High { get; set; }

        /// <summary>
        /// Nominal (ref) number name
        /// </summary>
        [XmlAttribute]
        public string Name { get; set; }

        /// <summary>
        /// Floating nominal range
        /// </summary>
        [XmlAttribute]
        public string Floating { get; set; }

        /// <summary>
        /// Category
        /// </summary>
        [XmlAttribute]
        public int Category { get; set; }

        /// <summary>
        /// Date of record create
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordCreateDate { get; set; }

        /// <summary>
        /// Record deleted flag
        /// </summary>
        /// 0 - False, -1 - True;
        [DefaultValue(0)]
        public Int16 RecordDeleted { get; set; }

        /// <summary>
        /// Date of record last modified
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordModifyDate { get; set; }
    }
}
