namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    /// <summary>
    /// Output item action - perform when the user clicks (or double clicks) on the output item.
    /// </summary>
    public interface ICompletionAction
        {
        /// <summary>
        /// Execute an action
        /// </summary>
        void Run();
        }

    }
