using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    /// <summary>
    /// One entry of a page set: the page, the chapter it shows under and the optional branch that
    /// picks the page after it. PageManager.LoadPageSet takes only values of this type.
    /// </summary>
    public class PageInfo
    {
        public Chapters Chapter { get; set; }

        public IWizardPage Page { get; set; }

        public IBranchingStrategy Branch { get; set; }
    }
}
