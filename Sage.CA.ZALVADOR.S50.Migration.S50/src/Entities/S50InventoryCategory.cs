/*
 * Holds an inventory category's id, its name and its F-suffixed name. S50Inventory also reads the
 * same two name columns.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common.Exceptions;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;
using Sage.UK.ZALVADOR.S50.Migration.Common.Entity;
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50InventoryCategory : IRecord
    {
        [Field("lId")]
        public int Id { get; set; }

        [Field("sCatName")]
        public string CategoryName { get; set; }

        [Field("sCatNameF")]
        public string CategoryNameF { get; set; }

        /// <summary>
        /// Returns null, so this type brings no default SQL or filter of its own.
        /// </summary>
        public Query GetDefaultQuery()
        {
            return null;
        }
    }
}
