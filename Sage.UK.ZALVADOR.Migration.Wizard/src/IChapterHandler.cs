/*
 * Keeps chapter titles keyed by Chapters value and returns them singly or as a list.
 */
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public interface IChapterHandler
    {
        void Add(string title, Chapters num);
        void Clear();
        List<string> GetTitles();
        string GetTitle(Chapters chapterNumber);
    }
}
