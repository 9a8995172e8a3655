/*
 * Marks a property whose value must come from a fixed list of strings; the second constructor maps
 * other names onto the first, which stores the list.
 */
using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes
{
    [AttributeUsage(AttributeTargets.Property)]
    public class SchemaEnumValueAttribute : SchemaValueAttribute
    {
        /// <summary>
        /// 有效值
        /// </summary>
        public IEnumerable<string> ValidValues = null;

        /// <summary>
        /// 构造函数
        /// </summary>
        public SchemaEnumValueAttribute(bool isRequired = false, params String [] validValues) : base(isRequired)
        {
            this.ValidValues = validValues;
            // A null list, from an explicit null or from both arrays of the second constructor
            // being null, becomes an empty array so ValidValues is non-null after construction.
            if (this.ValidValues == null)
            {
                this.ValidValues = new String [] { };
            }
        }

        /// <summary>
        /// The same list under the names other schema files use.
        /// </summary>
        public SchemaEnumValueAttribute(String [] enumValues = null, String [] values = null, bool isMandatory = false, bool documentedRequired = false)
            : this(isMandatory || documentedRequired, enumValues ?? values)
        {
        }
    }
}
