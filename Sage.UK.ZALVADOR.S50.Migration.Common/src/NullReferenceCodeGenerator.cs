namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	/// <summary>
	/// Identity generator. It does not check for clashes or enforce a length limit.
	/// </summary>
	public class NullReferenceCodeGenerator : IReferenceCodeGenerator
	{
		/// <summary>
		/// This is the simplest example of a reference generator.
		/// Returns the source code unchanged as the destination code.
		/// </summary>
		/// <param name="sourceCode">The source code that needs a destination.</param>
		/// <param name="codeMapper">A code mapper for loading and testing mappings, including tests for code clashes.</param>
		/// <param name="maximumLength">The length of the destination code.</param>
		/// <returns>A destination code (string) corresponding with the sourceCode.</returns>
		public string GenerateDestinationCode(string sourceCode, CodeMapper codeMapper, int maximumLength = 0)
		{
			// The mapper has already upper-cased the code, so the result is the cleaned source
			// code.
			return sourceCode;
		}
	}
}
