/*
 * Wraps a reflected property with two editable header texts, and reads or writes that property's
 * value on whichever object is passed in.
 */
using System.Reflection;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
{
    public interface IPropertyAccessor
    {
        PropertyInfo PropertyInfo { get; }
        string FriendlyHeader { get; set; }
        string ApiHeader { get; set; }

        object GetValue(object source);
        void SetValue(object source, object value);
    }
}
