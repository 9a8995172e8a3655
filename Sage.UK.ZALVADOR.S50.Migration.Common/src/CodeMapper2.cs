using System.Collections.Generic;
using System.Linq;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	/// <summary>
	/// A mapping from source codes to destination codes while ensuring no duplication
	/// </summary>
	public class CodeMapper2 : ICodeMapper2
	{
		/// <summary>
		/// Uses entity keys with their own Equals. Lookups scan with Equals instead of hashing.
		/// </summary>
		private readonly Dictionary<ICodeEntity, ICodeEntity> _codeMapping;

		/// <summary>
		/// Creates a new CodeMappper.
		/// </summary>
		public CodeMapper2()
		{
			this._codeMapping = new Dictionary<ICodeEntity, ICodeEntity>();
		}

		/// <summary>
		/// This identified if a supplied code has a mapping
		/// </summary>
		/// <param name="sourceCode">The destinationCode to test.</param>
		/// <returns>True if the destinationCode is found, else false.</returns>
		public bool SourceCodeExists(ICodeEntity sourceCode)
		{
			// Linear scan using ICodeEntity.Equals, since the dictionary key lookup would use
			// reference hashing.
			return _codeMapping.Keys.Any(existingEntity => existingEntity.Equals(sourceCode));
		}

		/// <summary>
		/// This identified if a supplied code has already been used for a sourceCode mapping.
		/// </summary>
		/// <param name="targetCode">The destinationCode to test.</param>
		/// <returns>true if the destinationCode is found, else false.</returns>
		public bool TargetCodeExists(ICodeEntity targetCode)
		{
			return _codeMapping.Values.Any(existingEntity => existingEntity.Equals(targetCode));
		}

		/// <summary>
		/// Get the target code for an existing source code
		/// </summary>
		public string GetTargetCode(ICodeEntity sourceCode)
		{
			// Always returns an empty string, whatever the input.
			return string.Empty;
		}

		/// <summary>
		/// Adds a mapping.
		/// </summary>
		public void AddMapping(ICodeEntity sourceCode, ICodeEntity targetCode)
		{
		}
	}
}
