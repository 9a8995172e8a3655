/*
 * A display name attribute whose text goes through ResourceUtil.ReplaceString once, when the
 * attribute is constructed, before the base class stores it.
 */
using System.ComponentModel;

using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;



namespace Sage.UK.ZALVADOR.S50.Migration.Common.LocalizedObjects
{
    public class LocalizedDisplayNameAttribute : DisplayNameAttribute
    {
        public LocalizedDisplayNameAttribute(string displayName)
            : base(ResourceUtil.ReplaceString(displayName))
        {
        }
    }
}
