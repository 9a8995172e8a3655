namespace Sage.CA.ZALVADOR.S50.Migration.S50.UserControls
{
    /// <summary>
    /// This is fired when the hit counts has changed
    /// </summary>
    public delegate void ResultsChangedEvent();
}
