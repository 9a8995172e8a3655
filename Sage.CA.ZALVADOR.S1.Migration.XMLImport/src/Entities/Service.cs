using System;
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    /// <summary>
    /// Service src/entities/Service.json
    /// </summary>
    [SchemaObject]
    public class Service : ITargetEntity
    {

        /// <summary>
        /// Cost price
        /// </summary>
        /// <schemaRef name="cost_price" />
        [SchemaNumberValue(false, 0, Double.MaxValue, 0.01, false)]
        public decimal? cost_price { get; set; }
        /// <summary>
        /// Service description
        /// </summary>
        /// <schemaRef name="description" />
        [SchemaStringValue(true, 1, 255, @"\A(?!(\s+\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*)))")]
        public string description { get; set; }
        /// <summary>
        /// Service id
        /// </summary>
        /// <schemaRef name="id" />
        [SchemaStringValue(true, 1, 32, null)]
        public string id { get; set; }
        /// <summary>
        /// SKU code
        /// </summary>
        /// <schemaRef name="item_code" />
        [SchemaStringValue(true, 1, 255, @"\A(?!(\s+\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*)))")]
        public string item_code { get; set; }
        /// <summary>
        /// Description for purchases
        /// </summary>
        /// <schemaRef name="notes" />
        [SchemaStringValue(false, 0, 500, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string notes { get; set; }
        /// <summary>
        /// Service description
        /// </summary>
        /// <schemaRef name="purchase_description" />
        [SchemaStringValue(false, 0, 255, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string purchase_description { get; set; }
        /// <summary>
        /// The ledger account to associate with this Service
        /// </summary>
        /// <schemaRef name="purchase_ledger_account_id" />
        [SchemaStringValue(true, 1, 32, null)]
        public string purchase_ledger_account_id { get; set; }
        /// <summary>
        /// The ledger account to associate with this Service
        /// </summary>
        /// <schemaRef name="sales_ledger_account_id" />
        [SchemaStringValue(true, 1, 32, null)]
        public string sales_ledger_account_id { get; set; }
        /// <summary>
        /// Collection of sales rate prices
        /// </summary>
        /// <schemaRef name="sales_rates" />
        [SchemaArrayValue(false, 0, 10)]
        public IList<ServiceSalesRate> sales_rates { get; set; }
        /// <summary>
        /// Contact ID of the the usual supplier for this stock item
        /// </summary>
        /// <schemaRef name="usual_supplier_id" />
        [SchemaStringValue(false, 1, 32, null)]
        public string usual_supplier_id { get; set; }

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
