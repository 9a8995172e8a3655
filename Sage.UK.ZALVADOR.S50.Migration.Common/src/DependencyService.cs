/*
 * A process-wide service registry keyed by type name or by a given name; the first registration
 * for a key wins and later ones are ignored.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	using System.Collections;


	public static class DependencyService
	{
		private static readonly Hashtable services = new Hashtable();

		public static void AddService<T>(T t)
		{
			var serviceName = typeof(T).Name;

			if (!services.ContainsKey(serviceName))
			{
				services.Add(serviceName, t);
			}
		}

		public static void AddService<T>(string name, T t)
		{
			if (!services.ContainsKey(name))
			{
				services.Add(name, t);
			}
		}

		public static T GetService<T>()
		{
			// An unregistered key yields null from the Hashtable, so this cast throws when T is a
			// value type.
			return (T)services[typeof(T).Name];
		}

		public static T GetService<T>(string serviceName)
		{
			return (T)services[serviceName];
		}
	}
}
