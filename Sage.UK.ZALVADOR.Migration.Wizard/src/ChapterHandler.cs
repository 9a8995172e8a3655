/*
 * Keeps the wizard's list of chapter titles, each tied to one Chapters value. The constructor
 * loads the five standard titles from resources. Add refuses any chapter whose title or number is
 * already present, so both stay unique. GetTitles returns the titles in insertion order.
 */
using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public interface IChapterHandler
    {
        void Add(string title, Chapters num);
        void Clear();
        List<string> GetTitles();
        string GetTitle(Chapters chapterNumber);
    }

    public class ChapterHandler : IChapterHandler
    {
        private readonly List<Chapter> _chapters = new List<Chapter>();

        public ChapterHandler()
        {
            Fill();
        }

        private void Fill()
        {
            Add(ResourceUtil.GetString("ChatperTitle_Welcome"), Chapters.Welcome);
            Add(ResourceUtil.GetString("ChatperTitle_SelectCompany"), Chapters.SelectCompany);
            Add(ResourceUtil.GetString("ChatperTitle_Settings"), Chapters.Settings);
            Add(ResourceUtil.GetString("ChatperTitle_Mappings"), Chapters.Mappings);
            Add(ResourceUtil.GetString("ChatperTitle_Migrate"), Chapters.Migrate);
        }

        public void Add(string title, Chapters num)
        {
            // A clash on either the title or the number drops the new chapter silently; to change
            // the list, call Clear and add every chapter again.
            if (TitleExists(title, num))
                return;

            var c = new Chapter(title, num);
            _chapters.Add(c);
        }

        public void Clear()
        {
            _chapters.Clear();
        }

        private bool TitleExists(string title, Chapters num)
        {
            // Titles go through Chapter.MatchTitle, so titles that differ only in case or
            // surrounding spaces count as duplicates.
            return _chapters.Any(chapter => chapter.MatchTitle(title))
                || _chapters.Any(chapter => chapter.MatchNumber(num));
        }

        public string GetTitle(Chapters chapterNumber)
        {
            // Numbers are unique, so the first match is the only one; a number that was never
            // added gives an empty string.
            foreach (var chapter in _chapters.Where(chapter => chapter.MatchNumber(chapterNumber)))
                return chapter.Title;

            return string.Empty;
        }

        public List<string> GetTitles()
        {
            return _chapters.Select(chapter => chapter.Title).ToList();
        }
    }
}
