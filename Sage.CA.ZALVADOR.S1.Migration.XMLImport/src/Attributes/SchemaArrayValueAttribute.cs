using System;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes
{
    /// <summary>
    /// Carries item-count limits for an array property; the defaults 0 and Int32.MaxValue mean no
    /// limit.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property)]
    public class SchemaArrayValueAttribute : SchemaValueAttribute
    {
        /// <summary>
        /// 最小项数
        /// </summary>
        public int MinItems { get; private set; }
        /// <summary>
        /// 最大项数
        /// </summary>
        public int MaxItems { get; private set; }

        /// <summary>
        /// 构造函数
        /// </summary>
        public SchemaArrayValueAttribute(bool isRequired = false, int minItems = 0, int maxItems = Int32.MaxValue, bool documentedRequired = false)
            : base(isRequired || documentedRequired)
        {
            // No check is made here that minItems is at most maxItems.
            this.MinItems = minItems;
            this.MaxItems = maxItems;
        }

        /// <summary>
        /// minLength is the name other schema files give the least item count.
        /// </summary>
        public SchemaArrayValueAttribute(int minLength)
            : this(false, minLength)
        {
        }
    }
}
