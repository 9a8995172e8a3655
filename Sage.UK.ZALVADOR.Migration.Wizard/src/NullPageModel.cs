using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    /// <summary>
    /// Placeholder page content with an always-empty name; any name assigned to it is discarded.
    /// </summary>
    public class NullPageModel : IPageContent
    {
        public string PageName
        {
            get { return string.Empty; }
            set { }
        }
    }
}
