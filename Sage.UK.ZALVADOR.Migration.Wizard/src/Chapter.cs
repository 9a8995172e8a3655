/*
 * Pairs a display title with a Chapters value and tests either one against a given title or
 * number.
 */
using System;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class Chapter
    {
        public Chapter()
        {
        }

        public Chapter(string title, Chapters number)
        {
            Title = title;
            ChapterNum = number;
        }

        public string Title { get; set; }

        public Chapters ChapterNum { get; set; }

        /// <summary>
        /// Returns the underlying integer value of the Chapters enum.
        /// </summary>
        public int GetChapterNum()
        {
            return (int)ChapterNum;
        }

        public bool MatchTitle(string title)
        {
            // Both sides are trimmed and compared ignoring case under the current culture, so "
            // Welcome" matches "welcome ".
            return string.Equals(title.Trim(), Title.Trim(), StringComparison.CurrentCultureIgnoreCase);
        }

        public bool MatchNumber(Chapters number)
        {
            return number == ChapterNum;
        }
    }
}
