using System;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes
{
    /// <summary>
    /// The base for the property schema attributes; it holds only the required flag.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property)]
    public class SchemaValueAttribute : Attribute
    {
        /// <summary>
        /// 是否必选项
        /// </summary>
        public bool IsRequired { get; private set; }

        /// <summary>
        /// 构造函数
        /// </summary>
        public SchemaValueAttribute(bool isRequired = false, bool isMandatory = false, bool documentedRequired = false)
        {
            // Callers treat a required value that is empty as needing the "N/A" placeholder.
            // isMandatory and documentedRequired are the names other schema files give the flag.
            this.IsRequired = isRequired || isMandatory || documentedRequired;
        }
    }
}
