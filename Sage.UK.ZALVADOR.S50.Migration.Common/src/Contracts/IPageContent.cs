/*
 * Page content contract whose only member is a settable PageName.
 */
using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    public interface IPageContent
        {
        String PageName { get; set; }
        }
    }
