/*
 * An index entry that marks a missing mapping; its Key is the KeyUnmapped constant and its
 * description a fixed string.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class UnmappedIndexItem: IndexItem
    {
        public const string KeyUnmapped = "UNMAPPED";

        public UnmappedIndexItem()
        {
            Key = KeyUnmapped;
            Description = "#Mapping_UnmappedItem#";
        }
        
    }
}
