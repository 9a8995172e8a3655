/*
 * Gives a page branch a single value: the name of the next page to show.
 */
namespace Sage.UK.ZALVADOR.Migration.Wizard.Contracts
{
    public interface IBranchingStrategy
    {
        string NextPage { get; }
    }
}
