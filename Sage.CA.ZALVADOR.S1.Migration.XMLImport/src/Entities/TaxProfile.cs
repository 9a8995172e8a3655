/*
 * Describes a Canadian tax profile as a schema object whose five properties each carry a schema
 * attribute holding their constraint values. The two nested classes hold only string constants,
 * each equal to an entry in the allowed-value array of the matching SchemaEnumValue attribute, so
 * code can set tax_return_frequency_id or tax_type without spelling the codes by hand. Every
 * property is nullable or a reference type, so a value left unset stays null; collect_tax is a
 * bool? rather than defaulting to false. tax_number and tax_number_suffix pass null as their
 * pattern and 0 and 255 as bounds, so an empty string lies within those bounds.
 */
using System;
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    /// <summary>
    /// A Canada tax profile
    /// </summary>
    [SchemaObject]
    public class TaxProfile : ITargetEntity
    {
        /// <summary>
        /// Taxs_return_frequency_id
        /// </summary>
        /// <schemaRef name="tax_return_frequency_id" />
        public class TaxReturnFrequencyId
        {

            /// <summary>
            /// Each value here also appears, in the same order, in the SchemaEnumValue array on
            /// tax_return_frequency_id. Adding or renaming one here without the same change there
            /// leaves a constant whose value is not in that list.
            /// </summary>
            public const string FOUR_MONTHLY = @"FOUR_MONTHLY";
            public const string BI_ANNUALLY = @"BI_ANNUALLY";
            public const string ANNUALLY = @"ANNUALLY";
            public const string QUARTERLY = @"QUARTERLY";
            public const string MONTHLY = @"MONTHLY";
            public const string BI_MONTHLY = @"BI_MONTHLY";
        }
        /// <summary>
        /// Taxs_type
        /// </summary>
        /// <schemaRef name="tax_type" />
        public class TaxType
        {

            /// <summary>
            /// These five codes likewise match the SchemaEnumValue array on tax_type in value and
            /// order, so a change to one list needs the same change to the other. That attribute
            /// passes true as its first argument, whereas the frequency attribute passes false.
            /// </summary>
            public const string CA_GST_HST = @"CA_GST_HST";
            public const string CA_PST_BC = @"CA_PST_BC";
            public const string CA_PST_MB = @"CA_PST_MB";
            public const string CA_QST = @"CA_QST";
            public const string CA_PST_SK = @"CA_PST_SK";
        }



        /// <summary>
        /// Collect Tax
        /// </summary>
        /// <schemaRef name="collect_tax" />
        [SchemaValue(false)]
        public bool? collect_tax { get; set; }
        /// <summary>
        /// VAT number (Consumption Tax Number)
        /// </summary>
        /// <schemaRef name="tax_number" />
        [SchemaStringValue(true, 0, 255, null)]
        public string tax_number { get; set; }
        /// <summary>
        /// VAT number suffix
        /// </summary>
        /// <schemaRef name="tax_number_suffix" />
        [SchemaStringValue(false, 0, 255, null)]
        public string tax_number_suffix { get; set; }
        /// <summary>
        /// Tax_return_frequency_id
        /// </summary>
        /// <schemaRef name="tax_return_frequency_id" />
        [SchemaEnumValue(false, new string[] { @"FOUR_MONTHLY", @"BI_ANNUALLY", @"ANNUALLY", @"QUARTERLY", @"MONTHLY", @"BI_MONTHLY", })]
        public string tax_return_frequency_id { get; set; }
        /// <summary>
        /// revenue category.
        /// </summary>
        /// <schemaRef name="tax_type" />
        [SchemaEnumValue(true, new string[] { @"CA_GST_HST", @"CA_PST_BC", @"CA_PST_MB", @"CA_QST", @"CA_PST_SK", })]
        public string tax_type { get; set; }

        public IEnumerable<string> ApiFieldHeaders()
        {
            throw new NotImplementedException();
        }

        public ITargetEntity Clone()
        {
            throw new NotImplementedException();
        }

        public string DisplayName()
        {
            throw new NotImplementedException();
        }

        public int DisplayOrderNumber()
        {
            throw new NotImplementedException();
        }

        public string EntityId()
        {
            throw new NotImplementedException();
        }

        public string EntityName()
        {
            throw new NotImplementedException();
        }

        public IEnumerable<string> FieldValues()
        {
            throw new NotImplementedException();
        }

        public IEnumerable<string> FriendlyFieldHeaders()
        {
            throw new NotImplementedException();
        }

        public object GetDataValidations()
        {
            throw new NotImplementedException();
        }

        public string ReportingName()
        {
            throw new NotImplementedException();
        }

        public IEnumerable<object> Fields()
        {
            throw new NotImplementedException();
        }
    }
}
