using System;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Attachment record. All three values are written as attributes. None has a DefaultValue, so
    /// each is written whenever it is not null.
    /// </summary>
    [XmlRoot("Attachment")]
    public class ExpDocLib : ExpBase
    {
        /// <summary>
        /// Path and filename for a Sage 50 document library attachment.
        /// </summary>
        [XmlAttribute()]
        public string Path { get; set; }

        /// <summary>
        /// The Sage 50 code for this document library attachment.
        /// </summary>
        [XmlAttribute()]
        public string SageCode { get; set; }
        
        /// <summary>
        /// Type of attachment e.g. BankStatement.
        /// </summary>
        [XmlAttribute()]
        public string Type { get; set; }
    }
}
