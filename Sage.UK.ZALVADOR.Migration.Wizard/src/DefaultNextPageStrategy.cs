/*
 * Branching strategy that always moves to the single page name given to its constructor.
 */
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    internal class DefaultNextPageStrategy : NextPageStrategyBase
    {
        /// <summary>
        /// Passes no converter to the base class and stores the target as the only page option,
        /// which NextPage returns.
        /// </summary>
        public DefaultNextPageStrategy(string page) : base(null)
        {
            PageOptions.Add(page);
        }

        public override string NextPage
        {
            get { return PageOptions[0]; }
        }
    }
}
