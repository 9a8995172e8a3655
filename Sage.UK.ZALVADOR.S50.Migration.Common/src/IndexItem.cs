/*
 * A key and description pair with optional string tags, used as grid entries. The description
 * passes through ResourceUtil.ReplaceString whenever it is set. As an equality comparer it treats
 * two items as equal when their keys match exactly.
 */
using System.Collections.Generic;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class IndexItem : IIndexItem, IEqualityComparer<IIndexItem>
    {
        /// <summary>
        /// This is null after the protected constructor. TagValue and HasTag guard against that,
        /// but AddTag then throws.
        /// </summary>
        private IDictionary<string, string> Tags { get; set; }

        protected IndexItem() { }

        public IndexItem(string key, string description) : this(key, description, new Dictionary<string, string>()) { }

        public IndexItem(string key, string description, IDictionary<string, string> tags)
        {
            Key = key;
            Description = description;
            Tags = tags;
        }

        public string Key { get; protected set; }

        private string _description;


        public string Description
        {
            get => _description;
            protected set => _description = ResourceUtil.ReplaceString(value);
        }

        public string TagValue(string tagName)
        {
            // A missing tag yields an empty string, never null.
            if (Tags == null || !HasTag(tagName)) return string.Empty;
            return Tags[tagName];
        }

        public bool HasTag(string tagName)
        {
            return Tags != null && Tags.ContainsKey(tagName);
        }

        public void AddTag(string tagName, string tagValue)
        {
            Tags[tagName] = tagValue;
        }

        /// <summary>
        /// Compares keys ordinally and case-sensitively. Object Equals is not overridden, so
        /// dictionaries use reference equality unless this comparer is passed in.
        /// </summary>
        public bool Equals(IIndexItem x, IIndexItem y)
        {
            return x.Key == y.Key;
        }

        /// <summary>
        /// A null Key makes this throw.
        /// </summary>
        public int GetHashCode(IIndexItem obj)
        {
            return obj.Key.GetHashCode();
        }
    }
}
