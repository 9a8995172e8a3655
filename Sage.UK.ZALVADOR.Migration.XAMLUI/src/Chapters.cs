/*
 * Collects chapter names in insertion order, ignoring repeated names.
 */
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.Migration.XAMLUI
{
	public class Chapters
	{
		private readonly List<string> _chapters = new List<string>();

		public void Add(string chapterName)
		{
			if (!_chapters.Contains(chapterName))
			{
				_chapters.Add(chapterName);
			}
		}

		public void Show()
		{
		}
	}
}
