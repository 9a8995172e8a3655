/*
 * Loads a bitmap from a manifest resource in the executing assembly, found by a fixed namespace
 * prefix plus the given name, and returns null when no resource has that full name.
 */
#region

using System.Drawing;
using System.IO;
using System.Reflection;

#endregion

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class UserControlHelper
    {
        public static Bitmap GetIcon(string resourceName)
        {
            Assembly myAssembly = Assembly.GetExecutingAssembly();
            string[] resources = myAssembly.GetManifestResourceNames();
            Stream resourceStream = myAssembly.GetManifestResourceStream("Sage.CA.ZALVADOR.S50.Migration.S50.Resources." + resourceName);
            if (resourceStream != null)
            {
                // The stream is left open, since a Bitmap built from a stream needs that stream
                // for the bitmap's lifetime.
                Bitmap bitmap = new Bitmap(resourceStream);
                return bitmap;    
            }
           
            return null;
        }
    }
}
