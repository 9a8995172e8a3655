using System.Linq.Expressions;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	/// <summary>
	/// Trader code generator that also avoids codes taken in a second list, e.g. customers when
	/// generating supplier codes.
	/// </summary>
	public class Sage50TraderReferenceCodeGenerator : DefaultReferenceCodeGenerator
	{
		private readonly ICodeMapper _existingList;

		public Sage50TraderReferenceCodeGenerator(int maxLength, string invalidCharacters)
			: base(maxLength, invalidCharacters)
		{
			// Without a supplied list, an empty identity mapper stands in so the cross-list checks
			// always find nothing.
			this._existingList = new CodeMapper(new NullReferenceCodeGenerator());
		}

		public Sage50TraderReferenceCodeGenerator(int maxLength, string invalidCharacters, ICodeMapper existingList)
			: base(maxLength, invalidCharacters)
		{
			this._existingList = existingList;
		}

		/// <summary>
		/// Generates a unique destination code 
		/// </summary>
		/// <param name="sourceCode">The source code that needs a destination.</param>
		/// <param name="codeMapper">A code mapper for loading and testing mappings, including tests for code clashes.</param>
		/// <param name="maxLength">The length of the destination code.</param>
		/// <returns>A destination code (string) corresponding with the sourceCode.</returns>
		public override string GenerateDestinationCode(string sourceCode, CodeMapper codeMapper, int maxLength = 0)
		{
			// A code already mapped in the other list reuses that code, so the same trader keeps
			// one code in both lists.
			if (SourceCodeInExistingList(sourceCode))
			{
				return this._existingList.GetSageCode(sourceCode);
			}

			return GenerateDestinationCode(sourceCode, codeMapper, DestinationCodeExistsInEitherList, maxLength);
		}

		private bool DestinationCodeExistsInEitherList(CodeMapper codeMapper, string destinationCode)
		{
			// A candidate is free only if neither list uses it.
			return codeMapper.DestCodeExists(destinationCode) || this._existingList.DestCodeExists(destinationCode);
		}

		private bool SourceCodeInExistingList(string sourceCode)
		{
			return _existingList.SourceCodeExists(sourceCode);
		}

	}
}
