/*
 * A code entity keyed by code and department; Equals needs the other to be a CodeEntityTwoString
 * with both strings matching ordinally.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	public class CodeEntityTwoString : ICodeEntity
	{
		public string EntityCode { get; set; }
		public string EntityDepartment { get; set; }

		public bool Equals(ICodeEntity codeEntity)
		{
			return ((codeEntity as CodeEntityTwoString) == null) ? false 
				: this.EntityCode == (codeEntity as CodeEntityTwoString).EntityCode
				&& this.EntityDepartment == (codeEntity as CodeEntityTwoString).EntityDepartment;
		}
	}
}
