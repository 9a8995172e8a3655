using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    /// <summary>
    /// The ITargetEntity members shared by the schema entities: fields are the public properties
    /// in declaration order, headed by their schema names.
    /// </summary>
    public abstract class TargetEntityBase : ITargetEntity
    {
        #region ITargetEntity Members

        public IEnumerable<string> FriendlyFieldHeaders()
        {
            return Properties().Select(property => property.Name);
        }

        public IEnumerable<string> ApiFieldHeaders()
        {
            return Properties().Select(property => property.Name);
        }

        public IEnumerable<string> FieldValues()
        {
            return Fields().Select(field => Convert.ToString(field));
        }

        public IEnumerable<object> Fields()
        {
            return Properties().Select(property => property.GetValue(this));
        }

        /// <summary>
        /// The entities carry no drop-down lists.
        /// </summary>
        public object GetDataValidations()
        {
            return null;
        }

        /// <summary>
        /// The value of the schema "id" property, or null for entities without one.
        /// </summary>
        public string EntityId()
        {
            return GetType().GetProperty("id")?.GetValue(this) as string;
        }

        public string EntityName()
        {
            return GetType().Name;
        }

        public string DisplayName()
        {
            return EntityName();
        }

        public string ReportingName()
        {
            return DisplayName();
        }

        public int DisplayOrderNumber()
        {
            return 0;
        }

        /// <summary>
        /// Shallow copy: nested entities and lists are shared with the original.
        /// </summary>
        public ITargetEntity Clone()
        {
            return (ITargetEntity)MemberwiseClone();
        }

        #endregion

        private IEnumerable<PropertyInfo> Properties()
        {
            return GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance);
        }
    }
}
