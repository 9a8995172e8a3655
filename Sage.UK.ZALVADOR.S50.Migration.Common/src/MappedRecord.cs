namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// One mapping entry: a source key and value paired with an integer destination value and its
    /// display caption.
    /// </summary>
    public class MappedRecord : IMappedRecord
    {
        /// <summary>
        /// Get/Sets the record index.
        /// </summary>
        /// <value>
        /// The record index.
        /// </value>
        public int RecordIndex { get; set; }

        /// <summary>
        /// Gets or Sets the source item key.
        /// </summary>
        /// <value>
        /// The source item key.
        /// </value>
        public string SourceItemKey { get; set; }

        /// <summary>
        /// Gets or sets the source item value.
        /// </summary>
        /// <value>
        /// The source item value.
        /// </value>
        public string SourceItemValue { get; set; }
        
        /// <summary>
        /// Gets or sets the destination item value.
        /// </summary>
        /// <value>
        /// The destination item value.
        /// </value>
        public int DestinationItemValue { get; set; }

        /// <summary>
        /// Gets or sets the destination item caption.
        /// </summary>
        /// <value>
        /// The destination item caption.
        /// </value>
        public string DestinationItemCaption { get; set; }
    }
}
