/*
 * Carries the data for two wizard notifications: the name of a chosen company and the title of the
 * chapter the wizard moved to.
 */
using System;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class CompanySelectedEventArgs
    {
        public CompanySelectedEventArgs(string companyName)
        {
            CompanyName = companyName;
        }

        public string CompanyName { get; set; }
    }

    public class ChapterMovedEventArgs : EventArgs
    {
        public ChapterMovedEventArgs(string newChapterTitle)
        {
            NewChapterTitle = newChapterTitle;
        }

        public string NewChapterTitle { get; set; }
    }
}
