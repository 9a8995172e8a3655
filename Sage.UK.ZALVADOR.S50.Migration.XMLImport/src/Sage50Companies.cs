using System;
using System.Globalization;
using System.IO;
using System.Linq;
using ICSharpCode.SharpZipLib.Zip;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// Creates, opens and removes Sage 50cloud companies under the data root: a company is a
    /// COMPANY.NNN folder whose ACCDATA folder holds the data, unpacked from the blank company the
    /// product ships (kept with its layouts and reports in Sage50UkBlankCompany beside this plug-in).
    /// </summary>
    public static class Sage50Companies
    {
        public const string DEFAULTUSER = "MANAGER";
        public const string DEFAULTPASSWORD = "";

        private const string CompanyFolderFormat = "COMPANY.{0:000}";
        private const string DataFolder = "ACCDATA";

        private static string BlankCompanyFolder => Path.Combine(Path.GetDirectoryName(typeof(Sage50Companies).Assembly.Location), "Sage50UkBlankCompany");

        private static string BlankCompanyArchive => Path.Combine(BlankCompanyFolder, "COMPANY.ZIP");

        /// <summary>
        /// The data folder of the first company number not yet used under the data root, for
        /// example ...\COMPANY.002\ACCDATA; nothing is created yet.
        /// </summary>
        public static string CreateNewPath()
        {
            for (var number = 0; ; number++)
            {
                var company = Path.Combine(SageMigration.SageDataRootPath, string.Format(CultureInfo.InvariantCulture, CompanyFolderFormat, number));
                if (!Directory.Exists(company))
                {
                    return Path.Combine(company, DataFolder);
                }
            }
        }

        /// <summary>
        /// Unpacks the blank company into the company folder above the given data folder.
        /// </summary>
        public static void UnpackNewCompany(string dataFolder)
        {
            ZipHelper.ExtractZipContent(BlankCompanyArchive, null, CompanyFolder(dataFolder));
        }

        public static void CopyLayouts(Action<double> progress, string dataFolder)
        {
            CopyFolder("LAYOUTS", progress, dataFolder);
        }

        public static void CopyReports(Action<double> progress, string dataFolder)
        {
            CopyFolder("REPORTS", progress, dataFolder);
        }

        /// <summary>
        /// Logs in to the company through the data objects; every later SDO call works on it.
        /// </summary>
        public static bool ConnectToSageCompany(string dataFolder, string user, string password)
        {
            return SDO.Login(dataFolder, user, password);
        }

        /// <summary>
        /// Deletes the company folder. With onlyIfBlank the company is kept unless its data folder
        /// still holds only the files of the blank company.
        /// </summary>
        public static bool RemoveSageCompany(string companyPath, bool onlyIfBlank)
        {
            var company = CompanyFolder(companyPath);
            if (!Directory.Exists(company) || (onlyIfBlank && !IsBlank(Path.Combine(company, DataFolder))))
            {
                return false;
            }

            Directory.Delete(company, true);
            return true;
        }

        private static string CompanyFolder(string companyPath)
        {
            var path = companyPath.TrimEnd(Path.DirectorySeparatorChar, '\\');
            return string.Equals(Path.GetFileName(path), DataFolder, StringComparison.OrdinalIgnoreCase) ? Path.GetDirectoryName(path) : path;
        }

        private static bool IsBlank(string dataFolder)
        {
            using (var archive = new ZipFile(BlankCompanyArchive))
            {
                var blankFiles = archive.Cast<ZipEntry>().Where(e => e.IsFile && e.Name.StartsWith(DataFolder + "/", StringComparison.OrdinalIgnoreCase)).Select(e => Path.GetFileName(e.Name)).ToList();
                return Directory.GetFiles(dataFolder).Select(Path.GetFileName).All(f => blankFiles.Contains(f, StringComparer.OrdinalIgnoreCase));
            }
        }

        /// <summary>
        /// Copies one folder of the blank company (layouts or reports) into the company, reporting
        /// the share of files copied so far (0 to 1) after each file.
        /// </summary>
        private static void CopyFolder(string name, Action<double> progress, string dataFolder)
        {
            var target = Path.Combine(CompanyFolder(dataFolder), name);
            Directory.CreateDirectory(target);

            var files = Directory.GetFiles(Path.Combine(BlankCompanyFolder, name));
            for (var i = 0; i < files.Length; i++)
            {
                File.Copy(files[i], Path.Combine(target, Path.GetFileName(files[i])), true);
                progress((i + 1) / (double)files.Length);
            }
        }
    }
}
