/*
 * Mapped record: an index, a string source value, an int destination value and a destination
 * caption.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IMappedRecord
        {
        int RecordIndex { get; set; }
        string SourceItemValue { get; set; }
        int DestinationItemValue { get; set; }
        string DestinationItemCaption { get; set; }
        }
    }
