using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	/// <summary>
	/// Produces codes within a maximum length that do not collide with codes already mapped.
	/// </summary>
	public class DefaultReferenceCodeGenerator : IReferenceCodeGenerator
	{
		private readonly int _maxLength;
		private readonly string _invalidCharacters;

		public DefaultReferenceCodeGenerator(int maxLength, string invalidCharacters)
		{
			this._maxLength = maxLength;
			this._invalidCharacters = invalidCharacters;
		}

		/// <summary>
		/// Generates a unique destination code by stripping invalid characters, spaces and diacritics,
		/// truncating and if necessary appending a three digit numeric.
		/// </summary>
		/// <param name="sourceCode">The source code that needs a destination.</param>
		/// <param name="codeMapper">A code mapper for loading and testing mappings, including tests for code clashes.</param>
		/// <param name="destinationCodeExists">Tests whether a candidate destination code is already in use.</param>
		/// <param name="maxLength">The length of the destination code, or 0 to use the default length.</param>
		/// <returns>A destination code, or an empty string if no free code was found.</returns>
		protected string GenerateDestinationCode(string sourceCode, CodeMapper codeMapper, Func<CodeMapper, string, bool> destinationCodeExists, int maxLength = 0)
		{
			// A positive maxLength overrides the configured default. Zero or a negative value uses
			// the default.
			var length = maxLength > 0 ? maxLength : this._maxLength;

			var destinationCode = StringExtensions.RemoveDiacritics(StripInvalid(sourceCode));
			destinationCode = destinationCode.Length > length ? destinationCode.Substring(0, length) : destinationCode;

			if (!destinationCodeExists(codeMapper, destinationCode))
			{
				return destinationCode;
			}

			// Makes room for the three-digit suffix. With length 8, "ABCDEFGH" becomes "ABCDE" and
			// then "ABCDE001".
			if (destinationCode.Length >= length - 3)
			{
				destinationCode = destinationCode.Substring(0, length - 3);
			}

			// Tries 001 to 999 in order and takes the first one that is free.
			for (var suffix = 1; suffix <= 999; suffix++)
			{
				// The format "00#" pads the number to three digits, e.g. 7 gives "007" and 42
				// gives "042".
				var candidateCode = destinationCode + suffix.ToString("00#");

				if (!destinationCodeExists(codeMapper, candidateCode))
				{
					return candidateCode;
				}
			}

			// Every suffix was taken, so there is no unique code to return.
			return string.Empty;
		}

		/// <summary>
		/// Generates a unique destination code 
		/// </summary>
		/// <param name="sourceCode">The source code that needs a destination.</param>
		/// <param name="codeMapper">A code mapper for loading and testing mappings, including tests for code clashes.</param>
		/// <param name="maxLength">The length of the destination code.</param>
		/// <returns>A destination code (string) corresponding with the sourceCode.</returns>
		public virtual string GenerateDestinationCode(string sourceCode, CodeMapper codeMapper, int maxLength = 0)
		{
			return GenerateDestinationCode(sourceCode, codeMapper, DestinationCodeExists, maxLength);
		}

		private bool DestinationCodeExists(CodeMapper codeMapper, string destinationCode)
		{
			return codeMapper.DestCodeExists(destinationCode);
		}

		private string StripInvalid(string text)
		{
			// Removes the configured invalid characters first and then the spaces.
			return StringExtensions.StripSpaces(StringExtensions.StripChars(text, this._invalidCharacters));
		}
	}
}
