namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	public static class ObjectExtensions
	{
		/// <summary>
		/// Returns 0 for null, for text that does not parse, and for values outside the short
		/// range, e.g. "40000".
		/// </summary>
		public static short ToShort( this object obj )
		{
			short result = 0;
			// An enum member gives its number; its ToString is the member name, which never parses.
			if ( obj is System.Enum )
				return System.Convert.ToInt16( obj );
			if ( obj != null )
				short.TryParse( obj.ToString(), out result );

			return result;
		}

		/// <summary>
		/// Returns 0 for null and for text that does not parse as an int.
		/// </summary>
		public static int ToInt( this object obj )
		{
			int result = 0;
			if ( obj != null )
				int.TryParse( obj.ToString(), out result );

			return result;
		}

		/// <summary>
		/// Invariant text of the value; null gives empty text.
		/// </summary>
		public static string ToStr( this object obj )
		{
			return System.Convert.ToString( obj, System.Globalization.CultureInfo.InvariantCulture );
		}
	}
}
