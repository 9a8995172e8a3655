/*
 * Supplies a List of file name strings through one method, FilesToCheck.
 */
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    public interface ICheckFileNotOpen
        {
        List<string> FilesToCheck();
        }

    }
