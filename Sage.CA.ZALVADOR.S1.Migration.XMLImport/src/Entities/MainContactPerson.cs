using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    /// <summary>
    /// Main contact person details.
    /// </summary>
    [SchemaObject]
    public class MainContactPerson : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// These three strings are the only values allowed in contact_person_type_ids. That
        /// property is a list, so one person may hold several roles, for example both ACCOUNTS and
        /// SALES. Each value's text matches its name. A new role must also be added to the
        /// enumValues list on contact_person_type_ids, or it will be rejected. The property is
        /// optional, so a contact person with no list of roles is still accepted.
        /// </summary>
        public class ContactPersonTypeIds {
        /// <summary>
        /// Accounts contact person type.
        /// </summary>
            public const string ACCOUNTS = "ACCOUNTS";

            /// <summary>
            /// Sales contact person type.
            /// </summary>
            public const string SALES = "SALES";

            /// <summary>
            /// Purchasing contact person type.
            /// </summary>
            public const string PURCHASING = "PURCHASING";
        }
        /// <summary>
        /// The roles to be associated with the contact person. Can be one or more of Accounts, Sales, and Purchasing.
        /// </summary>
        [SchemaEnumValue(isMandatory: false, enumValues : new[] { ContactPersonTypeIds.ACCOUNTS, ContactPersonTypeIds.SALES, ContactPersonTypeIds.PURCHASING })]
        public IList<string> contact_person_type_ids { get; set; }

        /// <summary>
        /// The contact person's email.
        /// </summary>
        [SchemaStringValue(minLength : 0, maxLength : 100, regex : "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))", isMandatory: false )]
        [SchemaEmailValue]
        public string email { get; set; }

        /// <summary>
        /// The contact person's fax number.
        /// </summary>
        [SchemaStringValue(minLength : 0, maxLength : 50, regex : "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))", isMandatory: false )]
        public string fax { get; set; }

        /// <summary>
        /// The contact person's job title.
        /// </summary>
        [SchemaStringValue(minLength : 0, maxLength : 50 , regex : "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))", isMandatory: false)]
        public string job_title { get; set; }

        /// <summary>
        /// The contact person's mobile phone number.
        /// </summary>
        [SchemaStringValue(minLength : 0, maxLength : 50 , regex : "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))", isMandatory: false)]
        public string mobile { get; set; }

        /// <summary>
        /// The contact person's name.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 50, regex : "\\A(?!(\\s+\\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*)))" )]
        public string name { get; set; }

        /// <summary>
        /// The contact person's telephone number.
        /// </summary>
        [SchemaStringValue(minLength : 0, maxLength : 50, regex : "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))", isMandatory: false )]
        public string telephone { get; set; }
    }
}
