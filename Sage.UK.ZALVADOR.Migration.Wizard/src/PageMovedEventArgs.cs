using System;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    /// <summary>
    ///     Takes the old page and the new page that the source needs to move to.
    /// </summary>
    public class PageMovedEventArgs : EventArgs
    {
        /// <summary>
        /// Both values are stored as given, with no check, so either may be null or empty.
        /// </summary>
        public PageMovedEventArgs(string OldPage, string NewPage)
        {
            this.OldPage = OldPage;
            this.NewPage = NewPage;
        }

        /// <summary>
        ///     represents the old page (which we will be moving away from)
        /// </summary>
        public string OldPage { get; set; }

        /// <summary>
        ///     represents the new page (which the source will be moved towards)
        /// </summary>
        public string NewPage { get; set; }
    }
}
