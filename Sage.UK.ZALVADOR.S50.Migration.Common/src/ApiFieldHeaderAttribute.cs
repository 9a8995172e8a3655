/*
 * Attribute for properties that carries a display header and an API field header, both set once
 * through the constructor.
 */
using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    [AttributeUsage(AttributeTargets.Property)]
    public class ApiFieldHeaderAttribute : Attribute
    {
        public string FriendlyHeader { get; private set; }

        public string ApiHeader { get; private set; }

        public ApiFieldHeaderAttribute(string friendlyHeader, string apiHeader)
        {
            FriendlyHeader = friendlyHeader;
            ApiHeader = apiHeader;
        }
    }
}
