using System;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes
{
    /// <summary>
    /// Length and pattern limits for a string property; the defaults allow any length and any
    /// content.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property)]
    public class SchemaStringValueAttribute : SchemaValueAttribute
    {
        /// <summary>
        /// 最小长度
        /// </summary>
        public int MinLength { get; private set; }
        /// <summary>
        /// 最大长度
        /// </summary>
        public int MaxLength { get; private set; }
        /// <summary>
        /// 正则表达式
        /// </summary>
        public string Pattern { get; private set; }
        
        /// <summary>
        /// 构造函数
        /// </summary>
        public SchemaStringValueAttribute(bool isRequired = false, int minLength = 0, int maxLength = Int32.MaxValue, string pattern = null,
            bool isMandatory = false, bool documentedRequired = false, string regex = null, string stringPattern = null) : base(isRequired || isMandatory || documentedRequired)
        {
            // regex and stringPattern are the names other schema files give the pattern.
            pattern = pattern ?? regex ?? stringPattern;
            this.MinLength = minLength;
            this.MaxLength = maxLength;
            
            // A null pattern makes StringModifier skip the pattern and brace cleanup.
            this.Pattern = pattern;
        }
    }
}
