/*
 * Schema object that wraps a list of ChangeNotesRefund entries, whose array attribute is given
 * bounds of 0 and int.MaxValue.
 */
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    [SchemaObject]
    public partial class ChangeNotes : TargetEntityBase, ITargetEntity
    {
        [SchemaArrayValue(false, 0, int.MaxValue)]
        public IList<ChangeNotesRefund> customer_refunds { get; set; }
    }            
}
