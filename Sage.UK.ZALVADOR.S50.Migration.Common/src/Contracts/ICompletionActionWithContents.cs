namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    /// <summary>
    /// Output item action - perform when the user clicks (or double clicks) on the output item.
    /// </summary>
    public interface ICompletionActionWithContents : ICompletionAction
        {
        /// <summary>
        /// Pass the page contents in so that an action method (such as RunConfiguration) can be given access to values in the conversion plugin
        /// </summary>
        /// <param name="contentsHandler">Reference to current conversion plugin contents</param>
        void PassInContents(IPageContentHandler contentsHandler);
        }
    }
