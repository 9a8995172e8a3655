/*
 * Represents one stock record as an object whose public properties can be filled from a "Product"
 * XML element using System.Xml.Serialization attributes. The constructor gets a StockRecord from
 * the base class and calls AddNew on it. After that, most property setters write values into the
 * record by field name through SetField, and getters unbox them from GetField. Id,
 * CountryOfOrigin, Memo and ExpRef are plain properties held on the object itself. The
 * SupplierPartNumber setter moves over-long values into Memo and stores a short placeholder in the
 * field. The static OpenResources and ReleaseResources calls bracket use of the stock file
 * resources, and AddNew, Edit, Move and Update forward to the wrapped StockRecord.
 */
using System;
using System.Xml.Serialization;
using FenveTec;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
 {
   /// <summary>
   /// The serializer matches the XML root element named "Product" to this class. Public read/write
   /// properties without attributes map to child elements named after the property, Id maps to an
   /// attribute, and ExpRef is excluded. The indexed Get/Set methods are methods, not properties,
   /// so they never appear in the XML.
   /// </summary>
   [XmlRoot("Product")]
   public class S50ProductData : S50RecordBase
     {
       #region Private Data Members

       /// <summary>
       /// The StockRecord this object wraps. It is readonly, so the constructor assigns it exactly
       /// once, and AddNew, Update, Move and Edit all act on this same instance for the object's
       /// whole life.
       /// </summary>
       private readonly StockRecord _object;

       /// <summary>
       /// Set by Dispose. No other shown member reads it.
       /// </summary>
       private bool _disposed;
       #endregion Private Data Members

       #region Dispose

       /// <summary>
       /// Sets the flag and then hands off to the base class with the same disposing argument.
       /// Callers that need base cleanup must go through this override.
       /// </summary>
       protected override void Dispose(bool disposing)
       {
         if (!_disposed) { }
         _disposed = true;

         // This line sits outside the _disposed check, so base.Dispose runs on every call,
         // including repeated ones, with whatever disposing value was passed.
         base.Dispose(disposing);
       }

       #endregion Dispose

       #region Xml deserialisation

       /// <summary>
       /// Static entry point for building a product from XML. It creates an XMLBase and asks it for
       /// a typed S50ProductData. The reader is passed on by reference, so any reassignment the
       /// helper makes to the reader variable is also seen by the caller.
       /// </summary>
       public static S50ProductData FromXml(ref System.Xml.XmlReader reader)
       {
         XMLBase xmlObj = new XMLBase();
         return xmlObj.FromXml<S50ProductData>(ref reader);
       }

       #endregion

       #region Constructor

       /// <summary>
       /// The serializer builds instances through this public parameterless constructor. Every
       /// deserialized product therefore has its StockRecord created and AddNew called before any
       /// XML value reaches a property setter.
       /// </summary>
       public S50ProductData()
       {
         // The base returns a general record object for the name "StockRecord". The explicit cast
         // throws InvalidCastException if the returned object is not a StockRecord.
         _object = (StockRecord)CreateRecordBaseObject("StockRecord");
         // The bool result is discarded here, so a failed AddNew does not stop construction.
         // Callers can only detect it later, for example through the result of Update.
         AddNew();
       }

       #endregion Constructor
       #region Resource Manager

       /// <summary>
       /// Shared by every instance, because it is static. OpenResources fills it through the out
       /// parameter and ReleaseResources hands it back. Before the first OpenResources it is null,
       /// and a second OpenResources overwrites it.
       /// </summary>
       private static SDOFileResourceManager _rm;
       /// <summary>
       /// A new array is built on every read, so a caller that changes the returned array does not
       /// change what later calls see. It names the two resources, "StockData" and "StockIndex",
       /// that OpenResources asks the base to open.
       /// </summary>
       public static string[] FileResources
       {
         get
         {
           return new[]
           {
             "StockData", "StockIndex",
           };
         }
       }
       /// <summary>
       /// Call this before creating or saving product records. It passes FileResources to the base
       /// overload, which assigns the resulting manager into the static _rm. The base result is
       /// returned unchanged.
       /// </summary>
       public static bool OpenResources()
       {
         // Because _rm is a static field passed as out, all instances share the manager this call
         // produces.
         return OpenResources(out _rm, FileResources);
       }
       /// <summary>
       /// Pair this with an earlier OpenResources. It passes the stored static manager to the base
       /// release routine and returns that routine's bool. If OpenResources was never called, it
       /// passes null.
       /// </summary>
       public static bool ReleaseResources()
       {
         return ReleaseResources(_rm);
       }

       #endregion
       #region Functions

       /// <summary>
       /// Forwards to the wrapped StockRecord and returns its result as is. The constructor has
       /// already called this once, so a second call starts another AddNew on the same record
       /// object.
       /// </summary>
       public bool AddNew()
       {
         return _object.AddNew();
       }

       /// <summary>
       /// Forwards the commit to the wrapped StockRecord and returns its result unchanged. Values
       /// set through SetField are pushed by whatever the record does here. This class adds no
       /// validation of its own before the call.
       /// </summary>
       public bool Update()
       {
         return _object.Update();
       }
       /// <summary>
       /// Passes the row count straight to the wrapped record's Move and returns its bool. This
       /// class does not check the sign or range of lRows.
       /// </summary>
       public bool Move(int lRows)
       {
         return _object.Move(lRows);
       }
       /// <summary>
       /// Forwards to the wrapped record's Edit and returns its bool result without adding any
       /// checks.
       /// </summary>
       public bool Edit()
       {
         return _object.Edit();
       }

       #endregion Functions
       #region Properties
       /// <summary>
       /// An auto-property that lives only on this object. Because it never calls SetField, a value
       /// read from XML stays here unless other code copies it into the record.
       /// </summary>
       public string CountryOfOrigin { get; set; }

       /// <summary>
       /// Serialized as an attribute of the Product element rather than as a child element. It is
       /// held on the object and never written to a record field here.
       /// </summary>
       [XmlAttribute]
       public int Id { get; set; }
       /// <summary>
       /// Excluded from XML reading and writing, so only code can set it. It stays null until
       /// something assigns it.
       /// </summary>
       [XmlIgnore]
       public string ExpRef { get; set; }
       /// <summary>
       /// Held on the object, not in a record field. The SupplierPartNumber setter reads and
       /// rewrites it. If the XML carries Memo after SupplierPartNumber, this setter replaces the
       /// text that setter prepended.
       /// </summary>
       public string Memo { get; set; }
       #endregion Properties

       #region Generated Dynamic Properties

       /// <summary>
       /// Pattern for every property in this region: the getter fetches a boxed value by field name
       /// and unboxes it with an explicit cast, and the setter boxes the value and passes it to
       /// SetField. Unboxing needs the exact boxed type, so a boxed Int32 here would throw
       /// InvalidCastException, and a null would throw NullReferenceException.
       /// </summary>
       public Int16 AssemblyLevel
       {
         get { return (System.Int16)GetField("ASSEMBLY_LEVEL"); }
         set { SetField("ASSEMBLY_LEVEL", value); }
       }

       /// <summary>
       /// Double getters in this region unbox directly to double, so GetField must hand back a
       /// boxed Double. A boxed Single or Decimal under this name would make the getter throw.
       /// </summary>
       public Double AverageCostPrice
       {
         get { return (System.Double)GetField("AVERAGE_COST_PRICE"); }
         set { SetField("AVERAGE_COST_PRICE", value); }
       }

       /// <summary>
       /// First of a recurring set of eight series (BudgetQtySold, BudgetSales, Cost, PriorYrCost,
       /// PriorYrQtySold, PriorYrSales, QtySold, Sales). Each series has a Bf value, a Future value
       /// and Mth1 to Mth12, all mapped one to one onto record fields.
       /// </summary>
       public Double BudgetQtySoldBf
       {
         get { return (System.Double)GetField("BUDGET_QTY_SOLD_BF"); }
         set { SetField("BUDGET_QTY_SOLD_BF", value); }
       }

       /// <summary>
       /// The Future member of the BudgetQtySold series. Unlike the monthly members, it has no
       /// indexed accessor.
       /// </summary>
       public Double BudgetQtySoldFuture
       {
         get { return (System.Double)GetField("BUDGET_QTY_SOLD_FUTURE"); }
         set { SetField("BUDGET_QTY_SOLD_FUTURE", value); }
       }
       /// <summary>
       /// Builds a property name from the index and reads it through GetProperty. For example,
       /// index 3 gives "BudgetQtySoldMth3", which is the property mapped to field
       /// BUDGET_QTY_SOLD_MTH3. Only 1 to 12 match a property in this class. The double cast
       /// requires the returned object to be a boxed Double.
       /// </summary>
       public Double GetBudgetQtySoldMth(int index)
       {
         return (double)GetProperty(this, "BudgetQtySoldMth" + index);
       }

       /// <summary>
       /// Counterpart to GetBudgetQtySoldMth: index 7 sets "BudgetQtySoldMth7" and so ends up in
       /// field BUDGET_QTY_SOLD_MTH7. No range check happens here, so an index outside 1 to 12
       /// names no property of this class.
       /// </summary>
       public void SetBudgetQtySoldMth(int index, double value)
       {
         SetProperty(this, "BudgetQtySoldMth" + index, value);
       }

       /// <summary>
       /// Month properties are declared as 1, 10, 11, 12 and then 2 to 9. Each name still maps to
       /// the field with the same number, so the indexed accessors reach them by name regardless of
       /// order.
       /// </summary>
       public Double BudgetQtySoldMth1
       {
         get { return (System.Double)GetField("BUDGET_QTY_SOLD_MTH1"); }
         set { SetField("BUDGET_QTY_SOLD_MTH1", value); }
       }

       public Double BudgetQtySoldMth10
       {
         get { return (System.Double)GetField("BUDGET_QTY_SOLD_MTH10"); }
         set { SetField("BUDGET_QTY_SOLD_MTH10", value); }
       }

       public Double BudgetQtySoldMth11
       {
         get { return (System.Double)GetField("BUDGET_QTY_SOLD_MTH11"); }
         set { SetField("BUDGET_QTY_SOLD_MTH11", value); }
       }

       /// <summary>
       /// The twelfth and last month of the BudgetQtySold series, reached by index 12 in the
       /// indexed accessors.
       /// </summary>
       public Double BudgetQtySoldMth12
       {
         get { return (System.Double)GetField("BUDGET_QTY_SOLD_MTH12"); }
         set { SetField("BUDGET_QTY_SOLD_MTH12", value); }
       }

       public Double BudgetQtySoldMth2
       {
         get { return (System.Double)GetField("BUDGET_QTY_SOLD_MTH2"); }
         set { SetField("BUDGET_QTY_SOLD_MTH2", value); }
       }

       public Double BudgetQtySoldMth3
       {
         get { return (System.Double)GetField("BUDGET_QTY_SOLD_MTH3"); }
         set { SetField("BUDGET_QTY_SOLD_MTH3", value); }
       }

       public Double BudgetQtySoldMth4
       {
         get { return (System.Double)GetField("BUDGET_QTY_SOLD_MTH4"); }
         set { SetField("BUDGET_QTY_SOLD_MTH4", value); }
       }

       public Double BudgetQtySoldMth5
       {
         get { return (System.Double)GetField("BUDGET_QTY_SOLD_MTH5"); }
         set { SetField("BUDGET_QTY_SOLD_MTH5", value); }
       }

       public Double BudgetQtySoldMth6
       {
         get { return (System.Double)GetField("BUDGET_QTY_SOLD_MTH6"); }
         set { SetField("BUDGET_QTY_SOLD_MTH6", value); }
       }

       public Double BudgetQtySoldMth7
       {
         get { return (System.Double)GetField("BUDGET_QTY_SOLD_MTH7"); }
         set { SetField("BUDGET_QTY_SOLD_MTH7", value); }
       }

       public Double BudgetQtySoldMth8
       {
         get { return (System.Double)GetField("BUDGET_QTY_SOLD_MTH8"); }
         set { SetField("BUDGET_QTY_SOLD_MTH8", value); }
       }

       public Double BudgetQtySoldMth9
       {
         get { return (System.Double)GetField("BUDGET_QTY_SOLD_MTH9"); }
         set { SetField("BUDGET_QTY_SOLD_MTH9", value); }
       }

       /// <summary>
       /// The BudgetSales series follows the same Bf, Future and Mth1 to Mth12 layout as
       /// BudgetQtySold. Its field names use the prefix "BUDGET_SALES_".
       /// </summary>
       public Double BudgetSalesBf
       {
         get { return (System.Double)GetField("BUDGET_SALES_BF"); }
         set { SetField("BUDGET_SALES_BF", value); }
       }

       /// <summary>
       /// The Future member of the BudgetSales series. The indexed accessors below do not reach it.
       /// </summary>
       public Double BudgetSalesFuture
       {
         get { return (System.Double)GetField("BUDGET_SALES_FUTURE"); }
         set { SetField("BUDGET_SALES_FUTURE", value); }
       }
       /// <summary>
       /// The name is formed by plain concatenation, "BudgetSalesMth" + index. Index 12 reaches
       /// BudgetSalesMth12 and field BUDGET_SALES_MTH12. Index 0 or a negative index produces a
       /// name such as "BudgetSalesMth-1", which no property here carries.
       /// </summary>
       public Double GetBudgetSalesMth(int index)
       {
         return (double)GetProperty(this, "BudgetSalesMth" + index);
       }

       /// <summary>
       /// Lets a caller loop over months, for example for m from 1 to 12, without naming each
       /// property. The value takes the same path as a direct assignment to the matching
       /// BudgetSalesMth property.
       /// </summary>
       public void SetBudgetSalesMth(int index, double value)
       {
         SetProperty(this, "BudgetSalesMth" + index, value);
       }

       /// <summary>
       /// Reached directly or through the indexed accessors with index 1.
       /// </summary>
       public Double BudgetSalesMth1
       {
         get { return (System.Double)GetField("BUDGET_SALES_MTH1"); }
         set { SetField("BUDGET_SALES_MTH1", value); }
       }

       public Double BudgetSalesMth10
       {
         get { return (System.Double)GetField("BUDGET_SALES_MTH10"); }
         set { SetField("BUDGET_SALES_MTH10", value); }
       }

       public Double BudgetSalesMth11
       {
         get { return (System.Double)GetField("BUDGET_SALES_MTH11"); }
         set { SetField("BUDGET_SALES_MTH11", value); }
       }

       public Double BudgetSalesMth12
       {
         get { return (System.Double)GetField("BUDGET_SALES_MTH12"); }
         set { SetField("BUDGET_SALES_MTH12", value); }
       }

       public Double BudgetSalesMth2
       {
         get { return (System.Double)GetField("BUDGET_SALES_MTH2"); }
         set { SetField("BUDGET_SALES_MTH2", value); }
       }

       public Double BudgetSalesMth3
       {
         get { return (System.Double)GetField("BUDGET_SALES_MTH3"); }
         set { SetField("BUDGET_SALES_MTH3", value); }
       }

       public Double BudgetSalesMth4
       {
         get { return (System.Double)GetField("BUDGET_SALES_MTH4"); }
         set { SetField("BUDGET_SALES_MTH4", value); }
       }

       public Double BudgetSalesMth5
       {
         get { return (System.Double)GetField("BUDGET_SALES_MTH5"); }
         set { SetField("BUDGET_SALES_MTH5", value); }
       }

       public Double BudgetSalesMth6
       {
         get { return (System.Double)GetField("BUDGET_SALES_MTH6"); }
         set { SetField("BUDGET_SALES_MTH6", value); }
       }

       public Double BudgetSalesMth7
       {
         get { return (System.Double)GetField("BUDGET_SALES_MTH7"); }
         set { SetField("BUDGET_SALES_MTH7", value); }
       }

       public Double BudgetSalesMth8
       {
         get { return (System.Double)GetField("BUDGET_SALES_MTH8"); }
         set { SetField("BUDGET_SALES_MTH8", value); }
       }

       public Double BudgetSalesMth9
       {
         get { return (System.Double)GetField("BUDGET_SALES_MTH9"); }
         set { SetField("BUDGET_SALES_MTH9", value); }
       }

       /// <summary>
       /// A string field. String getters use a reference cast, so a null returned from GetField
       /// comes back as null instead of throwing.
       /// </summary>
       public String CommodityCode
       {
         get { return (System.String)GetField("COMMODITY_CODE"); }
         set { SetField("COMMODITY_CODE", value); }
       }
       /// <summary>
       /// Component slots run from 1 to 50. Index 5 gives "ComponentCode5", whose property writes
       /// field COMPONENT_CODE_5. The string cast returns null if the property value is null.
       /// </summary>
       public String GetComponentCode(int index)
       {
         return (string)GetProperty(this, "ComponentCode" + index);
       }

       /// <summary>
       /// Writes a component code by slot number through the matching ComponentCodeN property, so
       /// it follows the same field mapping as a direct assignment.
       /// </summary>
       public void SetComponentCode(int index, string value)
       {
         SetProperty(this, "ComponentCode" + index, value);
       }

       /// <summary>
       /// First of 50 component code slots. Each ComponentCodeN is paired by number with
       /// ComponentQtyN further down.
       /// </summary>
       public String ComponentCode1
       {
         get { return (System.String)GetField("COMPONENT_CODE_1"); }
         set { SetField("COMPONENT_CODE_1", value); }
       }

       public String ComponentCode2
       {
         get { return (System.String)GetField("COMPONENT_CODE_2"); }
         set { SetField("COMPONENT_CODE_2", value); }
       }

       public String ComponentCode3
       {
         get { return (System.String)GetField("COMPONENT_CODE_3"); }
         set { SetField("COMPONENT_CODE_3", value); }
       }

       public String ComponentCode4
       {
         get { return (System.String)GetField("COMPONENT_CODE_4"); }
         set { SetField("COMPONENT_CODE_4", value); }
       }

       public String ComponentCode5
       {
         get { return (System.String)GetField("COMPONENT_CODE_5"); }
         set { SetField("COMPONENT_CODE_5", value); }
       }

       public String ComponentCode6
       {
         get { return (System.String)GetField("COMPONENT_CODE_6"); }
         set { SetField("COMPONENT_CODE_6", value); }
       }

       public String ComponentCode7
       {
         get { return (System.String)GetField("COMPONENT_CODE_7"); }
         set { SetField("COMPONENT_CODE_7", value); }
       }

       public String ComponentCode8
       {
         get { return (System.String)GetField("COMPONENT_CODE_8"); }
         set { SetField("COMPONENT_CODE_8", value); }
       }

       public String ComponentCode9
       {
         get { return (System.String)GetField("COMPONENT_CODE_9"); }
         set { SetField("COMPONENT_CODE_9", value); }
       }

       public String ComponentCode10
       {
         get { return (System.String)GetField("COMPONENT_CODE_10"); }
         set { SetField("COMPONENT_CODE_10", value); }
       }

       /// <summary>
       /// From here on, most slot field names are spelled with "COMPONENT_Code_" and passed to
       /// GetField/SetField exactly as written. Slots 20, 30 and 40 use "COMPONENT_CODE_".
       /// </summary>
       public String ComponentCode11
       {
         get { return (System.String)GetField("COMPONENT_Code_11"); }
         set { SetField("COMPONENT_Code_11", value); }
       }

       public String ComponentCode12
       {
         get { return (System.String)GetField("COMPONENT_Code_12"); }
         set { SetField("COMPONENT_Code_12", value); }
       }

       public String ComponentCode13
       {
         get { return (System.String)GetField("COMPONENT_Code_13"); }
         set { SetField("COMPONENT_Code_13", value); }
       }

       public String ComponentCode14
       {
         get { return (System.String)GetField("COMPONENT_Code_14"); }
         set { SetField("COMPONENT_Code_14", value); }
       }

       public String ComponentCode15
       {
         get { return (System.String)GetField("COMPONENT_Code_15"); }
         set { SetField("COMPONENT_Code_15", value); }
       }

       public String ComponentCode16
       {
         get { return (System.String)GetField("COMPONENT_Code_16"); }
         set { SetField("COMPONENT_Code_16", value); }
       }

       public String ComponentCode17
       {
         get { return (System.String)GetField("COMPONENT_Code_17"); }
         set { SetField("COMPONENT_Code_17", value); }
       }

       public String ComponentCode18
       {
         get { return (System.String)GetField("COMPONENT_Code_18"); }
         set { SetField("COMPONENT_Code_18", value); }
       }

       public String ComponentCode19
       {
         get { return (System.String)GetField("COMPONENT_Code_19"); }
         set { SetField("COMPONENT_Code_19", value); }
       }

       /// <summary>
       /// Slot 20, reached by index 20 in the indexed accessors and paired with ComponentQty20.
       /// </summary>
       public String ComponentCode20
       {
         get { return (System.String)GetField("COMPONENT_CODE_20"); }
         set { SetField("COMPONENT_CODE_20", value); }
       }

       public String ComponentCode21
       {
         get { return (System.String)GetField("COMPONENT_Code_21"); }
         set { SetField("COMPONENT_Code_21", value); }
       }

       public String ComponentCode22
       {
         get { return (System.String)GetField("COMPONENT_Code_22"); }
         set { SetField("COMPONENT_Code_22", value); }
       }

       public String ComponentCode23
       {
         get { return (System.String)GetField("COMPONENT_Code_23"); }
         set { SetField("COMPONENT_Code_23", value); }
       }

       public String ComponentCode24
       {
         get { return (System.String)GetField("COMPONENT_Code_24"); }
         set { SetField("COMPONENT_Code_24", value); }
       }

       public String ComponentCode25
       {
         get { return (System.String)GetField("COMPONENT_Code_25"); }
         set { SetField("COMPONENT_Code_25", value); }
       }

       public String ComponentCode26
       {
         get { return (System.String)GetField("COMPONENT_Code_26"); }
         set { SetField("COMPONENT_Code_26", value); }
       }

       public String ComponentCode27
       {
         get { return (System.String)GetField("COMPONENT_Code_27"); }
         set { SetField("COMPONENT_Code_27", value); }
       }

       public String ComponentCode28
       {
         get { return (System.String)GetField("COMPONENT_Code_28"); }
         set { SetField("COMPONENT_Code_28", value); }
       }

       public String ComponentCode29
       {
         get { return (System.String)GetField("COMPONENT_Code_29"); }
         set { SetField("COMPONENT_Code_29", value); }
       }

       public String ComponentCode30
       {
         get { return (System.String)GetField("COMPONENT_CODE_30"); }
         set { SetField("COMPONENT_CODE_30", value); }
       }

       public String ComponentCode31
       {
         get { return (System.String)GetField("COMPONENT_Code_31"); }
         set { SetField("COMPONENT_Code_31", value); }
       }

       public String ComponentCode32
       {
         get { return (System.String)GetField("COMPONENT_Code_32"); }
         set { SetField("COMPONENT_Code_32", value); }
       }

       public String ComponentCode33
       {
         get { return (System.String)GetField("COMPONENT_Code_33"); }
         set { SetField("COMPONENT_Code_33", value); }
       }

       public String ComponentCode34
       {
         get { return (System.String)GetField("COMPONENT_Code_34"); }
         set { SetField("COMPONENT_Code_34", value); }
       }

       public String ComponentCode35
       {
         get { return (System.String)GetField("COMPONENT_Code_35"); }
         set { SetField("COMPONENT_Code_35", value); }
       }

       public String ComponentCode36
       {
         get { return (System.String)GetField("COMPONENT_Code_36"); }
         set { SetField("COMPONENT_Code_36", value); }
       }

       public String ComponentCode37
       {
         get { return (System.String)GetField("COMPONENT_Code_37"); }
         set { SetField("COMPONENT_Code_37", value); }
       }

       public String ComponentCode38
       {
         get { return (System.String)GetField("COMPONENT_Code_38"); }
         set { SetField("COMPONENT_Code_38", value); }
       }

       public String ComponentCode39
       {
         get { return (System.String)GetField("COMPONENT_Code_39"); }
         set { SetField("COMPONENT_Code_39", value); }
       }

       public String ComponentCode40
       {
         get { return (System.String)GetField("COMPONENT_CODE_40"); }
         set { SetField("COMPONENT_CODE_40", value); }
       }

       public String ComponentCode41
       {
         get { return (System.String)GetField("COMPONENT_Code_41"); }
         set { SetField("COMPONENT_Code_41", value); }
       }

       public String ComponentCode42
       {
         get { return (System.String)GetField("COMPONENT_Code_42"); }
         set { SetField("COMPONENT_Code_42", value); }
       }

       public String ComponentCode43
       {
         get { return (System.String)GetField("COMPONENT_Code_43"); }
         set { SetField("COMPONENT_Code_43", value); }
       }

       public String ComponentCode44
       {
         get { return (System.String)GetField("COMPONENT_Code_44"); }
         set { SetField("COMPONENT_Code_44", value); }
       }

       public String ComponentCode45
       {
         get { return (System.String)GetField("COMPONENT_Code_45"); }
         set { SetField("COMPONENT_Code_45", value); }
       }

       public String ComponentCode46
       {
         get { return (System.String)GetField("COMPONENT_Code_46"); }
         set { SetField("COMPONENT_Code_46", value); }
       }

       public String ComponentCode47
       {
         get { return (System.String)GetField("COMPONENT_Code_47"); }
         set { SetField("COMPONENT_Code_47", value); }
       }

       public String ComponentCode48
       {
         get { return (System.String)GetField("COMPONENT_Code_48"); }
         set { SetField("COMPONENT_Code_48", value); }
       }

       public String ComponentCode49
       {
         get { return (System.String)GetField("COMPONENT_Code_49"); }
         set { SetField("COMPONENT_Code_49", value); }
       }

       /// <summary>
       /// Slot 50 is the highest slot. GetComponentCode(51) builds "ComponentCode51", which matches
       /// no property in this class.
       /// </summary>
       public String ComponentCode50
       {
         get { return (System.String)GetField("COMPONENT_Code_50"); }
         set { SetField("COMPONENT_Code_50", value); }
       }
       /// <summary>
       /// Reads the quantity for a component slot from 1 to 50. Index 12 gives "ComponentQty12",
       /// which maps to COMPONENT_QTY_12. Keep the index aligned with GetComponentCode so that code
       /// and quantity refer to the same slot.
       /// </summary>
       public Double GetComponentQty(int index)
       {
         return (double)GetProperty(this, "ComponentQty" + index);
       }

       /// <summary>
       /// Writes a slot quantity by number through the matching ComponentQtyN property. It does not
       /// touch the code in the same slot, so callers setting both must call both setters.
       /// </summary>
       public void SetComponentQty(int index, double value)
       {
         SetProperty(this, "ComponentQty" + index, value);
       }

       /// <summary>
       /// First of 50 quantity slots. Unlike the code slots, every quantity field name uses the
       /// uniform form "COMPONENT_QTY_n".
       /// </summary>
       public Double ComponentQty1
       {
         get { return (System.Double)GetField("COMPONENT_QTY_1"); }
         set { SetField("COMPONENT_QTY_1", value); }
       }

       public Double ComponentQty2
       {
         get { return (System.Double)GetField("COMPONENT_QTY_2"); }
         set { SetField("COMPONENT_QTY_2", value); }
       }

       public Double ComponentQty3
       {
         get { return (System.Double)GetField("COMPONENT_QTY_3"); }
         set { SetField("COMPONENT_QTY_3", value); }
       }

       public Double ComponentQty4
       {
         get { return (System.Double)GetField("COMPONENT_QTY_4"); }
         set { SetField("COMPONENT_QTY_4", value); }
       }

       public Double ComponentQty5
       {
         get { return (System.Double)GetField("COMPONENT_QTY_5"); }
         set { SetField("COMPONENT_QTY_5", value); }
       }

       public Double ComponentQty6
       {
         get { return (System.Double)GetField("COMPONENT_QTY_6"); }
         set { SetField("COMPONENT_QTY_6", value); }
       }

       public Double ComponentQty7
       {
         get { return (System.Double)GetField("COMPONENT_QTY_7"); }
         set { SetField("COMPONENT_QTY_7", value); }
       }

       public Double ComponentQty8
       {
         get { return (System.Double)GetField("COMPONENT_QTY_8"); }
         set { SetField("COMPONENT_QTY_8", value); }
       }

       public Double ComponentQty9
       {
         get { return (System.Double)GetField("COMPONENT_QTY_9"); }
         set { SetField("COMPONENT_QTY_9", value); }
       }

       public Double ComponentQty10
       {
         get { return (System.Double)GetField("COMPONENT_QTY_10"); }
         set { SetField("COMPONENT_QTY_10", value); }
       }

       public Double ComponentQty11
       {
         get { return (System.Double)GetField("COMPONENT_QTY_11"); }
         set { SetField("COMPONENT_QTY_11", value); }
       }

       public Double ComponentQty12
       {
         get { return (System.Double)GetField("COMPONENT_QTY_12"); }
         set { SetField("COMPONENT_QTY_12", value); }
       }

       public Double ComponentQty13
       {
         get { return (System.Double)GetField("COMPONENT_QTY_13"); }
         set { SetField("COMPONENT_QTY_13", value); }
       }

       public Double ComponentQty14
       {
         get { return (System.Double)GetField("COMPONENT_QTY_14"); }
         set { SetField("COMPONENT_QTY_14", value); }
       }

       public Double ComponentQty15
       {
         get { return (System.Double)GetField("COMPONENT_QTY_15"); }
         set { SetField("COMPONENT_QTY_15", value); }
       }

       public Double ComponentQty16
       {
         get { return (System.Double)GetField("COMPONENT_QTY_16"); }
         set { SetField("COMPONENT_QTY_16", value); }
       }

       public Double ComponentQty17
       {
         get { return (System.Double)GetField("COMPONENT_QTY_17"); }
         set { SetField("COMPONENT_QTY_17", value); }
       }

       public Double ComponentQty18
       {
         get { return (System.Double)GetField("COMPONENT_QTY_18"); }
         set { SetField("COMPONENT_QTY_18", value); }
       }

       public Double ComponentQty19
       {
         get { return (System.Double)GetField("COMPONENT_QTY_19"); }
         set { SetField("COMPONENT_QTY_19", value); }
       }

       public Double ComponentQty20
       {
         get { return (System.Double)GetField("COMPONENT_QTY_20"); }
         set { SetField("COMPONENT_QTY_20", value); }
       }

       public Double ComponentQty21
       {
         get { return (System.Double)GetField("COMPONENT_QTY_21"); }
         set { SetField("COMPONENT_QTY_21", value); }
       }

       public Double ComponentQty22
       {
         get { return (System.Double)GetField("COMPONENT_QTY_22"); }
         set { SetField("COMPONENT_QTY_22", value); }
       }

       public Double ComponentQty23
       {
         get { return (System.Double)GetField("COMPONENT_QTY_23"); }
         set { SetField("COMPONENT_QTY_23", value); }
       }

       public Double ComponentQty24
       {
         get { return (System.Double)GetField("COMPONENT_QTY_24"); }
         set { SetField("COMPONENT_QTY_24", value); }
       }

       public Double ComponentQty25
       {
         get { return (System.Double)GetField("COMPONENT_QTY_25"); }
         set { SetField("COMPONENT_QTY_25", value); }
       }

       public Double ComponentQty26
       {
         get { return (System.Double)GetField("COMPONENT_QTY_26"); }
         set { SetField("COMPONENT_QTY_26", value); }
       }

       public Double ComponentQty27
       {
         get { return (System.Double)GetField("COMPONENT_QTY_27"); }
         set { SetField("COMPONENT_QTY_27", value); }
       }

       public Double ComponentQty28
       {
         get { return (System.Double)GetField("COMPONENT_QTY_28"); }
         set { SetField("COMPONENT_QTY_28", value); }
       }

       public Double ComponentQty29
       {
         get { return (System.Double)GetField("COMPONENT_QTY_29"); }
         set { SetField("COMPONENT_QTY_29", value); }
       }

       public Double ComponentQty30
       {
         get { return (System.Double)GetField("COMPONENT_QTY_30"); }
         set { SetField("COMPONENT_QTY_30", value); }
       }

       public Double ComponentQty31
       {
         get { return (System.Double)GetField("COMPONENT_QTY_31"); }
         set { SetField("COMPONENT_QTY_31", value); }
       }

       public Double ComponentQty32
       {
         get { return (System.Double)GetField("COMPONENT_QTY_32"); }
         set { SetField("COMPONENT_QTY_32", value); }
       }

       public Double ComponentQty33
       {
         get { return (System.Double)GetField("COMPONENT_QTY_33"); }
         set { SetField("COMPONENT_QTY_33", value); }
       }

       public Double ComponentQty34
       {
         get { return (System.Double)GetField("COMPONENT_QTY_34"); }
         set { SetField("COMPONENT_QTY_34", value); }
       }

       public Double ComponentQty35
       {
         get { return (System.Double)GetField("COMPONENT_QTY_35"); }
         set { SetField("COMPONENT_QTY_35", value); }
       }

       public Double ComponentQty36
       {
         get { return (System.Double)GetField("COMPONENT_QTY_36"); }
         set { SetField("COMPONENT_QTY_36", value); }
       }

       public Double ComponentQty37
       {
         get { return (System.Double)GetField("COMPONENT_QTY_37"); }
         set { SetField("COMPONENT_QTY_37", value); }
       }

       public Double ComponentQty38
       {
         get { return (System.Double)GetField("COMPONENT_QTY_38"); }
         set { SetField("COMPONENT_QTY_38", value); }
       }

       public Double ComponentQty39
       {
         get { return (System.Double)GetField("COMPONENT_QTY_39"); }
         set { SetField("COMPONENT_QTY_39", value); }
       }

       public Double ComponentQty40
       {
         get { return (System.Double)GetField("COMPONENT_QTY_40"); }
         set { SetField("COMPONENT_QTY_40", value); }
       }

       public Double ComponentQty41
       {
         get { return (System.Double)GetField("COMPONENT_QTY_41"); }
         set { SetField("COMPONENT_QTY_41", value); }
       }

       public Double ComponentQty42
       {
         get { return (System.Double)GetField("COMPONENT_QTY_42"); }
         set { SetField("COMPONENT_QTY_42", value); }
       }

       public Double ComponentQty43
       {
         get { return (System.Double)GetField("COMPONENT_QTY_43"); }
         set { SetField("COMPONENT_QTY_43", value); }
       }

       public Double ComponentQty44
       {
         get { return (System.Double)GetField("COMPONENT_QTY_44"); }
         set { SetField("COMPONENT_QTY_44", value); }
       }

       public Double ComponentQty45
       {
         get { return (System.Double)GetField("COMPONENT_QTY_45"); }
         set { SetField("COMPONENT_QTY_45", value); }
       }

       public Double ComponentQty46
       {
         get { return (System.Double)GetField("COMPONENT_QTY_46"); }
         set { SetField("COMPONENT_QTY_46", value); }
       }

       public Double ComponentQty47
       {
         get { return (System.Double)GetField("COMPONENT_QTY_47"); }
         set { SetField("COMPONENT_QTY_47", value); }
       }

       public Double ComponentQty48
       {
         get { return (System.Double)GetField("COMPONENT_QTY_48"); }
         set { SetField("COMPONENT_QTY_48", value); }
       }

       public Double ComponentQty49
       {
         get { return (System.Double)GetField("COMPONENT_QTY_49"); }
         set { SetField("COMPONENT_QTY_49", value); }
       }

       /// <summary>
       /// Quantity slot 50, the last one, paired with ComponentCode50.
       /// </summary>
       public Double ComponentQty50
       {
         get { return (System.Double)GetField("COMPONENT_QTY_50"); }
         set { SetField("COMPONENT_QTY_50", value); }
       }

       /// <summary>
       /// The Cost series follows the same Bf, Future and twelve-month layout, with field names
       /// prefixed "COST_".
       /// </summary>
       public Double CostBf
       {
         get { return (System.Double)GetField("COST_BF"); }
         set { SetField("COST_BF", value); }
       }

       /// <summary>
       /// The Future member of the Cost series, outside the range of the indexed accessors.
       /// </summary>
       public Double CostFuture
       {
         get { return (System.Double)GetField("COST_FUTURE"); }
         set { SetField("COST_FUTURE", value); }
       }
       /// <summary>
       /// Index 4 gives "CostMth4", which maps to field COST_MTH4. Valid indexes are 1 to 12, and
       /// the result must be a boxed Double for the cast to succeed.
       /// </summary>
       public Double GetCostMth(int index)
       {
         return (double)GetProperty(this, "CostMth" + index);
       }

       /// <summary>
       /// Writes one month of the Cost series by number, following the same path as assigning the
       /// CostMthN property directly.
       /// </summary>
       public void SetCostMth(int index, double value)
       {
         SetProperty(this, "CostMth" + index, value);
       }

       public Double CostMth1
       {
         get { return (System.Double)GetField("COST_MTH1"); }
         set { SetField("COST_MTH1", value); }
       }

       public Double CostMth10
       {
         get { return (System.Double)GetField("COST_MTH10"); }
         set { SetField("COST_MTH10", value); }
       }

       public Double CostMth11
       {
         get { return (System.Double)GetField("COST_MTH11"); }
         set { SetField("COST_MTH11", value); }
       }

       public Double CostMth12
       {
         get { return (System.Double)GetField("COST_MTH12"); }
         set { SetField("COST_MTH12", value); }
       }

       public Double CostMth2
       {
         get { return (System.Double)GetField("COST_MTH2"); }
         set { SetField("COST_MTH2", value); }
       }

       public Double CostMth3
       {
         get { return (System.Double)GetField("COST_MTH3"); }
         set { SetField("COST_MTH3", value); }
       }

       public Double CostMth4
       {
         get { return (System.Double)GetField("COST_MTH4"); }
         set { SetField("COST_MTH4", value); }
       }

       public Double CostMth5
       {
         get { return (System.Double)GetField("COST_MTH5"); }
         set { SetField("COST_MTH5", value); }
       }

       public Double CostMth6
       {
         get { return (System.Double)GetField("COST_MTH6"); }
         set { SetField("COST_MTH6", value); }
       }

       public Double CostMth7
       {
         get { return (System.Double)GetField("COST_MTH7"); }
         set { SetField("COST_MTH7", value); }
       }

       public Double CostMth8
       {
         get { return (System.Double)GetField("COST_MTH8"); }
         set { SetField("COST_MTH8", value); }
       }

       public Double CostMth9
       {
         get { return (System.Double)GetField("COST_MTH9"); }
         set { SetField("COST_MTH9", value); }
       }
       /// <summary>
       /// Only three custom slots exist. GetCustom(2) reads "Custom2", which maps to CUSTOM_2,
       /// while GetCustom(4) names no property of this class.
       /// </summary>
       public String GetCustom(int index)
       {
         return (string)GetProperty(this, "Custom" + index);
       }

       /// <summary>
       /// Writes a custom slot by number, from 1 to 3, through the matching CustomN property.
       /// </summary>
       public void SetCustom(int index, string value)
       {
         SetProperty(this, "Custom" + index, value);
       }

       /// <summary>
       /// Unlike the numbered component fields, custom field names use the form "CUSTOM_n".
       /// </summary>
       public String Custom1
       {
         get { return (System.String)GetField("CUSTOM_1"); }
         set { SetField("CUSTOM_1", value); }
       }

       public String Custom2
       {
         get { return (System.String)GetField("CUSTOM_2"); }
         set { SetField("CUSTOM_2", value); }
       }

       public String Custom3
       {
         get { return (System.String)GetField("CUSTOM_3"); }
         set { SetField("CUSTOM_3", value); }
       }

       /// <summary>
       /// Int16 field. The getter needs a boxed Int16, so a flag value supplied as int or bool
       /// would make the getter throw.
       /// </summary>
       public Int16 DeletedFlag
       {
         get { return (System.Int16)GetField("DELETED_FLAG"); }
         set { SetField("DELETED_FLAG", value); }
       }

       /// <summary>
       /// Stored as Int16, so XML values outside -32768 to 32767 cannot be read into this property.
       /// </summary>
       public Int16 DeptNumber
       {
         get { return (System.Int16)GetField("DEPT_NUMBER"); }
         set { SetField("DEPT_NUMBER", value); }
       }

       /// <summary>
       /// The product's description, a string field with a null-tolerant getter.
       /// </summary>
       public String Description
       {
         get { return (System.String)GetField("DESCRIPTION"); }
         set { SetField("DESCRIPTION", value); }
       }

       /// <summary>
       /// There are five tables, A to E, each with ten levels holding a Qty and a Rate. Level 10 is
       /// declared before level 1, but names still map straight to fields. There is no indexed
       /// accessor, so code must name each level's property.
       /// </summary>
       public Double DiscALevel10Qty
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_10_QTY"); }
         set { SetField("DISC_A_LEVEL_10_QTY", value); }
       }

       public Double DiscALevel10Rate
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_10_RATE"); }
         set { SetField("DISC_A_LEVEL_10_RATE", value); }
       }

       /// <summary>
       /// Level 1 of table A. The Qty and Rate for each level are separate fields written
       /// independently, so setting one leaves the other as it was.
       /// </summary>
       public Double DiscALevel1Qty
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_1_QTY"); }
         set { SetField("DISC_A_LEVEL_1_QTY", value); }
       }

       public Double DiscALevel1Rate
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_1_RATE"); }
         set { SetField("DISC_A_LEVEL_1_RATE", value); }
       }

       public Double DiscALevel2Qty
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_2_QTY"); }
         set { SetField("DISC_A_LEVEL_2_QTY", value); }
       }

       public Double DiscALevel2Rate
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_2_RATE"); }
         set { SetField("DISC_A_LEVEL_2_RATE", value); }
       }

       public Double DiscALevel3Qty
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_3_QTY"); }
         set { SetField("DISC_A_LEVEL_3_QTY", value); }
       }

       public Double DiscALevel3Rate
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_3_RATE"); }
         set { SetField("DISC_A_LEVEL_3_RATE", value); }
       }

       public Double DiscALevel4Qty
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_4_QTY"); }
         set { SetField("DISC_A_LEVEL_4_QTY", value); }
       }

       public Double DiscALevel4Rate
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_4_RATE"); }
         set { SetField("DISC_A_LEVEL_4_RATE", value); }
       }

       public Double DiscALevel5Qty
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_5_QTY"); }
         set { SetField("DISC_A_LEVEL_5_QTY", value); }
       }

       public Double DiscALevel5Rate
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_5_RATE"); }
         set { SetField("DISC_A_LEVEL_5_RATE", value); }
       }

       public Double DiscALevel6Qty
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_6_QTY"); }
         set { SetField("DISC_A_LEVEL_6_QTY", value); }
       }

       public Double DiscALevel6Rate
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_6_RATE"); }
         set { SetField("DISC_A_LEVEL_6_RATE", value); }
       }

       public Double DiscALevel7Qty
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_7_QTY"); }
         set { SetField("DISC_A_LEVEL_7_QTY", value); }
       }

       public Double DiscALevel7Rate
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_7_RATE"); }
         set { SetField("DISC_A_LEVEL_7_RATE", value); }
       }

       public Double DiscALevel8Qty
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_8_QTY"); }
         set { SetField("DISC_A_LEVEL_8_QTY", value); }
       }

       public Double DiscALevel8Rate
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_8_RATE"); }
         set { SetField("DISC_A_LEVEL_8_RATE", value); }
       }

       public Double DiscALevel9Qty
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_9_QTY"); }
         set { SetField("DISC_A_LEVEL_9_QTY", value); }
       }

       public Double DiscALevel9Rate
       {
         get { return (System.Double)GetField("DISC_A_LEVEL_9_RATE"); }
         set { SetField("DISC_A_LEVEL_9_RATE", value); }
       }

       /// <summary>
       /// Table B repeats table A's twenty Qty and Rate properties, with field names prefixed
       /// "DISC_B_".
       /// </summary>
       public Double DiscBLevel10Qty
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_10_QTY"); }
         set { SetField("DISC_B_LEVEL_10_QTY", value); }
       }

       public Double DiscBLevel10Rate
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_10_RATE"); }
         set { SetField("DISC_B_LEVEL_10_RATE", value); }
       }

       public Double DiscBLevel1Qty
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_1_QTY"); }
         set { SetField("DISC_B_LEVEL_1_QTY", value); }
       }

       public Double DiscBLevel1Rate
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_1_RATE"); }
         set { SetField("DISC_B_LEVEL_1_RATE", value); }
       }

       public Double DiscBLevel2Qty
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_2_QTY"); }
         set { SetField("DISC_B_LEVEL_2_QTY", value); }
       }

       public Double DiscBLevel2Rate
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_2_RATE"); }
         set { SetField("DISC_B_LEVEL_2_RATE", value); }
       }

       public Double DiscBLevel3Qty
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_3_QTY"); }
         set { SetField("DISC_B_LEVEL_3_QTY", value); }
       }

       public Double DiscBLevel3Rate
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_3_RATE"); }
         set { SetField("DISC_B_LEVEL_3_RATE", value); }
       }

       public Double DiscBLevel4Qty
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_4_QTY"); }
         set { SetField("DISC_B_LEVEL_4_QTY", value); }
       }

       public Double DiscBLevel4Rate
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_4_RATE"); }
         set { SetField("DISC_B_LEVEL_4_RATE", value); }
       }

       public Double DiscBLevel5Qty
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_5_QTY"); }
         set { SetField("DISC_B_LEVEL_5_QTY", value); }
       }

       public Double DiscBLevel5Rate
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_5_RATE"); }
         set { SetField("DISC_B_LEVEL_5_RATE", value); }
       }

       public Double DiscBLevel6Qty
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_6_QTY"); }
         set { SetField("DISC_B_LEVEL_6_QTY", value); }
       }

       public Double DiscBLevel6Rate
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_6_RATE"); }
         set { SetField("DISC_B_LEVEL_6_RATE", value); }
       }

       public Double DiscBLevel7Qty
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_7_QTY"); }
         set { SetField("DISC_B_LEVEL_7_QTY", value); }
       }

       public Double DiscBLevel7Rate
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_7_RATE"); }
         set { SetField("DISC_B_LEVEL_7_RATE", value); }
       }

       public Double DiscBLevel8Qty
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_8_QTY"); }
         set { SetField("DISC_B_LEVEL_8_QTY", value); }
       }

       public Double DiscBLevel8Rate
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_8_RATE"); }
         set { SetField("DISC_B_LEVEL_8_RATE", value); }
       }

       public Double DiscBLevel9Qty
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_9_QTY"); }
         set { SetField("DISC_B_LEVEL_9_QTY", value); }
       }

       public Double DiscBLevel9Rate
       {
         get { return (System.Double)GetField("DISC_B_LEVEL_9_RATE"); }
         set { SetField("DISC_B_LEVEL_9_RATE", value); }
       }

       /// <summary>
       /// Table C repeats the same ten-level Qty and Rate layout, with field names prefixed
       /// "DISC_C_".
       /// </summary>
       public Double DiscCLevel10Qty
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_10_QTY"); }
         set { SetField("DISC_C_LEVEL_10_QTY", value); }
       }

       public Double DiscCLevel10Rate
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_10_RATE"); }
         set { SetField("DISC_C_LEVEL_10_RATE", value); }
       }

       public Double DiscCLevel1Qty
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_1_QTY"); }
         set { SetField("DISC_C_LEVEL_1_QTY", value); }
       }

       public Double DiscCLevel1Rate
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_1_RATE"); }
         set { SetField("DISC_C_LEVEL_1_RATE", value); }
       }

       public Double DiscCLevel2Qty
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_2_QTY"); }
         set { SetField("DISC_C_LEVEL_2_QTY", value); }
       }

       public Double DiscCLevel2Rate
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_2_RATE"); }
         set { SetField("DISC_C_LEVEL_2_RATE", value); }
       }

       public Double DiscCLevel3Qty
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_3_QTY"); }
         set { SetField("DISC_C_LEVEL_3_QTY", value); }
       }

       public Double DiscCLevel3Rate
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_3_RATE"); }
         set { SetField("DISC_C_LEVEL_3_RATE", value); }
       }

       public Double DiscCLevel4Qty
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_4_QTY"); }
         set { SetField("DISC_C_LEVEL_4_QTY", value); }
       }

       public Double DiscCLevel4Rate
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_4_RATE"); }
         set { SetField("DISC_C_LEVEL_4_RATE", value); }
       }

       public Double DiscCLevel5Qty
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_5_QTY"); }
         set { SetField("DISC_C_LEVEL_5_QTY", value); }
       }

       public Double DiscCLevel5Rate
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_5_RATE"); }
         set { SetField("DISC_C_LEVEL_5_RATE", value); }
       }

       public Double DiscCLevel6Qty
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_6_QTY"); }
         set { SetField("DISC_C_LEVEL_6_QTY", value); }
       }

       public Double DiscCLevel6Rate
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_6_RATE"); }
         set { SetField("DISC_C_LEVEL_6_RATE", value); }
       }

       public Double DiscCLevel7Qty
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_7_QTY"); }
         set { SetField("DISC_C_LEVEL_7_QTY", value); }
       }

       public Double DiscCLevel7Rate
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_7_RATE"); }
         set { SetField("DISC_C_LEVEL_7_RATE", value); }
       }

       public Double DiscCLevel8Qty
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_8_QTY"); }
         set { SetField("DISC_C_LEVEL_8_QTY", value); }
       }

       public Double DiscCLevel8Rate
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_8_RATE"); }
         set { SetField("DISC_C_LEVEL_8_RATE", value); }
       }

       public Double DiscCLevel9Qty
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_9_QTY"); }
         set { SetField("DISC_C_LEVEL_9_QTY", value); }
       }

       public Double DiscCLevel9Rate
       {
         get { return (System.Double)GetField("DISC_C_LEVEL_9_RATE"); }
         set { SetField("DISC_C_LEVEL_9_RATE", value); }
       }

       /// <summary>
       /// Table D follows the same layout, with field names prefixed "DISC_D_".
       /// </summary>
       public Double DiscDLevel10Qty
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_10_QTY"); }
         set { SetField("DISC_D_LEVEL_10_QTY", value); }
       }

       public Double DiscDLevel10Rate
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_10_RATE"); }
         set { SetField("DISC_D_LEVEL_10_RATE", value); }
       }

       public Double DiscDLevel1Qty
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_1_QTY"); }
         set { SetField("DISC_D_LEVEL_1_QTY", value); }
       }

       public Double DiscDLevel1Rate
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_1_RATE"); }
         set { SetField("DISC_D_LEVEL_1_RATE", value); }
       }

       public Double DiscDLevel2Qty
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_2_QTY"); }
         set { SetField("DISC_D_LEVEL_2_QTY", value); }
       }

       public Double DiscDLevel2Rate
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_2_RATE"); }
         set { SetField("DISC_D_LEVEL_2_RATE", value); }
       }

       public Double DiscDLevel3Qty
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_3_QTY"); }
         set { SetField("DISC_D_LEVEL_3_QTY", value); }
       }

       public Double DiscDLevel3Rate
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_3_RATE"); }
         set { SetField("DISC_D_LEVEL_3_RATE", value); }
       }

       public Double DiscDLevel4Qty
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_4_QTY"); }
         set { SetField("DISC_D_LEVEL_4_QTY", value); }
       }

       public Double DiscDLevel4Rate
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_4_RATE"); }
         set { SetField("DISC_D_LEVEL_4_RATE", value); }
       }

       public Double DiscDLevel5Qty
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_5_QTY"); }
         set { SetField("DISC_D_LEVEL_5_QTY", value); }
       }

       public Double DiscDLevel5Rate
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_5_RATE"); }
         set { SetField("DISC_D_LEVEL_5_RATE", value); }
       }

       public Double DiscDLevel6Qty
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_6_QTY"); }
         set { SetField("DISC_D_LEVEL_6_QTY", value); }
       }

       public Double DiscDLevel6Rate
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_6_RATE"); }
         set { SetField("DISC_D_LEVEL_6_RATE", value); }
       }

       public Double DiscDLevel7Qty
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_7_QTY"); }
         set { SetField("DISC_D_LEVEL_7_QTY", value); }
       }

       public Double DiscDLevel7Rate
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_7_RATE"); }
         set { SetField("DISC_D_LEVEL_7_RATE", value); }
       }

       public Double DiscDLevel8Qty
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_8_QTY"); }
         set { SetField("DISC_D_LEVEL_8_QTY", value); }
       }

       public Double DiscDLevel8Rate
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_8_RATE"); }
         set { SetField("DISC_D_LEVEL_8_RATE", value); }
       }

       public Double DiscDLevel9Qty
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_9_QTY"); }
         set { SetField("DISC_D_LEVEL_9_QTY", value); }
       }

       public Double DiscDLevel9Rate
       {
         get { return (System.Double)GetField("DISC_D_LEVEL_9_RATE"); }
         set { SetField("DISC_D_LEVEL_9_RATE", value); }
       }

       /// <summary>
       /// Table E is the last of the five tables, with field names prefixed "DISC_E_".
       /// </summary>
       public Double DiscELevel10Qty
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_10_QTY"); }
         set { SetField("DISC_E_LEVEL_10_QTY", value); }
       }

       public Double DiscELevel10Rate
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_10_RATE"); }
         set { SetField("DISC_E_LEVEL_10_RATE", value); }
       }

       public Double DiscELevel1Qty
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_1_QTY"); }
         set { SetField("DISC_E_LEVEL_1_QTY", value); }
       }

       public Double DiscELevel1Rate
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_1_RATE"); }
         set { SetField("DISC_E_LEVEL_1_RATE", value); }
       }

       public Double DiscELevel2Qty
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_2_QTY"); }
         set { SetField("DISC_E_LEVEL_2_QTY", value); }
       }

       public Double DiscELevel2Rate
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_2_RATE"); }
         set { SetField("DISC_E_LEVEL_2_RATE", value); }
       }

       public Double DiscELevel3Qty
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_3_QTY"); }
         set { SetField("DISC_E_LEVEL_3_QTY", value); }
       }

       public Double DiscELevel3Rate
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_3_RATE"); }
         set { SetField("DISC_E_LEVEL_3_RATE", value); }
       }

       public Double DiscELevel4Qty
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_4_QTY"); }
         set { SetField("DISC_E_LEVEL_4_QTY", value); }
       }

       public Double DiscELevel4Rate
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_4_RATE"); }
         set { SetField("DISC_E_LEVEL_4_RATE", value); }
       }

       public Double DiscELevel5Qty
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_5_QTY"); }
         set { SetField("DISC_E_LEVEL_5_QTY", value); }
       }

       public Double DiscELevel5Rate
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_5_RATE"); }
         set { SetField("DISC_E_LEVEL_5_RATE", value); }
       }

       public Double DiscELevel6Qty
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_6_QTY"); }
         set { SetField("DISC_E_LEVEL_6_QTY", value); }
       }

       public Double DiscELevel6Rate
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_6_RATE"); }
         set { SetField("DISC_E_LEVEL_6_RATE", value); }
       }

       public Double DiscELevel7Qty
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_7_QTY"); }
         set { SetField("DISC_E_LEVEL_7_QTY", value); }
       }

       public Double DiscELevel7Rate
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_7_RATE"); }
         set { SetField("DISC_E_LEVEL_7_RATE", value); }
       }

       public Double DiscELevel8Qty
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_8_QTY"); }
         set { SetField("DISC_E_LEVEL_8_QTY", value); }
       }

       public Double DiscELevel8Rate
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_8_RATE"); }
         set { SetField("DISC_E_LEVEL_8_RATE", value); }
       }

       public Double DiscELevel9Qty
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_9_QTY"); }
         set { SetField("DISC_E_LEVEL_9_QTY", value); }
       }

       public Double DiscELevel9Rate
       {
         get { return (System.Double)GetField("DISC_E_LEVEL_9_RATE"); }
         set { SetField("DISC_E_LEVEL_9_RATE", value); }
       }

       /// <summary>
       /// Int32 field. The getter requires a boxed Int32, which differs from the Int16 flags above.
       /// </summary>
       public Int32 ExternalUsage
       {
         get { return (System.Int32)GetField("EXTERNAL_USAGE"); }
         set { SetField("EXTERNAL_USAGE", value); }
       }

       /// <summary>
       /// FirstTran, LastTran and NoOfTran are separate Int32 fields. Nothing in this class keeps
       /// them consistent with one another.
       /// </summary>
       public Int32 FirstTran
       {
         get { return (System.Int32)GetField("FIRST_TRAN"); }
         set { SetField("FIRST_TRAN", value); }
       }

       /// <summary>
       /// Stored as Byte, so only 0 to 255 can be held. An XML value outside that range cannot be
       /// read into this property.
       /// </summary>
       public Byte IgnoreStkLvlFlag
       {
         get { return (System.Byte)GetField("IGNORE_STK_LVL_FLAG"); }
         set { SetField("IGNORE_STK_LVL_FLAG", value); }
       }

       /// <summary>
       /// Exposed as Int16 but stored as a signed byte, which sets it apart from the other Int16
       /// flags.
       /// </summary>
       public Int16 InactiveFlag
       {
         // Unboxes an SByte and widens it to Int16 with an implicit conversion, so a stored -1
         // reads back as -1.
         get { return (System.SByte)GetField("INACTIVE_FLAG"); }
         // The explicit narrowing keeps only the low byte in an unchecked context. For example,
         // 200 is stored as -56 and 300 as 44, and either reads back through the getter as that
         // changed value.
         set { SetField("INACTIVE_FLAG", (System.SByte)value); }
       }

       /// <summary>
       /// A separate field from CommodityCode. Setting one does not copy the value to the other.
       /// </summary>
       public String IntrastatCommodityCode
       {
         get { return (System.String)GetField("INTRASTAT_COMMODITY_CODE"); }
         set { SetField("INTRASTAT_COMMODITY_CODE", value); }
       }

       /// <summary>
       /// Byte field holding 0 to 255. The getter needs a boxed Byte exactly.
       /// </summary>
       public Byte ItemType
       {
         get { return (System.Byte)GetField("ITEM_TYPE"); }
         set { SetField("ITEM_TYPE", value); }
       }

       public Double LastCostDiscount
       {
         get { return (System.Double)GetField("LAST_COST_DISCOUNT"); }
         set { SetField("LAST_COST_DISCOUNT", value); }
       }

       public Double LastOrderQuantity
       {
         get { return (System.Double)GetField("LAST_ORDER_QUANTITY"); }
         set { SetField("LAST_ORDER_QUANTITY", value); }
       }

       /// <summary>
       /// DateTime getters unbox directly, so a null from GetField throws NullReferenceException
       /// instead of returning a default date. The same applies to every date property here.
       /// </summary>
       public DateTime LastPurchaseDate
       {
         get { return (System.DateTime)GetField("LAST_PURCHASE_DATE"); }
         set { SetField("LAST_PURCHASE_DATE", value); }
       }

       public Double LastPurchasePrice
       {
         get { return (System.Double)GetField("LAST_PURCHASE_PRICE"); }
         set { SetField("LAST_PURCHASE_PRICE", value); }
       }

       public DateTime LastSaleDate
       {
         get { return (System.DateTime)GetField("LAST_SALE_DATE"); }
         set { SetField("LAST_SALE_DATE", value); }
       }

       public Int32 LastTran
       {
         get { return (System.Int32)GetField("LAST_TRAN"); }
         set { SetField("LAST_TRAN", value); }
       }

       /// <summary>
       /// Stored like any other field. This class never sets it on its own during Update or Edit.
       /// </summary>
       public DateTime LastUpdated
       {
         get { return (System.DateTime)GetField("LAST_UPDATED"); }
         set { SetField("LAST_UPDATED", value); }
       }

       /// <summary>
       /// Int16 field, stored and read like AssemblyLevel.
       /// </summary>
       public Int16 LinkLevel
       {
         get { return (System.Int16)GetField("LINK_LEVEL"); }
         set { SetField("LINK_LEVEL", value); }
       }

       public String Location
       {
         get { return (System.String)GetField("LOCATION"); }
         set { SetField("LOCATION", value); }
       }

       public Int32 NoOfTran
       {
         get { return (System.Int32)GetField("NO_OF_TRAN"); }
         set { SetField("NO_OF_TRAN", value); }
       }

       /// <summary>
       /// A separate string field from PurchaseNominalCode. Each is written only through its own
       /// property.
       /// </summary>
       public String NominalCode
       {
         get { return (System.String)GetField("NOMINAL_CODE"); }
         set { SetField("NOMINAL_CODE", value); }
       }

       /// <summary>
       /// The PriorYrCost series uses the same Bf, Future and twelve-month layout, with field names
       /// prefixed "PRIOR_YR_COST_".
       /// </summary>
       public Double PriorYrCostBf
       {
         get { return (System.Double)GetField("PRIOR_YR_COST_BF"); }
         set { SetField("PRIOR_YR_COST_BF", value); }
       }

       public Double PriorYrCostFuture
       {
         get { return (System.Double)GetField("PRIOR_YR_COST_FUTURE"); }
         set { SetField("PRIOR_YR_COST_FUTURE", value); }
       }
       /// <summary>
       /// Index 11 gives "PriorYrCostMth11", which maps to PRIOR_YR_COST_MTH11. Indexes outside 1
       /// to 12 do not match any property here.
       /// </summary>
       public Double GetPriorYrCostMth(int index)
       {
         return (double)GetProperty(this, "PriorYrCostMth" + index);
       }

       /// <summary>
       /// Writes one prior-year cost month by number through the matching property.
       /// </summary>
       public void SetPriorYrCostMth(int index, double value)
       {
         SetProperty(this, "PriorYrCostMth" + index, value);
       }

       public Double PriorYrCostMth1
       {
         get { return (System.Double)GetField("PRIOR_YR_COST_MTH1"); }
         set { SetField("PRIOR_YR_COST_MTH1", value); }
       }

       public Double PriorYrCostMth10
       {
         get { return (System.Double)GetField("PRIOR_YR_COST_MTH10"); }
         set { SetField("PRIOR_YR_COST_MTH10", value); }
       }

       public Double PriorYrCostMth11
       {
         get { return (System.Double)GetField("PRIOR_YR_COST_MTH11"); }
         set { SetField("PRIOR_YR_COST_MTH11", value); }
       }

       public Double PriorYrCostMth12
       {
         get { return (System.Double)GetField("PRIOR_YR_COST_MTH12"); }
         set { SetField("PRIOR_YR_COST_MTH12", value); }
       }

       public Double PriorYrCostMth2
       {
         get { return (System.Double)GetField("PRIOR_YR_COST_MTH2"); }
         set { SetField("PRIOR_YR_COST_MTH2", value); }
       }

       public Double PriorYrCostMth3
       {
         get { return (System.Double)GetField("PRIOR_YR_COST_MTH3"); }
         set { SetField("PRIOR_YR_COST_MTH3", value); }
       }

       public Double PriorYrCostMth4
       {
         get { return (System.Double)GetField("PRIOR_YR_COST_MTH4"); }
         set { SetField("PRIOR_YR_COST_MTH4", value); }
       }

       public Double PriorYrCostMth5
       {
         get { return (System.Double)GetField("PRIOR_YR_COST_MTH5"); }
         set { SetField("PRIOR_YR_COST_MTH5", value); }
       }

       public Double PriorYrCostMth6
       {
         get { return (System.Double)GetField("PRIOR_YR_COST_MTH6"); }
         set { SetField("PRIOR_YR_COST_MTH6", value); }
       }

       public Double PriorYrCostMth7
       {
         get { return (System.Double)GetField("PRIOR_YR_COST_MTH7"); }
         set { SetField("PRIOR_YR_COST_MTH7", value); }
       }

       public Double PriorYrCostMth8
       {
         get { return (System.Double)GetField("PRIOR_YR_COST_MTH8"); }
         set { SetField("PRIOR_YR_COST_MTH8", value); }
       }

       public Double PriorYrCostMth9
       {
         get { return (System.Double)GetField("PRIOR_YR_COST_MTH9"); }
         set { SetField("PRIOR_YR_COST_MTH9", value); }
       }

       /// <summary>
       /// The PriorYrQtySold series, with field names prefixed "PRIOR_YR_QTY_SOLD_".
       /// </summary>
       public Double PriorYrQtySoldBf
       {
         get { return (System.Double)GetField("PRIOR_YR_QTY_SOLD_BF"); }
         set { SetField("PRIOR_YR_QTY_SOLD_BF", value); }
       }

       public Double PriorYrQtySoldFuture
       {
         get { return (System.Double)GetField("PRIOR_YR_QTY_SOLD_FUTURE"); }
         set { SetField("PRIOR_YR_QTY_SOLD_FUTURE", value); }
       }
       /// <summary>
       /// Index 6 gives "PriorYrQtySoldMth6", which maps to PRIOR_YR_QTY_SOLD_MTH6. The cast
       /// expects a boxed Double.
       /// </summary>
       public Double GetPriorYrQtySoldMth(int index)
       {
         return (double)GetProperty(this, "PriorYrQtySoldMth" + index);
       }

       /// <summary>
       /// Writes one month of prior-year quantity sold by number. It is the counterpart of the
       /// getter above.
       /// </summary>
       public void SetPriorYrQtySoldMth(int index, double value)
       {
         SetProperty(this, "PriorYrQtySoldMth" + index, value);
       }

       public Double PriorYrQtySoldMth1
       {
         get { return (System.Double)GetField("PRIOR_YR_QTY_SOLD_MTH1"); }
         set { SetField("PRIOR_YR_QTY_SOLD_MTH1", value); }
       }

       public Double PriorYrQtySoldMth10
       {
         get { return (System.Double)GetField("PRIOR_YR_QTY_SOLD_MTH10"); }
         set { SetField("PRIOR_YR_QTY_SOLD_MTH10", value); }
       }

       public Double PriorYrQtySoldMth11
       {
         get { return (System.Double)GetField("PRIOR_YR_QTY_SOLD_MTH11"); }
         set { SetField("PRIOR_YR_QTY_SOLD_MTH11", value); }
       }

       public Double PriorYrQtySoldMth12
       {
         get { return (System.Double)GetField("PRIOR_YR_QTY_SOLD_MTH12"); }
         set { SetField("PRIOR_YR_QTY_SOLD_MTH12", value); }
       }

       public Double PriorYrQtySoldMth2
       {
         get { return (System.Double)GetField("PRIOR_YR_QTY_SOLD_MTH2"); }
         set { SetField("PRIOR_YR_QTY_SOLD_MTH2", value); }
       }

       public Double PriorYrQtySoldMth3
       {
         get { return (System.Double)GetField("PRIOR_YR_QTY_SOLD_MTH3"); }
         set { SetField("PRIOR_YR_QTY_SOLD_MTH3", value); }
       }

       public Double PriorYrQtySoldMth4
       {
         get { return (System.Double)GetField("PRIOR_YR_QTY_SOLD_MTH4"); }
         set { SetField("PRIOR_YR_QTY_SOLD_MTH4", value); }
       }

       public Double PriorYrQtySoldMth5
       {
         get { return (System.Double)GetField("PRIOR_YR_QTY_SOLD_MTH5"); }
         set { SetField("PRIOR_YR_QTY_SOLD_MTH5", value); }
       }

       public Double PriorYrQtySoldMth6
       {
         get { return (System.Double)GetField("PRIOR_YR_QTY_SOLD_MTH6"); }
         set { SetField("PRIOR_YR_QTY_SOLD_MTH6", value); }
       }

       public Double PriorYrQtySoldMth7
       {
         get { return (System.Double)GetField("PRIOR_YR_QTY_SOLD_MTH7"); }
         set { SetField("PRIOR_YR_QTY_SOLD_MTH7", value); }
       }

       public Double PriorYrQtySoldMth8
       {
         get { return (System.Double)GetField("PRIOR_YR_QTY_SOLD_MTH8"); }
         set { SetField("PRIOR_YR_QTY_SOLD_MTH8", value); }
       }

       public Double PriorYrQtySoldMth9
       {
         get { return (System.Double)GetField("PRIOR_YR_QTY_SOLD_MTH9"); }
         set { SetField("PRIOR_YR_QTY_SOLD_MTH9", value); }
       }

       /// <summary>
       /// The PriorYrSales series, with field names prefixed "PRIOR_YR_SALES_".
       /// </summary>
       public Double PriorYrSalesBf
       {
         get { return (System.Double)GetField("PRIOR_YR_SALES_BF"); }
         set { SetField("PRIOR_YR_SALES_BF", value); }
       }

       public Double PriorYrSalesFuture
       {
         get { return (System.Double)GetField("PRIOR_YR_SALES_FUTURE"); }
         set { SetField("PRIOR_YR_SALES_FUTURE", value); }
       }
       /// <summary>
       /// Index 9 gives "PriorYrSalesMth9", which maps to PRIOR_YR_SALES_MTH9.
       /// </summary>
       public Double GetPriorYrSalesMth(int index)
       {
         return (double)GetProperty(this, "PriorYrSalesMth" + index);
       }

       /// <summary>
       /// Writes one month of prior-year sales by number through the matching property.
       /// </summary>
       public void SetPriorYrSalesMth(int index, double value)
       {
         SetProperty(this, "PriorYrSalesMth" + index, value);
       }

       public Double PriorYrSalesMth1
       {
         get { return (System.Double)GetField("PRIOR_YR_SALES_MTH1"); }
         set { SetField("PRIOR_YR_SALES_MTH1", value); }
       }

       public Double PriorYrSalesMth10
       {
         get { return (System.Double)GetField("PRIOR_YR_SALES_MTH10"); }
         set { SetField("PRIOR_YR_SALES_MTH10", value); }
       }

       public Double PriorYrSalesMth11
       {
         get { return (System.Double)GetField("PRIOR_YR_SALES_MTH11"); }
         set { SetField("PRIOR_YR_SALES_MTH11", value); }
       }

       public Double PriorYrSalesMth12
       {
         get { return (System.Double)GetField("PRIOR_YR_SALES_MTH12"); }
         set { SetField("PRIOR_YR_SALES_MTH12", value); }
       }

       public Double PriorYrSalesMth2
       {
         get { return (System.Double)GetField("PRIOR_YR_SALES_MTH2"); }
         set { SetField("PRIOR_YR_SALES_MTH2", value); }
       }

       public Double PriorYrSalesMth3
       {
         get { return (System.Double)GetField("PRIOR_YR_SALES_MTH3"); }
         set { SetField("PRIOR_YR_SALES_MTH3", value); }
       }

       public Double PriorYrSalesMth4
       {
         get { return (System.Double)GetField("PRIOR_YR_SALES_MTH4"); }
         set { SetField("PRIOR_YR_SALES_MTH4", value); }
       }

       public Double PriorYrSalesMth5
       {
         get { return (System.Double)GetField("PRIOR_YR_SALES_MTH5"); }
         set { SetField("PRIOR_YR_SALES_MTH5", value); }
       }

       public Double PriorYrSalesMth6
       {
         get { return (System.Double)GetField("PRIOR_YR_SALES_MTH6"); }
         set { SetField("PRIOR_YR_SALES_MTH6", value); }
       }

       public Double PriorYrSalesMth7
       {
         get { return (System.Double)GetField("PRIOR_YR_SALES_MTH7"); }
         set { SetField("PRIOR_YR_SALES_MTH7", value); }
       }

       public Double PriorYrSalesMth8
       {
         get { return (System.Double)GetField("PRIOR_YR_SALES_MTH8"); }
         set { SetField("PRIOR_YR_SALES_MTH8", value); }
       }

       public Double PriorYrSalesMth9
       {
         get { return (System.Double)GetField("PRIOR_YR_SALES_MTH9"); }
         set { SetField("PRIOR_YR_SALES_MTH9", value); }
       }

       /// <summary>
       /// Plain string field. This class checks no length or format for it.
       /// </summary>
       public String ProductBarcode
       {
         get { return (System.String)GetField("PRODUCT_BARCODE"); }
         set { SetField("PRODUCT_BARCODE", value); }
       }

       public String PurchaseNominalCode
       {
         get { return (System.String)GetField("PURCHASE_NOMINAL_CODE"); }
         set { SetField("PURCHASE_NOMINAL_CODE", value); }
       }

       /// <summary>
       /// String field, stored and read unchanged.
       /// </summary>
       public String PurchaseRef
       {
         get { return (System.String)GetField("PURCHASE_REF"); }
         set { SetField("PURCHASE_REF", value); }
       }

       /// <summary>
       /// QtyAllocated, QtyInStock, QtyOnOrder and the other quantity fields are independent Double
       /// fields. This class derives none of them from the others.
       /// </summary>
       public Double QtyAllocated
       {
         get { return (System.Double)GetField("QTY_ALLOCATED"); }
         set { SetField("QTY_ALLOCATED", value); }
       }

       /// <summary>
       /// Written exactly as given. Nothing here adjusts it when allocations or orders change.
       /// </summary>
       public Double QtyInStock
       {
         get { return (System.Double)GetField("QTY_IN_STOCK"); }
         set { SetField("QTY_IN_STOCK", value); }
       }

       public Double QtyLastOrder
       {
         get { return (System.Double)GetField("QTY_LAST_ORDER"); }
         set { SetField("QTY_LAST_ORDER", value); }
       }

       public Double QtyLastStockTake
       {
         get { return (System.Double)GetField("QTY_LAST_STOCK_TAKE"); }
         set { SetField("QTY_LAST_STOCK_TAKE", value); }
       }

       public Double QtyOnOrder
       {
         get { return (System.Double)GetField("QTY_ON_ORDER"); }
         set { SetField("QTY_ON_ORDER", value); }
       }

       public Double QtyReorder
       {
         get { return (System.Double)GetField("QTY_REORDER"); }
         set { SetField("QTY_REORDER", value); }
       }

       /// <summary>
       /// Stored independently of QtyReorder above. This class applies no rule linking the two.
       /// </summary>
       public Double QtyReorderLevel
       {
         get { return (System.Double)GetField("QTY_REORDER_LEVEL"); }
         set { SetField("QTY_REORDER_LEVEL", value); }
       }

       /// <summary>
       /// The QtySold series, with field names prefixed "QTY_SOLD_", laid out as Bf, Future and
       /// Mth1 to Mth12.
       /// </summary>
       public Double QtySoldBf
       {
         get { return (System.Double)GetField("QTY_SOLD_BF"); }
         set { SetField("QTY_SOLD_BF", value); }
       }

       public Double QtySoldFuture
       {
         get { return (System.Double)GetField("QTY_SOLD_FUTURE"); }
         set { SetField("QTY_SOLD_FUTURE", value); }
       }
       /// <summary>
       /// Index 1 gives "QtySoldMth1", which maps to QTY_SOLD_MTH1, and index 10 gives
       /// "QtySoldMth10", which maps to QTY_SOLD_MTH10. Concatenation uses the plain decimal form
       /// of the index with no leading zeros.
       /// </summary>
       public Double GetQtySoldMth(int index)
       {
         return (double)GetProperty(this, "QtySoldMth" + index);
       }

       /// <summary>
       /// Writes one month of quantity sold by number through the matching QtySoldMthN property.
       /// </summary>
       public void SetQtySoldMth(int index, double value)
       {
         SetProperty(this, "QtySoldMth" + index, value);
       }

       public Double QtySoldMth1
       {
         get { return (System.Double)GetField("QTY_SOLD_MTH1"); }
         set { SetField("QTY_SOLD_MTH1", value); }
       }

       public Double QtySoldMth10
       {
         get { return (System.Double)GetField("QTY_SOLD_MTH10"); }
         set { SetField("QTY_SOLD_MTH10", value); }
       }

       public Double QtySoldMth11
       {
         get { return (System.Double)GetField("QTY_SOLD_MTH11"); }
         set { SetField("QTY_SOLD_MTH11", value); }
       }

       public Double QtySoldMth12
       {
         get { return (System.Double)GetField("QTY_SOLD_MTH12"); }
         set { SetField("QTY_SOLD_MTH12", value); }
       }

       public Double QtySoldMth2
       {
         get { return (System.Double)GetField("QTY_SOLD_MTH2"); }
         set { SetField("QTY_SOLD_MTH2", value); }
       }

       public Double QtySoldMth3
       {
         get { return (System.Double)GetField("QTY_SOLD_MTH3"); }
         set { SetField("QTY_SOLD_MTH3", value); }
       }

       public Double QtySoldMth4
       {
         get { return (System.Double)GetField("QTY_SOLD_MTH4"); }
         set { SetField("QTY_SOLD_MTH4", value); }
       }

       public Double QtySoldMth5
       {
         get { return (System.Double)GetField("QTY_SOLD_MTH5"); }
         set { SetField("QTY_SOLD_MTH5", value); }
       }

       public Double QtySoldMth6
       {
         get { return (System.Double)GetField("QTY_SOLD_MTH6"); }
         set { SetField("QTY_SOLD_MTH6", value); }
       }

       public Double QtySoldMth7
       {
         get { return (System.Double)GetField("QTY_SOLD_MTH7"); }
         set { SetField("QTY_SOLD_MTH7", value); }
       }

       public Double QtySoldMth8
       {
         get { return (System.Double)GetField("QTY_SOLD_MTH8"); }
         set { SetField("QTY_SOLD_MTH8", value); }
       }

       public Double QtySoldMth9
       {
         get { return (System.Double)GetField("QTY_SOLD_MTH9"); }
         set { SetField("QTY_SOLD_MTH9", value); }
       }

       /// <summary>
       /// DateTime field. Like the other dates, its getter throws if GetField returns null.
       /// </summary>
       public DateTime RecordCreateDate
       {
         get { return (System.DateTime)GetField("RECORD_CREATE_DATE"); }
         set { SetField("RECORD_CREATE_DATE", value); }
       }

       /// <summary>
       /// Stored as Int16, like DeletedFlag, but as a separate field. Setting one does not change
       /// the other.
       /// </summary>
       public Int16 RecordDeleted
       {
         get { return (System.Int16)GetField("RECORD_DELETED"); }
         set { SetField("RECORD_DELETED", value); }
       }

       public DateTime RecordModifyDate
       {
         get { return (System.DateTime)GetField("RECORD_MODIFY_DATE"); }
         set { SetField("RECORD_MODIFY_DATE", value); }
       }

       /// <summary>
       /// The Sales series, with field names prefixed "SALES_", laid out like the other monthly
       /// series.
       /// </summary>
       public Double SalesBf
       {
         get { return (System.Double)GetField("SALES_BF"); }
         set { SetField("SALES_BF", value); }
       }

       public Double SalesFuture
       {
         get { return (System.Double)GetField("SALES_FUTURE"); }
         set { SetField("SALES_FUTURE", value); }
       }
       /// <summary>
       /// Index 12 gives "SalesMth12", which maps to SALES_MTH12. The result is cast to double and
       /// needs a boxed Double.
       /// </summary>
       public Double GetSalesMth(int index)
       {
         return (double)GetProperty(this, "SalesMth" + index);
       }

       /// <summary>
       /// Writes one month of sales by number through the matching SalesMthN property.
       /// </summary>
       public void SetSalesMth(int index, double value)
       {
         SetProperty(this, "SalesMth" + index, value);
       }

       public Double SalesMth1
       {
         get { return (System.Double)GetField("SALES_MTH1"); }
         set { SetField("SALES_MTH1", value); }
       }

       public Double SalesMth10
       {
         get { return (System.Double)GetField("SALES_MTH10"); }
         set { SetField("SALES_MTH10", value); }
       }

       public Double SalesMth11
       {
         get { return (System.Double)GetField("SALES_MTH11"); }
         set { SetField("SALES_MTH11", value); }
       }

       public Double SalesMth12
       {
         get { return (System.Double)GetField("SALES_MTH12"); }
         set { SetField("SALES_MTH12", value); }
       }

       public Double SalesMth2
       {
         get { return (System.Double)GetField("SALES_MTH2"); }
         set { SetField("SALES_MTH2", value); }
       }

       public Double SalesMth3
       {
         get { return (System.Double)GetField("SALES_MTH3"); }
         set { SetField("SALES_MTH3", value); }
       }

       public Double SalesMth4
       {
         get { return (System.Double)GetField("SALES_MTH4"); }
         set { SetField("SALES_MTH4", value); }
       }

       public Double SalesMth5
       {
         get { return (System.Double)GetField("SALES_MTH5"); }
         set { SetField("SALES_MTH5", value); }
       }

       public Double SalesMth6
       {
         get { return (System.Double)GetField("SALES_MTH6"); }
         set { SetField("SALES_MTH6", value); }
       }

       public Double SalesMth7
       {
         get { return (System.Double)GetField("SALES_MTH7"); }
         set { SetField("SALES_MTH7", value); }
       }

       public Double SalesMth8
       {
         get { return (System.Double)GetField("SALES_MTH8"); }
         set { SetField("SALES_MTH8", value); }
       }

       public Double SalesMth9
       {
         get { return (System.Double)GetField("SALES_MTH9"); }
         set { SetField("SALES_MTH9", value); }
       }

       /// <summary>
       /// Double field. It is separate from the cost fields and from the discount table rates.
       /// </summary>
       public Double SalesPrice
       {
         get { return (System.Double)GetField("SALES_PRICE"); }
         set { SetField("SALES_PRICE", value); }
       }

       /// <summary>
       /// Int16 field, stored and read like the other Int16 properties.
       /// </summary>
       public Int16 StockCat
       {
         get { return (System.Int16)GetField("STOCK_CAT"); }
         set { SetField("STOCK_CAT", value); }
       }

       /// <summary>
       /// Also read by the SupplierPartNumber setter for its truncation warning. Assign it before
       /// SupplierPartNumber if the warning should name the right product.
       /// </summary>
       public String StockCode
       {
         get { return (System.String)GetField("STOCK_CODE"); }
         set { SetField("STOCK_CODE", value); }
       }

       public DateTime StockTakeDate
       {
         get { return (System.DateTime)GetField("STOCK_TAKE_DATE"); }
         set { SetField("STOCK_TAKE_DATE", value); }
       }

       /// <summary>
       /// The only setter in this region with logic. Values up to 16 characters are stored
       /// directly. Longer values move into Memo, raise a truncation warning, and leave a
       /// placeholder in the field.
       /// </summary>
       public String SupplierPartNumber
       {
         get { return (System.String)GetField("SUPPLIER_PART_NUMBER"); }
         set
         {
           // value.Length throws NullReferenceException when value is null, so null is never
           // stored here. A value of exactly 16 characters takes the else branch and is kept
           // whole.
           if (value.Length > 16)
           {
             // Captures the current Memo so that any existing text can be kept after the new
             // prefix.
             var memoValue = Memo;
             // For a 20-character value V and an existing memo "Fragile", Memo becomes "Supplier
             // Part Number = V", then four CR/LF pairs, then "Fragile". An empty or null memo gets
             // the prefix alone.
             Memo = string.Format("Supplier Part Number = {0}{1}", value, string.IsNullOrEmpty(memoValue) ? string.Empty : "\r\n\r\n\r\n\r\n" + memoValue);
             // Reports the full value against the product's current StockCode, with 16 given as
             // the limit.
             Status.WarnOfTruncation(StatusArea.Product, "Product", StockCode, "Supplier Code", value, 16);
             // The placeholder "{See Memo}" is 10 characters, well under the 16-character limit.
             // Reading the property back returns the placeholder, and the full value is found only
             // in Memo.
             SetField("SUPPLIER_PART_NUMBER", "{See Memo}");
           }
           else
             SetField("SUPPLIER_PART_NUMBER", value);
         }
       }

       /// <summary>
       /// Int16 field, stored and read like the other Int16 codes.
       /// </summary>
       public Int16 TaxCode
       {
         get { return (System.Int16)GetField("TAX_CODE"); }
         set { SetField("TAX_CODE", value); }
       }

       /// <summary>
       /// String field with no length check in this class.
       /// </summary>
       public String UnitOfSale
       {
         get { return (System.String)GetField("UNIT_OF_SALE"); }
         set { SetField("UNIT_OF_SALE", value); }
       }

       public Double UnitWeight
       {
         get { return (System.Double)GetField("UNIT_WEIGHT"); }
         set { SetField("UNIT_WEIGHT", value); }
       }

       /// <summary>
       /// WebDescription, WebImage and WebLongdescription are plain string fields with no
       /// conversion in this class.
       /// </summary>
       public String WebDescription
       {
         get { return (System.String)GetField("WEB_DESCRIPTION"); }
         set { SetField("WEB_DESCRIPTION", value); }
       }

       public String WebImage
       {
         get { return (System.String)GetField("WEB_IMAGE"); }
         set { SetField("WEB_IMAGE", value); }
       }

       public String WebLongdescription
       {
         get { return (System.String)GetField("WEB_LONGDESCRIPTION"); }
         set { SetField("WEB_LONGDESCRIPTION", value); }
       }

       /// <summary>
       /// Int16 field. Like WebSpecialOffer, it takes any Int16 value, with no range limited to 0
       /// and 1 here.
       /// </summary>
       public Int16 WebPublish
       {
         get { return (System.Int16)GetField("WEB_PUBLISH"); }
         set { SetField("WEB_PUBLISH", value); }
       }

       /// <summary>
       /// The last mapped field. Its getter needs a boxed Int16.
       /// </summary>
       public Int16 WebSpecialOffer
       {
         get { return (System.Int16)GetField("WEB_SPECIAL_OFFER"); }
         set { SetField("WEB_SPECIAL_OFFER", value); }
       }

       #endregion Generated Dynamic Properties
   }
 }
