using System.IO;
using System.Linq;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Looks into the global assembly cache of the running framework.
    /// </summary>
    public static class GacUtil
    {
        /// <summary>
        /// True when an assembly named assemblyName (simple name, e.g. "Simply.ConnectionManagerService")
        /// is installed in the global assembly cache. The cache is the "gac" folder beside the
        /// framework's own assemblies, holding &lt;name&gt;/&lt;version&gt;_&lt;culture&gt;_&lt;token&gt;/&lt;name&gt;.dll.
        /// </summary>
        public static bool IsAssemblyInGAC(string assemblyName)
        {
            string frameworkFolder = Path.GetDirectoryName(typeof(object).Assembly.Location);
            string assemblyFolder = Path.Combine(Path.GetDirectoryName(frameworkFolder), "gac", assemblyName);
            return Directory.Exists(assemblyFolder)
                && Directory.GetDirectories(assemblyFolder).Any(version => File.Exists(Path.Combine(version, assemblyName + ".dll")));
        }
    }
}
