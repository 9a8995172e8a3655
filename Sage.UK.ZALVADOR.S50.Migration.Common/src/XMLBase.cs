/*
 * Reads a source entity from the current element of an XmlReader, records that element's name, and
 * carries a settable migration reference.
 */
using System;
using System.Xml;
using System.Xml.Serialization;


namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	public class XMLBase : IDisposable, ISourceEntity
	{
	    public XMLBase()
        {
        }

        public string MigrationReference { get; set; }

        
		/// <summary>
		/// One serializer is cached, for the last requested type and shared by all instances;
		/// alternating between two types rebuilds it at each switch.
		/// </summary>
		private static Type _currentSerializerType;
		private static XmlSerializer _currentSerializer;

		private XmlSerializer Serializer<T>()
		{
			if (_currentSerializerType == typeof(T))
				return _currentSerializer;

			_currentSerializer = new XmlSerializer(typeof(T));
			_currentSerializerType = typeof(T);
			return _currentSerializer;
		}

		/// <summary>
		/// Initialise an entity from Xml page fragment
		/// </summary>
		public T FromXml<T>(ref XmlReader reader)
		{
			try
			{
                // The name is taken before Deserialize moves the reader past the element.
                _entityName = reader.Name;
                return (T)Serializer<T>().Deserialize(reader);
			    
			}
			catch (Exception)
			{
			}
			// Any deserialization failure is caught, so the caller gets default(T), null for
			// reference types.
			return default(T);
		}

		#region IDisposable Members

		// Boiler plate code - implement IDisposable - to ensure any external resources are de-allocated correctly

		public void Dispose()
		{
			Dispose(true);
			GC.SuppressFinalize(this);
		}

		private bool _disposed;
		protected virtual void Dispose(bool disposing)
		{

			if (!_disposed)
			{
			}
			_disposed = true;
		}


        private string _entityName;
        public string EntityName()
        {
            return _entityName;
        }
		#endregion IDisposable Members
	}
}
