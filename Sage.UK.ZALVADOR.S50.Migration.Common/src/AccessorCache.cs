namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	using System;
	using System.Collections.Generic;
	using System.Linq;
	using System.Reflection;

	using Contracts;

	/// <summary>
	/// A cache for an objects field accessors
	/// </summary>
	public class AccessorCache
	{
		/// <summary>
		/// Builds one accessor per public property of the given type once, so later reads and
		/// writes avoid repeated reflection lookups.
		/// </summary>
		public AccessorCache(Type type)
		{
			Cache = new Dictionary<PropertyInfo, IPropertyAccessor>();
			CacheProperties(type);
		}

		/// <summary>
		/// Creates a cache for the specified type and adds it to the collection
		/// </summary>
		private void CacheProperties(Type type)
		{
			foreach (var property in type.GetProperties())
			{
				// Keys are PropertyInfo objects, so lookups must use the same instances that
				// GetProperties returned for this type.
				Cache.Add(property, CreateCachedProperty(property));
			}
		}

		/// <summary>
		/// Creates a cache of an object member and its attributes
		/// </summary>
		private IPropertyAccessor CreateCachedProperty(PropertyInfo info)
		{
			// Closes CachedProperty over the declaring type and property type so the getter and
			// setter can be typed delegates instead of reflection calls.
			return Activator.CreateInstance(typeof(CachedProperty<,>).MakeGenericType(info.DeclaringType, info.PropertyType), info) as IPropertyAccessor;
		}

		/// <summary>
		/// The cache the private IDictionary{PropertyInfo, IPropertyAccessor} to a public IEnumerable<PropertyInfo>
		/// </summary>
		public IEnumerable<PropertyInfo> PropertyInfoItems()
		{
			return Cache.Keys;
		}

		/// <summary>
		/// The cache the private IDictionary{PropertyInfo, IPropertyAccessor} to a public IEnumerable<IPropertyAccessor>
		/// </summary>
		public IEnumerable<IPropertyAccessor> Accessors()
		{
			return Cache.Values;
		}

		/// <summary>
		/// Returns the value associated with a specified field using a field name, or null if nothing is found.  
		/// </summary>
		public IPropertyAccessor Accessor(string fieldName)
		{
			// Linear scan by name. If several properties share a name, only the first one in
			// dictionary order is returned. An unknown name gives null.
			return Cache.Where(prop => prop.Key.Name == fieldName).Select(prop => prop.Value).FirstOrDefault();
		}

		/// <summary>
		/// If the cache contains the key it returns the associated IProperty, otherwise null
		/// </summary>
		public IPropertyAccessor Accessor(PropertyInfo propertyInfo)
		{
			// Checked first so a missing key returns null instead of throwing.
			if (Cache.ContainsKey(propertyInfo))
			{
				return Cache[propertyInfo];	
			}

			return null;
		}

		private Dictionary<PropertyInfo, IPropertyAccessor> Cache { get; set; }
	}
}
