using System.Collections.Generic;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    /// <summary>
    /// One address of a contact, with the contact persons reached there.
    /// </summary>
    [SchemaObject]
    public partial class Address : TargetEntityBase, ITargetEntity
    {
        [SchemaStringValue(false, 0, 255, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string address_line_1 { get; set; }

        [SchemaStringValue(false, 0, 255, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string address_line_2 { get; set; }

        /// <summary>
        /// The address type follows the contact type: SALES for customers, PURCHASING for vendors.
        /// </summary>
        [SchemaEnumValue(false, new string[] { AddressTypeIds.DELIVERY, AddressTypeIds.ACCOUNTS, AddressTypeIds.SALES, AddressTypeIds.PURCHASING })]
        public string address_type_id { get; set; }

        [SchemaStringValue(false, 0, 50, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string city { get; set; }

        [SchemaArrayValue(false)]
        public IList<ContactPerson> contact_persons { get; set; }

        /// <summary>
        /// Two-letter country code, e.g. "CA" or "US".
        /// </summary>
        [SchemaStringValue(false, 0, 2, @"^[A-Z]{2}$")]
        public string country_id { get; set; }

        [SchemaStringValue(true, 1, 32)]
        public string id { get; set; }

        [SchemaValue(false)]
        public bool? is_main_address { get; set; }

        /// <summary>
        /// Required; a blank contact name is replaced by the main-contact placeholder first.
        /// </summary>
        [SchemaStringValue(true, 1, 50, @"\A(?!(\s+\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*)))")]
        public string name { get; set; }

        [SchemaStringValue(false, 0, 20, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string postal_code { get; set; }

        /// <summary>
        /// Province or state code. StringModifier turns other spellings into the code, or into
        /// the default province when nothing matches.
        /// </summary>
        [SchemaStringValue(false, 0, 50, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string region { get; set; }

        public class AddressTypeIds
        {
            public const string DELIVERY = "DELIVERY";
            public const string ACCOUNTS = "ACCOUNTS";
            public const string SALES = "SALES";
            public const string PURCHASING = "PURCHASING";
        }
    }
}
