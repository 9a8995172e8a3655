/*
 * Holds a chapter's display name and number, both freely settable.
 */
namespace Sage.UK.ZALVADOR.Migration.XAMLUI
{
	public class Chapter
	{
		public string Name { get; set; }
		public int Number { get; set; }
	}
}
