namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class CreateNewTargetEntityIndexItem : IndexItem
    {
        /// <summary>
        /// Fixed key that marks the "create new" entry among the mapping choices.
        /// </summary>
        public const string KeyCreateNew = "CREATENEW";

        /// <summary>
        ///     CreateNewTargetEntityIndexItem will be Create New {EntityName}.
        /// </summary>
        public CreateNewTargetEntityIndexItem() : this(string.Empty)
        {
            //Will create a "Create New..."
        }

        /// <summary>
        ///     CreateNewTargetEntityIndexItem will be Create New {itemType}.
        /// </summary>
        /// <param name="itemType">Text type of the this drop down index item.</param>
        public CreateNewTargetEntityIndexItem(string itemType)
        {
            Key = KeyCreateNew;
            // Uses the generic target-item text when no item type is given.
            Description = Resources.ResourceUtil.ReplaceString("#Mapping_CreateNewItem#") + (itemType.IsBlank()
                ? Resources.ResourceUtil.ReplaceString("#Mapping_CreateNew_TargetItem#")
                : itemType);
        }
    }
}
