using System.ComponentModel;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Expense type containing a nominal account.
    /// </summary>
    [XmlRoot("NominalAccount")]
    public class ExpDefaultAccount : ExpBase
    {
        /// <summary>
        /// Internal Id for this nominal account.
        /// </summary>
        [XmlAttribute()]
        public int Id { get; set; }

        /// <summary>
        /// Ledger Code for this nominal account.
        /// </summary>
        [XmlAttribute()]
        public string NominalCode { get; set; }

        /// <summary>
        /// Nominal account description.
        /// </summary>
        [XmlAttribute()]
        public string Description { get; set; }
    }
}
