/*
 * Schema object for one refund entry inside ChangeNotes, pairing a contact id with nested
 * allocation and refund objects and an origin string.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    [SchemaObject]
    public partial class ChangeNotesRefund : TargetEntityBase, ITargetEntity
    {
        [SchemaValue(true)]
        public CnContactAllocation contact_allocations { get; set; }

        [SchemaStringValue(true, 1, 32)]
        public string contact_id { get; set; }

        [SchemaValue(true)]
        public CnContactRefund contact_refunds { get; set; }

        /// <summary>
        /// This pattern has no whitespace-only alternative, unlike the BusinessOwner name fields,
        /// so a value made only of spaces passes it; its lower bound is 0 rather than 1.
        /// </summary>
        [SchemaStringValue(true, 0, 25, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
        public string origin { get; set; }
    }            
}
