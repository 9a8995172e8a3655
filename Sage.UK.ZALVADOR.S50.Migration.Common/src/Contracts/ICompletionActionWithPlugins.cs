namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    /// <summary>
    /// Output item action which passes in a reference to the source and target plugin instances so that they may be queried/updated during the action
    /// </summary>
    public interface ICompletionActionWithPlugins : ICompletionAction
        {
        /// <summary>
        /// Pass the page contents in so that an action method (such as RunConfiguration) can be given access to values in the conversion plugin
        /// </summary>
        /// <param name="sourcePlugin">The source plugin</param>
        /// <param name="targetPlugin">The target plugin</param>
        void PassInPlugins(ISourcePlugin sourcePlugin, ITargetPlugin targetPlugin);
        }
    }
