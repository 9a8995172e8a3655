/*
 * A code entity holding one code string, equal to another only when that is also a
 * CodeEntityString with the same code.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	public class CodeEntityString : ICodeEntity
	{
		public string EntityCode { get; set; }

		public CodeEntityString(string code)
		{
			this.EntityCode = code;
		}

		public bool Equals(ICodeEntity codeEntity)
		{
			return ((codeEntity as CodeEntityString) == null) ? false 
				: this.EntityCode == (codeEntity as CodeEntityString).EntityCode;
		}
	}
}
