/*
 * A single bool query that takes a file name string.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    public interface IFileAlreadyOpen
        {
        bool IsFileOpen(string fileName);
        }

    }
