/*
 * Describes one sales rate price of a service as a schema object: Service keeps a list of these in
 * sales_rates, whose array attribute passes the bounds 0 and 10. Each of the three properties
 * carries a schema attribute whose arguments hold its constraint values: 1 and 32 for the two
 * string ids, and 0, Double.MaxValue and 0.01 for price. The price is a nullable decimal, so an
 * unset price stays null rather than 0. The id and service_rate_type_id pass null as their
 * pattern, unlike the free-text fields on Service, which pass a regular expression.
 */
using System;
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    /// <summary>
    /// A sales rate price for a service
    /// </summary>
    [SchemaObject]
    public class ServiceSalesRate : ITargetEntity
    {

        /// <summary>
        /// Sales rate id
        /// </summary>
        /// <schemaRef name="id" />
        [SchemaStringValue(true, 1, 32, null)]
        public string id { get; set; }
        /// <summary>
        /// The sales price of the rate
        /// </summary>
        /// <schemaRef name="price" />
        [SchemaNumberValue(true, 0, Double.MaxValue, 0.01, false)]
        public decimal? price { get; set; }
        /// <summary>
        /// The sales rate type
        /// </summary>
        /// <schemaRef name="service_rate_type_id" />
        [SchemaStringValue(true, 1, 32, null)]
        public string service_rate_type_id { get; set; }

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

        public IEnumerable<object> Fields()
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
    }
}
