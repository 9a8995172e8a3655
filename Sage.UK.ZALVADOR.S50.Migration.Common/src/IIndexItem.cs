namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// An Interface identifying a single mappable/searchable item that can be indexed/looked up via its Key
    /// Mappable Item: A Tax Rate - e.g. “20%”, “Zero-rated", etc
    /// </summary>
    public interface IIndexItem
    {
        /// <summary>
        /// if there is a parent,
        /// "ED:" + pArray[1].ToString()
        /// + ";CompID:" + pArray[2].ToString()
        /// + ";CompName:" + pArray[3].ToString()
        /// + ";ArcFolder:" + pArray[15].ToString()
        /// 
        /// If a child, simply pArray[0].ToString() + ";ArcFolder:" + pArray[15].ToString()
        /// </summary>
        /// 
        string Key { get; }
        /// <summary>
        /// Description (e.g. Text box value, etc)
        /// </summary>
        string Description { get; }
        /// <summary>
        /// Get a tag value via tag name (can be attached to item as an attribute object)
        /// </summary>
        /// <param name="tagName"></param>
        /// <returns></returns>
        string TagValue(string tagName);
        /// <summary>
        /// Test whether an item has a tag
        /// </summary>
        /// <param name="tagName"></param>
        /// <returns></returns>
        bool HasTag(string tagName);
        /// <summary>
        /// Add a tag attribute to this item instance
        /// </summary>
        /// <param name="tagName">Name of tag</param>
        /// <param name="tagValue">Value of tag</param>
        void AddTag(string tagName, string tagValue);
    }
}
