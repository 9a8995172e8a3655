using System.ComponentModel;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Expense type containing a Cost Centre/Department description
    /// </summary>
    [XmlRoot("DestDepartment")]
    public class ExpDestinationDept : ExpBase
    {
        /// <summary>
        /// Internal Id for this Cost Centre/Department.
        /// </summary>
        [XmlAttribute()]
        public int Id { get; set; }

        /// <summary>
        /// Department/Cost Centre description.
        /// </summary>
        [XmlAttribute()]
        public string Description { get; set; }
    }
}
