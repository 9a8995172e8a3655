/*
 * Marks a property meant to hold an email address; Pattern holds the matching regular expression,
 * and IsRequired is always false.
 */
using System;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes
{
    [AttributeUsage(AttributeTargets.Property)]
    public class SchemaEmailValueAttribute : SchemaValueAttribute
    {
        public string Pattern = @"^(?("")("".+?(?<!\\)""@)|(([0-9a-z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-z])@))(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-z][-\w]*[0-9a-z]*\.)+[a-z0-9][\-a-z0-9]{0,22}[a-z0-9]))$";

        public SchemaEmailValueAttribute() : base(false) { }
    }
}
