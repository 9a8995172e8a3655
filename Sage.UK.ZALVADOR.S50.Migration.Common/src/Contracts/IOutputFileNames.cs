/*
 * Supplies two lists of file names: files to check and files to delete before importing.
 */
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    public interface IOutputFileNames
        {
        List<string> FilesToCheck();
        List<string> FilesToDeleteBeforeImporting();
        }

    }
