using System;
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    /// <summary>
    /// StockItem src/entities/StockItem.json
    /// </summary>
    [SchemaObject]
    public class StockItem : ITargetEntity
    {
        /// <summary>
        /// Unit of measurement
        /// </summary>
        /// <schemaRef name="measurement_unit" />
        public class MeasurementUnit
        {

            /// <summary>
            /// These strings must stay identical to the list in the SchemaEnumValue attribute on
            /// measurement_unit below. A value added or renamed here but not there is rejected by
            /// validation, and the reverse also holds. measurement_unit is not required, so leaving
            /// it null is allowed. Any string other than these three is not.
            /// </summary>
            public const string g = "g";
            public const string kg = "kg";
            public const string tonne = "tonne";
        }



        /// <summary>
        /// Contact barcode
        /// </summary>
        /// <schemaRef name="barcode" />
        [SchemaStringValue(false, 0, 255, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string barcode { get; set; }
        /// <summary>
        /// Cost price
        /// </summary>
        /// <schemaRef name="cost_price" />
        [SchemaNumberValue(true, 0, Double.MaxValue, 0.01, false)]
        public decimal? cost_price { get; set; }
        /// <summary>
        /// Stock item description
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
        [SchemaStringValue(true, 1, 25, @"\A(?!(\s+\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*)))")]
        public string item_code { get; set; }
        /// <summary>
        /// Stock location
        /// </summary>
        /// <schemaRef name="location" />
        [SchemaStringValue(false, 0, 255, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string location { get; set; }
        /// <summary>
        /// Unit of measurement
        /// </summary>
        /// <schemaRef name="measurement_unit" />
        [SchemaEnumValue(false, new string[] { @"g", @"kg", @"tonne", })]
        public string measurement_unit { get; set; }
        /// <summary>
        /// Description for purchases
        /// </summary>
        /// <schemaRef name="notes" />
        [SchemaStringValue(false, 0, 500, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string notes { get; set; }
        /// <summary>
        /// Stock item description
        /// </summary>
        /// <schemaRef name="purchase_description" />
        [SchemaStringValue(false, 0, 255, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string purchase_description { get; set; }
        /// <summary>
        /// The ledger account to associate with this stock item
        /// </summary>
        /// <schemaRef name="purchase_ledger_account_id" />
        [SchemaStringValue(true, 1, 32, null)]
        public string purchase_ledger_account_id { get; set; }
        /// <summary>
        /// Reorder level
        /// </summary>
        /// <schemaRef name="reorder_level" />
        [SchemaNumberValue(false, 0, Double.MaxValue, 0.01, false)]
        public decimal? reorder_level { get; set; }
        /// <summary>
        /// Reorder quantity
        /// </summary>
        /// <schemaRef name="reorder_quantity" />
        [SchemaNumberValue(false, 0, Double.MaxValue, 0.01, false)]
        public decimal? reorder_quantity { get; set; }
        /// <summary>
        /// The ledger account to associate with this stock item
        /// </summary>
        /// <schemaRef name="sales_ledger_account_id" />
        [SchemaStringValue(true, 1, 32, null)]
        public string sales_ledger_account_id { get; set; }
        /// <summary>
        /// Collection of sales prices
        /// </summary>
        /// <schemaRef name="sales_prices" />
        [SchemaArrayValue(false, 0, 10)]
        public IList<ProductSalesPrice> sales_prices { get; set; }
        /// <summary>
        /// Supplier part number
        /// </summary>
        /// <schemaRef name="supplier_part_number" />
        [SchemaStringValue(false, 0, 255, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string supplier_part_number { get; set; }
        /// <summary>
        /// Contact ID of the the usual supplier for this stock item
        /// </summary>
        /// <schemaRef name="usual_supplier_id" />
        [SchemaStringValue(false, 1, 32, null)]
        public string usual_supplier_id { get; set; }
        /// <summary>
        /// Weight of the item
        /// </summary>
        /// <schemaRef name="weight" />
        [SchemaNumberValue(false, 0, Double.MaxValue, 0.01, false)]
        public decimal? weight { get; set; }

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
