/*
 * Page model for the welcome page, holding the short names of the source and target plugins.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class WelcomeModel : IPageContent
    {
        public string PageName { get; set; }
        public string SourcePluginShortName { get; set; }
        public string TargetPluginShortName { get; set; }
    }
}
