namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Numbers of the currencies in a new Sage 50 company: 1 is the base currency (Pound
    /// Sterling), 2 the Euro.
    /// </summary>
    public enum Currency : byte
    {
        GBP = 1,
        EUR = 2
    }
}
