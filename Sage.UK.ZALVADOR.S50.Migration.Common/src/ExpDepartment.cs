using System;
using System.ComponentModel;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Department record for export. Properties marked XmlAttribute are written as attributes and
    /// the rest as child elements. A member whose value equals its DefaultValue is left out of the
    /// XML by the serializer.
    /// </summary>
    [XmlRoot("Department")]
    public class ExpDepartment : ExpBase
    {
        /// <summary>
        /// Internal Id for this department.
        /// </summary>
        [XmlAttribute()]
        public int Id { get; set; }
        /// <summary>
        /// Name of the department.
        /// </summary>
        [XmlAttribute()]
        [DefaultValue("")]
        public string Name { get; set; }
        /// <summary>
        /// Department number.
        /// </summary>
        [DefaultValue(0)]
        public short Number { get; set; }
        /// <summary>
        /// Has no XmlAttribute, so it is written as an element. An empty string means it is
        /// omitted.
        /// </summary>
        [DefaultValue("")]
        public string DeptRef { get; set; }
        /// <summary>
        /// Date the department was created.
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordCreateDate { get; set; }
        /// <summary>
        /// A value of 0 is omitted from the output.
        /// </summary>
        [DefaultValue(0)]
        public short RecordDeleted { get; set; }
        /// <summary>
        /// Date the department was last modified.
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordModifyDate { get; set; }
    }
}
