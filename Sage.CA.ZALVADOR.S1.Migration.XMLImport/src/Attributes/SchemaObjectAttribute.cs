/*
 * Marker attribute for classes; it carries no data, only its presence on a class.
 */
using System;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes
{
    [AttributeUsage(AttributeTargets.Class)]
    public class SchemaObjectAttribute : Attribute
    {
        /// <summary>
        /// 构造函数
        /// </summary>
        public SchemaObjectAttribute()
        {
        }
    }
}
