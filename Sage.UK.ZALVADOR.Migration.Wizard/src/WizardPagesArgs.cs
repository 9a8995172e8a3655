/*
 * Event argument classes for the wizard's events. Each holds the strings given to its constructor
 * and exposes them read-only.
 */
using System;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class PageMovedEventArgs : EventArgs
    {
        /// <summary>
        /// Readonly, so the page name is fixed once the args are built.
        /// </summary>
        readonly string page;

        public PageMovedEventArgs(string page)
        {
            this.page = page;
        }

        public string Page
        {
            get { return page; }
        }
    }

    public class ChapterMovedEventArgs : EventArgs
    {
        readonly string chapter;

        public ChapterMovedEventArgs(string chapter)
        {
            this.chapter = chapter;
        }

        public string Chapter
        {
            get { return chapter; }
        }
    }

    public class CompanySelectedEventArgs : EventArgs
    {
        readonly string companyName;

        public CompanySelectedEventArgs(string companyName)
        {
            this.companyName = companyName;
        }

        public string CompanyName
        {
            get { return companyName; }
        }
    }

    public class MigrationPathEventArgs : EventArgs
    {
        public MigrationPathEventArgs(string sourceName, string targetName)
        {
            SourceName = sourceName;
            TargetName = targetName;
        }

        /// <summary>
        /// Private setters: only code inside this class can change these after construction.
        /// </summary>
        public string SourceName { get; private set; }
        public string TargetName { get; private set; }       
    }
}
