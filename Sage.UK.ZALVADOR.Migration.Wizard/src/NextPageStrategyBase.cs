/*
 * Base branching strategy holding the conversion plugin and a list of candidate page names for
 * subclasses to choose from.
 */
using System.Collections.Generic;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class NextPageStrategyBase : IBranchingStrategy
    {
        protected IConversionPlugin Converter { get; set; }
        protected List<string> PageOptions = new List<string>();
        public NextPageStrategyBase(IConversionPlugin converter)
        {
            Converter = converter;
        }
        /// <summary>
        /// The setter is private, so subclasses give their answer by overriding this property, as
        /// DefaultNextPageStrategy does.
        /// </summary>
        public virtual string NextPage { get; private set; }


    }
}
