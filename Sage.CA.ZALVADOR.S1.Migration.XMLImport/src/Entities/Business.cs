/*
 * Business is the root object of the import schema. It holds one list per kind of imported record,
 * from bank accounts and contacts to invoices, quotes, products and tax profiles, plus single
 * business_settings and nominal_opening_balances objects and three contact strings. Each property
 * carries a schema attribute, so the shape and limits of the data live in attribute arguments
 * rather than in code. Of the lists only ledger_accounts passes true to SchemaArrayValue, and of
 * the single objects only business_settings passes true to SchemaValue; every other one passes
 * false.
 */
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
	[SchemaObject]
	public partial class Business : TargetEntityBase, ITargetEntity
	{
		[SchemaArrayValue(false)]
		public IList<BankAccount> bank_accounts { get; set; }

		[SchemaArrayValue(false)]
		public IList<BankDeposit> bank_deposits { get; set; }

		[SchemaArrayValue(false)]
		public IList<BankOpeningBalances> bank_opening_balances { get; set; }

		[SchemaArrayValue(false)]
		public IList<BankReconciliation> bank_reconciliations { get; set; }

		[SchemaArrayValue(false)]
		public IList<BankTransfer> bank_transfers { get; set; }

		[SchemaValue(true)]
		public BusinessSettings business_settings { get; set; }

		[SchemaArrayValue(false)]
		public IList<ContactAllocation> contact_allocations { get; set; }

		[SchemaArrayValue(false)]
		public IList<ContactPayment> contact_payments { get; set; }

		[SchemaArrayValue(false)]
		public IList<ContactRefund> contact_refunds { get; set; }

		[SchemaArrayValue(false)]
		public IList<Contact> contacts { get; set; }

		/// <summary>
		/// Customer and supplier opening balances share the ContactOpeningBalances type, and only
		/// the property name tells them apart.
		/// </summary>
		[SchemaArrayValue(false)]
		public IList<ContactOpeningBalances> customer_opening_balances { get; set; }

		[SchemaArrayValue(false)]
		public IList<Journal> journals { get; set; }

		[SchemaArrayValue(true)]
		public IList<LedgerAccounts> ledger_accounts { get; set; }
		/// <summary>
		/// The pattern is an anchored negative lookahead. A value fails if, after its start, it
		/// contains an entity reference such as &amp;amp;, a '&lt;' or one of its %3C, &amp;lt or
		/// u003c forms, &amp;#, a brace, or eval(. An empty string matches.
		/// </summary>
		[SchemaStringValue(false, 0, 50, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string mobile { get; set; }

		[SchemaValue(false)]
		public NominalOpeningBalances nominal_opening_balances { get; set; }

		[SchemaArrayValue(false)]
		public IList<OtherPayment> other_payments { get; set; }

		[SchemaArrayValue(false)]
		public IList<Product> products { get; set; }

		[SchemaArrayValue(false)]
		public IList<PurchaseCreditNote> purchase_credit_notes { get; set; }

		[SchemaArrayValue(false)]
		public IList<PurchaseInvoice> purchase_invoices { get; set; }

		[SchemaArrayValue(false)]
		public IList<SalesCreditNote> sales_credit_notes { get; set; }

		[SchemaArrayValue(false)]
		public IList<SalesInvoice> sales_invoices { get; set; }

		[SchemaArrayValue(false)]
		public IList<SalesQuote> sales_quotes { get; set; }

		[SchemaArrayValue(false)]
		public IList<Service> services { get; set; }

		[SchemaArrayValue(false)]
		public IList<StockItem> stock_items { get; set; }

		[SchemaArrayValue(false)]
		public IList<ContactOpeningBalances> supplier_opening_balances { get; set; }

		[SchemaArrayValue(false)]
		public IList<TaxProfile> tax_profiles { get; set; }
		/// <summary>
		/// This uses the same filter as mobile plus a \s+\z alternative, so a value made only of
		/// whitespace also fails. The first two arguments change to true and 1.
		/// </summary>
		[SchemaStringValue(true, 1, 50, "\\A(?!(\\s+\\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*)))")]
		public string telephone { get; set; }
		[SchemaStringValue(false, 0, 50, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string website { get; set; }
	}
}
