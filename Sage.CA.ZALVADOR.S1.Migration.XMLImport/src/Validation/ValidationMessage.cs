using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using System;
using System.Reflection;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Validation
{
    /// <summary>
    /// Stores a validation failure message.
    /// </summary>
    public class ValidationMessage
    {
        #region Constructors

        /// <summary>
        /// Initializes a new instance of the ValidationMessage class.
        /// </summary>
        /// <param name="id">A unique id associated with the object being validated, which is used when reporting validation errors.</param>
        /// <param name="property">A PropertyInfo object representing the property being validated.</param>
        /// <param name="value">The value of the property at the time of validation.</param>
        /// <param name="message">The reason that the validation failed.</param>
        /// <param name="reference">A reference associated with the object being validated, which is used when reporting validation errors.</param>
        /// <param name="attribute">The property's SchemaValueAttribute definition.</param>
        public ValidationMessage(string id, PropertyInfo property, dynamic value, string message, string reference, SchemaValueAttribute attribute = null)
        {
            // Null id, value, message and reference become "", so ToString only needs Property to
            // be null-checked.
            this.Id = id ?? "";
            this.Property = property;
            this.Value = value ?? "";
            this.Message = message ?? "";
            this.Attribute = attribute;
            this.Reference = reference ?? "";
        }

        /// <summary>
        /// Initializes a new instance of the ValidationMessage class.
        /// </summary>
        /// <param name="reference">A reference associated with the object being validated, which is used when reporting validation errors.</param>
        /// <param name="message">The reason that the validation failed.</param>
        public ValidationMessage(string reference, string message)
        {
            // Property, Value and Attribute stay null here. Because Id is "", ToString prints the
            // message alone, after the reference line.
            this.Id = "";
            this.Reference = reference ?? "";
            this.Message = message ?? "";
        }

        #endregion

        #region Public properties

        /// <summary>
        /// Gets or sets the ID of the class.
        /// </summary>
        public string Id { get; private set; }

        /// <summary>
        /// Gets or sets the type of the class.
        /// </summary>
        public Type ObjectType { get; private set; }

        /// <summary>
        /// Gets or sets the name of the class.
        /// </summary>
        public string ObjectName { get; private set; }

        /// <summary>
        /// Gets or sets the PropertyInfo object representing the property being validated.
        /// </summary>
        public PropertyInfo Property { get; private set; }

        /// <summary>
        /// Gets or sets the value of the property being validated.
        /// </summary>
        public dynamic Value { get; private set; }

        /// <summary>
        /// Gets or sets the reason that the validation failed.
        /// </summary>
        public string Message { get; private set; }

        /// <summary>
        /// Gets or sets the SchemaValueAttribute attached to the property.
        /// </summary>
        public SchemaValueAttribute Attribute { get; private set; }

        /// <summary>
        /// Gets or sets a reference to the object being validated, such as it's file name.
        /// </summary>
        public string Reference { get; private set; }

        #endregion

        #region Public methods

        /// <summary>
        /// Returns a string that represents the current object.
        /// </summary>
        /// <returns>A string that represents the current object.</returns>
        public override string ToString()
        {
            // A non-empty reference goes on its own line, ending with a colon; "a.xml" gives
            // "a.xml:" followed by a newline and the message.
            var reference = !string.IsNullOrEmpty(this.Reference) ? this.Reference + ":" + Environment.NewLine : string.Empty;
            var value = string.Empty;

            // An empty Id prints only the message, even when Property and Value are set.
            if (string.IsNullOrEmpty(this.Id))
            {
                value = string.Format("{0}", this.Message);
            }
            else if (this.Property == null)
            {
                // With an Id but no property, the output is "Message [Id Value]"; for example "Bad
                // [7 x]".
                value = string.Format("{0} [{1} {2}]", this.Message, this.Id, this.Value);
            }
            else
            {
                // For example, Message "Required", Id "42", property Name read from type Customer
                // and an empty Value give "Required [42 Customer.Name ]". ReflectedType is the
                // type the PropertyInfo was obtained through.
                value = string.Format("{0} [{1} {2}.{3} {4}]", this.Message, this.Id, this.Property.ReflectedType.Name, this.Property.Name, this.Value ?? "");
            }

            return reference + value;
        }

        #endregion
    }
}
