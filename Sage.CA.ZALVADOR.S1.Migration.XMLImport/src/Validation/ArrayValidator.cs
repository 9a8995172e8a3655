/*
 * Checks a list-valued property against its SchemaArrayValueAttribute: whether it is required, and
 * its minimum and maximum item counts. Each failed check is logged as a Schema error in Status and
 * makes the result false. A property without the attribute, or an optional null value, passes.
 */
using System.Collections;
using System.Reflection;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Validation
{
    public class ArrayValidator : ValidatorBase, IValidator
    {

        bool IValidator.Validate(PropertyInfo property, dynamic value, string id, string reference)
        {
            bool ret = true;
            var attribute = property.GetCustomAttribute<SchemaArrayValueAttribute>();
            if (attribute == null)
            {
                // Nothing here that we can work with
                return true;
            }
            // A required null value fails at once, and no count checks are made.
            if (attribute.IsRequired && (value == null))
            {
                // this is an error to have a null value here
                var v = new ValidationMessage(id, property, value??"", ResourceUtil.GetString("ErrorReport_RequiredField"), reference);
                Status.Error(StatusArea.Schema, v.ToString());
                return false;
            }
            if (value == null)
            {
                // the data is null, so no further checks are needed
                return true;
            }
            // From here a non-null value is treated as an IList.
            var args = value as IList;
            // The two bounds are checked separately, e.g. with MinItems 1 and MaxItems 3, an empty
            // list fails here and a list of four fails the next check.
            if (attribute.MinItems > args.Count)
            {
                // Only the too-short message includes the actual count.
                var v = new ValidationMessage(id, property, args.Count, string.Format(ResourceUtil.GetString("ErrorReport_ArrayTooShort"), args.Count), reference);
                Status.Error(StatusArea.Schema, v.ToString());
                ret = false;
            }
            if (attribute.MaxItems < args.Count)
            {
                var v = new ValidationMessage(id, property, args.Count, ResourceUtil.GetString("ErrorReport_ArrayTooLong"), reference);
                Status.Error(StatusArea.Schema, v.ToString());
                ret = false;
            }
            return ret;
        }
    }
}
