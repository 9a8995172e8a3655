using System;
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
        /// is installed in the global assembly cache, each cache holding &lt;name&gt;/&lt;version folder&gt;/&lt;name&gt;.dll.
        /// Mono's cache is the "gac" folder beside the framework's own assemblies; .NET Framework's are
        /// %WINDIR%\Microsoft.NET\assembly\GAC_* (4.0 on) and %WINDIR%\assembly\GAC_* (before 4.0).
        /// </summary>
        public static bool IsAssemblyInGAC(string assemblyName)
        {
            string frameworkFolder = Path.GetDirectoryName(typeof(object).Assembly.Location);
            string windowsFolder = Environment.GetFolderPath(Environment.SpecialFolder.Windows);
            var caches = new[] { Path.Combine(Path.GetDirectoryName(frameworkFolder), "gac") }
                .Concat(from root in new[] { Path.Combine(windowsFolder, "Microsoft.NET", "assembly"), Path.Combine(windowsFolder, "assembly") }
                        from gac in new[] { "GAC_MSIL", "GAC_32", "GAC_64" }
                        select Path.Combine(root, gac));
            return caches.Select(cache => Path.Combine(cache, assemblyName)).Any(assemblyFolder => Directory.Exists(assemblyFolder)
                && Directory.GetDirectories(assemblyFolder).Any(version => File.Exists(Path.Combine(version, assemblyName + ".dll"))));
        }
    }
}
