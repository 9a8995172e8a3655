/*
 * A parameterless void delegate, so subscribers receive no data about what changed.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public delegate void ResultsChangedEvent();
    }
