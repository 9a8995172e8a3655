/*
 * Wraps one reflected property in typed getter and setter delegates, so callers can read and write
 * it on an untyped object without repeated reflection. The constructor binds both delegates and
 * then copies the header texts from any ApiFieldHeaderAttribute on the property.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	using System;
	using System.Linq;
	using System.Reflection;

	public class CachedProperty<TObject, TValue> : Contracts.IPropertyAccessor where TObject : class
	{
		private Func<TObject, TValue> Getter { get; set; }
		private Action<TObject, TValue> Setter { get; set; }

		public string ApiHeader { get; set; }
		public string FriendlyHeader { get; set; }
		public PropertyInfo PropertyInfo { get; set; }

		public object GetValue(object source)
		{
			return Getter(source as TObject);
		}

		public void SetValue(object source, object value)
		{
			Setter(source as TObject, (TValue)value);
		}

		public CachedProperty(PropertyInfo info)
		{
			PropertyInfo = info;

			CreateGetterDelegate();
			CreateSetterDelegate();
			CacheHeaderAttributes();
		}

		private void CreateGetterDelegate()
		{
			// GetGetMethod(true) also finds a non-public getter, but a property with no getter
			// makes CreateDelegate throw, so construction fails for it.
			Getter = (Func<TObject, TValue>)Delegate.CreateDelegate(typeof(Func<TObject, TValue>), PropertyInfo.GetGetMethod(true));
		}

		private void CreateSetterDelegate()
		{
			// Likewise a property with no setter at all makes this throw, so only read-write
			// properties can be wrapped.
			Setter = (Action<TObject, TValue>)Delegate.CreateDelegate(typeof(Action<TObject, TValue>), PropertyInfo.GetSetMethod(true));
		}

		private void CacheHeaderAttributes()
		{
			var headerAttribute = PropertyInfo.GetCustomAttributes(false).OfType<ApiFieldHeaderAttribute>().FirstOrDefault();

			// With no header attribute, both ApiHeader and FriendlyHeader stay null.
			if (headerAttribute == null)
			{
				return;
			}

			FriendlyHeader = headerAttribute.FriendlyHeader;
			ApiHeader = headerAttribute.ApiHeader;
		}
	}
}
