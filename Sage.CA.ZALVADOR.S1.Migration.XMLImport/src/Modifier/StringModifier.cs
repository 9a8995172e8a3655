/*
 * Adjusts a string property value before import according to its SchemaStringValueAttribute: fills
 * required empty values with "N/A", maps region names to region ids, trims and cuts values over
 * the maximum length, and replaces braces when the value breaks the pattern. Modify writes any new
 * value back through the ref argument, reports each change through Status, and returns true when
 * it wrote to value.
 */
using System;
using System.Linq;
using System.Text;
using System.Reflection;
using System.Text.RegularExpressions;

using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Modifier
{
    public class StringModifier : IModifier
    {
        public bool Modify(PropertyInfo property, ref Object value, string id, string reference)
        {
            // The property must carry SchemaStringValueAttribute; without it attribute is null and
            // the first access to it throws.
            var attribute = property.GetCustomAttribute<SchemaStringValueAttribute>();

            var oldStringVal = value as String;
            var newStringVal = default(String);
            var valueWasModified = false;

            if (String.IsNullOrEmpty(oldStringVal) == true)
            {
                //If the required field is empty we fill it with default values as "N/A"
                if (attribute.IsRequired == true)
                {
                    value = "N/A";

                    var errorMsg = String.Format(ResourceUtil.GetString("ErrorReport_RequiredFieldNotProvided"), property.ReflectedType.Name, property.Name, value);
                    Status.Info(StatusArea.Input, errorMsg);
                    return true;
                }

                return false;
            }

            if (oldStringVal == null)
            {
                return false;
            }

            newStringVal = oldStringVal;

            // A property named region in any case is mapped through GetProvState; when the id
            // differs from the input the method returns at once, so the length and pattern steps
            // are skipped for that value.
            if (string.Compare(property.Name, "region", true) == 0)
            {
                newStringVal = GetProvState(oldStringVal);

                //Warn of the code change and use the matched or default region id
                if (newStringVal != oldStringVal)
                {
                    Status.WarnOfCodeChange(StatusArea.Input, oldStringVal, newStringVal);
                    value = newStringVal;
                    return true;
                }
            }

            // Trimming happens only for values over the limit: with MaxLength 5, "  abcdefg" trims
            // to "abcdefg" and is cut to "abcde".
            if (newStringVal.Length > attribute.MaxLength)
            {
                //Schema level truncation used
                newStringVal = oldStringVal.Trim();

                if (newStringVal.Length > attribute.MaxLength)
                {
                    newStringVal = newStringVal.Substring(0, attribute.MaxLength);
                }

                if (!newStringVal.Equals(oldStringVal))
                {
                    Status.WarnOfTruncation(StatusArea.Input, property.ReflectedType.Name, String.Empty, property.Name, oldStringVal, attribute.MaxLength);

                    value = newStringVal;
                    valueWasModified = true;
                }
            }

            //Clean the value
            if (attribute.Pattern != null)
            {
                // Braces are replaced by parentheses even when the pattern matches, and the fixed
                // string is not tested against the pattern again; a whitespace-only value trimmed
                // to empty above can become "N/A" here when required and the pattern rejects the
                // empty string.
                if (Regex.IsMatch(newStringVal, attribute.Pattern) == false || newStringVal.Contains("{") || newStringVal.Contains("}"))
                {
                    //Make a pattern matches                        
                    var fixedString = newStringVal.Replace("{", "(").Replace("}", ")");

                    if (String.IsNullOrEmpty(fixedString) && attribute.IsRequired == true)
                    {
                        fixedString = "N/A";
                    }

                    value = fixedString;
                    Status.WarnOfCodeChange(StatusArea.Input, newStringVal, fixedString);

                    valueWasModified = true;
                }
            }

            return valueWasModified;
        }

        //Find the region id, falling back to the default province
        private string GetProvState(string provState)
        {
            // Unlike AddressRegion.GetProvince, this logs nothing and falls back to the import
            // helper's default province.
            AddressRegion thisRegion = AddressRegion.FindByAny(provState, ignoreCase: true);
            if (thisRegion != null)
            {
                return thisRegion.Id;
            }

            return BelviVanImportHelper.DefaultProvince;

        }
    }
}
