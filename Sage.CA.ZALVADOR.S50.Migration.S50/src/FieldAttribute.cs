using System;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Use this attribute to define field aliases
    /// </summary>
    [AttributeUsage(AttributeTargets.Property)]
    public class FieldAttribute : Attribute
    {
        /// <summary>
        /// Gets or sets the name of the field.
        /// </summary>
        /// <value>The name of the field.</value>
        public string FieldName
        { 
            // The column name the property is read from. It is null when the parameterless
            // constructor is used.
            get; set; 
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="FieldAttribute"/> class.
        /// </summary>
        public FieldAttribute()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="FieldAttribute"/> class.
        /// </summary>
        /// <param name="fieldName">Name of the field.</param>
        public FieldAttribute(string fieldName)
            : this()
        {
            // The name is stored as given, with no check for null or empty.
            FieldName = fieldName;
        }
    }
}
