// Stand-in for part 012's ChapterProgress (WPF) in the Mono run folder only: WPF does not run under
// Mono. It has the members the wizard calls and draws nothing; the panel's own logic is in 012.
using System.Collections.Generic;
using System.Windows;

namespace Sage.UK.ZALVADOR.Migration.XAMLUI
{
	/// <summary>
	/// The wizard's chapter list, without a picture.
	/// </summary>
	public class ChapterProgress : UIElement
	{
		public ChapterProgress()
		{
		}

		public void SetChapters(List<string> chapters)
		{
		}

		public void SelectChapter(string chapterName)
		{
		}
	}
}
