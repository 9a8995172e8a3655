/*
 * Maps one price list row (id, active and editable flags, and two description columns); its
 * unfiltered GetDefaultQuery selects rows through the keyed SQL string.
 */
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50PriceList : IRecord
    {
        [Field("lId")]
        public int Id { get; set; }
        [Field("bActive")]
        public bool Active { get; set; }
        [Field("bEditable")]
        public bool Editable { get; set; }
        [Field("sDesc")]
        public string Description { get; set; }
        [Field("sDescF")]
        public string DescriptionF { get; set; }

        public Query GetDefaultQuery()
        {
            return new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_PRICE_LIST")
            };
        }
    }
}
