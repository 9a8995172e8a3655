/*
 * Holds a company's name, path and migrated flag, set once through the constructor; each property
 * carries a localized display-name key for presentation.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	using LocalizedObjects;

	public class CompanyInfo
	{
		public CompanyInfo(string path, string name, bool isMigrated)
		{
			Path = path;
			Name = name;
			IsMigrated = isMigrated;
		}

		[LocalizedDisplayName("#DisplayName_Name#")]
		public string Name { get; private set; }

		[LocalizedDisplayName("#DisplayName_Location#")]
		public string Path { get; private set; }

		[LocalizedDisplayName("#DisplayName_Migrated#")]
		public bool IsMigrated { get; private set; }
	}
}
