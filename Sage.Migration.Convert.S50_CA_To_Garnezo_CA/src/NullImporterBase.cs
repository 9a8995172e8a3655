/*
 * Implements IImporter2 with no-op members: Import, LogError and Rollback each ignore their
 * arguments and return true.
 */
using System;
using Sage.UK.ZALVADOR.S50.Migration.Common;

public class NullImporterBase : IImporter2
{
    #region IImporter2 Members

    public bool Import(ISourceEntity source)
    {
        return true;
    }

    public bool LogError(object message, string currentRef = "", Exception ex = null)
    {
        return true;
    }

    public bool Rollback()
    {
        return true;
    }

    #endregion
}
