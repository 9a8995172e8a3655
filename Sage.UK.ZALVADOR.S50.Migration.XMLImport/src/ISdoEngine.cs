/*
 * Declares the data-object engine contract: select a company from a data root, create named
 * objects in a workspace, log, report the last error and release.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport {
    using System.Security.Permissions;
    using System.Windows.Forms;
    using Sage.UK.ZALVADOR.S50.Migration.Common;
    using FenveTec;

    public interface ISdoEngine {

        string LastError { get; }

        FenveTec.Workspaces Workspaces();
        string SelectCompany(string sageDataRootPath);
        bool StartLogging(string path, int level);
        object CreateObject(FenveTec.WorkSpace workspace, string objectName);
        void Release();
    }
}
