/*
 * Wraps one stock record so its values can be loaded from XML and written back through a record
 * object. The constructor asks the base class for a record object named StockRecord and starts a
 * new record at once. Almost every property is a thin mapping: the getter reads a field by a fixed
 * string key through the inherited GetField and unboxes or casts it, and the setter writes through
 * SetField under the same key. The indexed Get and Set pairs reach the numbered properties by
 * building their names as strings, so those names and the declared properties must stay in step. A
 * static resource manager is shared by every instance; OpenResources stores it and
 * ReleaseResources hands it back, so callers pair the two around their work.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// Sets Product as the XML element name this class maps to, in place of the class name
    /// S50Product. Any XML read as this type must use Product as its root element name, and
    /// anything written out from this type carries that name.
    /// </summary>
    [XmlRootAttribute("Product")]
    public class S50Product : S50RecordBase
    {
        /// <summary>
        /// Typed handle on the record object created in the constructor. It is assigned once per
        /// instance and never replaced, so AddNew and Update on one instance always reach the same
        /// record object. The cast that fills it decides the type, so code relying on StockRecord
        /// members can use this field directly.
        /// </summary>
        private FenveTec.StockRecord _object;
        /// <summary>
        /// Starts false for each instance and is set to true by the first Dispose call. It is an
        /// instance field, so disposing one product does not mark any other product as disposed.
        /// </summary>
        private bool _disposed = false;
        /// <summary>
        /// Static, so one manager is shared across all instances and both static methods.
        /// OpenResources fills it through an out argument and ReleaseResources passes it back. A
        /// second OpenResources call replaces the stored manager, and ReleaseResources can then
        /// reach only the newer one through this field.
        /// </summary>
        private static SDOFileResourceManager _rm = null;

        /// <summary>
        /// Marks this instance disposed and then passes the same disposing argument on to the base
        /// class. The base call sits outside the flag check, so every Dispose call reaches
        /// S50RecordBase, including repeated ones. Any cleanup belonging to the base therefore runs
        /// on each call, and the flag only records that a call has happened.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
            }
            _disposed = true;
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds one product from the reader by handing it to the generic XML helper with this
        /// class as the type argument. The reader is passed by reference, so the helper can advance
        /// the caller's reader and even replace the variable. After the call the caller reads on
        /// from wherever the helper stopped. The integer argument is accepted for the call
        /// signature and is not passed to the helper.
        /// </summary>
        public static S50Product FromXml(ref XmlReader reader, int sdoVariant)
        {
            // A new helper is made on each call, so nothing held in one helper instance carries
            // over from one product read to the next.
            XMLBase xmlBase = new XMLBase();
            // The type argument decides which class the helper builds. If the helper builds the
            // object through the public parameterless constructor, the result already has its
            // record object and has had AddNew called before any XML value is applied.
            return xmlBase.FromXml<S50Product>(ref reader);
        }

        /// <summary>
        /// Runs the base constructor first, so whatever the base sets up is ready before
        /// CreateRecordBaseObject is called on the next line. Only after that is the record object
        /// obtained and a new record started.
        /// </summary>
        public S50Product()
            : base()
        {
            // Asks the base class for a record object by the name StockRecord and casts it to the
            // typed field. If the base returns an object of any other type, the cast throws
            // InvalidCastException and construction fails. If it returns null, the cast succeeds,
            // the field holds null, and the AddNew call that follows then fails.
            _object = (FenveTec.StockRecord)CreateRecordBaseObject("StockRecord");
            // Starts a new record straight away, so values set through the properties after
            // construction go into a fresh record. The bool result is not stored here; a caller
            // that needs it can call AddNew again through the public method.
            AddNew();
        }

        /// <summary>
        /// Names the two file resources the stock record needs; OpenResources passes exactly this
        /// list on. A new array is built on every read, so a caller that changes the returned array
        /// does not change what OpenResources or later readers get.
        /// </summary>
        public static string[] FileResources
        {
            get
            {
                return new string[] { "StockData", "StockIndex" };
            }
        }

        /// <summary>
        /// Opens the resources listed by FileResources through the base helper and keeps the
        /// manager it hands back in the static field. The bool comes straight from the base call.
        /// Since the field is shared, opening from one place makes the manager visible to every
        /// later ReleaseResources call, whichever caller makes it.
        /// </summary>
        public static bool OpenResources()
        {
            // The out argument overwrites _rm on every call, so the previously stored manager is
            // no longer reachable through this class after a second open.
            return S50Base.OpenResources(out _rm, FileResources);
        }

        /// <summary>
        /// Hands the stored manager to the base release and returns its bool unchanged. If
        /// OpenResources has never been called, the field still holds its initial null and null is
        /// what gets passed. The field is not reset afterwards, so it keeps referring to the
        /// released manager until the next open.
        /// </summary>
        public static bool ReleaseResources()
        {
            return S50Base.ReleaseResources(_rm);
        }

        /// <summary>
        /// Forwards to the record object and returns its bool unchanged. The constructor has
        /// already called this once, so a further call asks the record object for another new
        /// record.
        /// </summary>
        public bool AddNew()
        {
            return _object.AddNew();
        }

        /// <summary>
        /// Forwards to the record object and returns its bool unchanged. The values set through the
        /// properties are not checked here, and the order they were set in is not checked either.
        /// </summary>
        public bool Update()
        {
            return _object.Update();
        }
        /// <summary>
        /// Read and written as an XML attribute on the Product element, not as a child element.
        /// This is a plain auto-property held on this object; it does not go through SetField, so
        /// changing it never alters a record field.
        /// </summary>
        [XmlAttributeAttribute]
        public int Id { get; set; }

        /// <summary>
        /// Skipped entirely in XML reading and writing. Like Id and Memo, it lives only on this
        /// object and is not passed to the record.
        /// </summary>
        [XmlIgnoreAttribute]
        public string ExpRef { get; set; }

        /// <summary>
        /// Held on this object as an auto-property, not stored in the record. No code in this class
        /// passes it to SetField. The SupplierPartNumber setter reads and rewrites it, so assigning
        /// Memo after that setter has run replaces the text the setter added, and the order of
        /// assignment matters.
        /// </summary>
        public string Memo { get; set; }

        /// <summary>
        /// First of the record-backed properties: the getter reads a field by its key and unboxes
        /// it, and the setter writes the value under the same key. Unboxing must match the boxed
        /// type exactly, so a field that comes back as a boxed int makes this (short) cast throw
        /// InvalidCastException. A null field value makes an unboxing cast throw
        /// NullReferenceException; this holds for every value-type property in this class.
        /// </summary>
        public Int16 AssemblyLevel { get { return (short)GetField("ASSEMBLY_LEVEL"); } set { SetField("ASSEMBLY_LEVEL", value); } }
        /// <summary>
        /// Double properties unbox the same way, so only a boxed double passes. A boxed float or
        /// decimal from GetField makes the getter throw instead of converting.
        /// </summary>
        public Double AverageCostPrice { get { return (Double)GetField("AVERAGE_COST_PRICE"); } set { SetField("AVERAGE_COST_PRICE", value); } }
        /// <summary>
        /// The Bf and Future properties in each group sit beside twelve monthly ones. The monthly
        /// properties are declared in the order 1, 10, 11, 12, 2 and on, but each name maps to the
        /// key with the same month number, so the order of declaration has no effect.
        /// </summary>
        public Double BudgetQtySoldBf { get { return (Double)GetField("BUDGET_QTY_SOLD_BF"); } set { SetField("BUDGET_QTY_SOLD_BF", value); } }
        public Double BudgetQtySoldFuture { get { return (Double)GetField("BUDGET_QTY_SOLD_FUTURE"); } set { SetField("BUDGET_QTY_SOLD_FUTURE", value); } }
        /// <summary>
        /// Builds the property name from the index and reads it through GetProperty with this
        /// object. Index 4 gives BudgetQtySoldMth4, whose getter reads BUDGET_QTY_SOLD_MTH4. Only 1
        /// to 12 name a property declared in this class, and the name is built with no range check.
        /// The result is cast to Double, so the named property must return a boxed double.
        /// </summary>
        public Double GetBudgetQtySoldMth(Int32 index)
        {
            return (Double)GetProperty(this, "BudgetQtySoldMth" + index);
        }
        /// <summary>
        /// The setter counterpart: index 7 and value 3.5 become the name BudgetQtySoldMth7, whose
        /// setter stores 3.5 under BUDGET_QTY_SOLD_MTH7. The link is only by string, so renaming a
        /// monthly property breaks this lookup with no compile error.
        /// </summary>
        public void SetBudgetQtySoldMth(Int32 index, Double value)
        {
            SetProperty(this, "BudgetQtySoldMth" + index, value);
        }
        /// <summary>
        /// Monthly budget quantity keys use MTH followed directly by the month number, with no
        /// underscore. The indexed pair above reaches each of these by its property name.
        /// </summary>
        public Double BudgetQtySoldMth1 { get { return (Double)GetField("BUDGET_QTY_SOLD_MTH1"); } set { SetField("BUDGET_QTY_SOLD_MTH1", value); } }
        public Double BudgetQtySoldMth10 { get { return (Double)GetField("BUDGET_QTY_SOLD_MTH10"); } set { SetField("BUDGET_QTY_SOLD_MTH10", value); } }
        public Double BudgetQtySoldMth11 { get { return (Double)GetField("BUDGET_QTY_SOLD_MTH11"); } set { SetField("BUDGET_QTY_SOLD_MTH11", value); } }
        public Double BudgetQtySoldMth12 { get { return (Double)GetField("BUDGET_QTY_SOLD_MTH12"); } set { SetField("BUDGET_QTY_SOLD_MTH12", value); } }
        public Double BudgetQtySoldMth2 { get { return (Double)GetField("BUDGET_QTY_SOLD_MTH2"); } set { SetField("BUDGET_QTY_SOLD_MTH2", value); } }
        public Double BudgetQtySoldMth3 { get { return (Double)GetField("BUDGET_QTY_SOLD_MTH3"); } set { SetField("BUDGET_QTY_SOLD_MTH3", value); } }
        public Double BudgetQtySoldMth4 { get { return (Double)GetField("BUDGET_QTY_SOLD_MTH4"); } set { SetField("BUDGET_QTY_SOLD_MTH4", value); } }
        public Double BudgetQtySoldMth5 { get { return (Double)GetField("BUDGET_QTY_SOLD_MTH5"); } set { SetField("BUDGET_QTY_SOLD_MTH5", value); } }
        public Double BudgetQtySoldMth6 { get { return (Double)GetField("BUDGET_QTY_SOLD_MTH6"); } set { SetField("BUDGET_QTY_SOLD_MTH6", value); } }
        public Double BudgetQtySoldMth7 { get { return (Double)GetField("BUDGET_QTY_SOLD_MTH7"); } set { SetField("BUDGET_QTY_SOLD_MTH7", value); } }
        public Double BudgetQtySoldMth8 { get { return (Double)GetField("BUDGET_QTY_SOLD_MTH8"); } set { SetField("BUDGET_QTY_SOLD_MTH8", value); } }
        public Double BudgetQtySoldMth9 { get { return (Double)GetField("BUDGET_QTY_SOLD_MTH9"); } set { SetField("BUDGET_QTY_SOLD_MTH9", value); } }
        /// <summary>
        /// Budget sales follow the same Bf, Future and monthly pattern as budget quantities, each
        /// on its own key.
        /// </summary>
        public Double BudgetSalesBf { get { return (Double)GetField("BUDGET_SALES_BF"); } set { SetField("BUDGET_SALES_BF", value); } }
        public Double BudgetSalesFuture { get { return (Double)GetField("BUDGET_SALES_FUTURE"); } set { SetField("BUDGET_SALES_FUTURE", value); } }
        /// <summary>
        /// Index 12 gives the name BudgetSalesMth12, and its getter reads BUDGET_SALES_MTH12. An
        /// index outside 1 to 12 builds a name that no property in this class carries.
        /// </summary>
        public Double GetBudgetSalesMth(Int32 index)
        {
            return (Double)GetProperty(this, "BudgetSalesMth" + index);
        }
        /// <summary>
        /// Writes through the named property, so the value passes through that property's setter
        /// and reaches SetField under its fixed key.
        /// </summary>
        public void SetBudgetSalesMth(Int32 index, Double value)
        {
            SetProperty(this, "BudgetSalesMth" + index, value);
        }
        /// <summary>
        /// Monthly budget sales keys, reached by name through the indexed pair above.
        /// </summary>
        public Double BudgetSalesMth1 { get { return (Double)GetField("BUDGET_SALES_MTH1"); } set { SetField("BUDGET_SALES_MTH1", value); } }
        public Double BudgetSalesMth10 { get { return (Double)GetField("BUDGET_SALES_MTH10"); } set { SetField("BUDGET_SALES_MTH10", value); } }
        public Double BudgetSalesMth11 { get { return (Double)GetField("BUDGET_SALES_MTH11"); } set { SetField("BUDGET_SALES_MTH11", value); } }
        public Double BudgetSalesMth12 { get { return (Double)GetField("BUDGET_SALES_MTH12"); } set { SetField("BUDGET_SALES_MTH12", value); } }
        public Double BudgetSalesMth2 { get { return (Double)GetField("BUDGET_SALES_MTH2"); } set { SetField("BUDGET_SALES_MTH2", value); } }
        public Double BudgetSalesMth3 { get { return (Double)GetField("BUDGET_SALES_MTH3"); } set { SetField("BUDGET_SALES_MTH3", value); } }
        public Double BudgetSalesMth4 { get { return (Double)GetField("BUDGET_SALES_MTH4"); } set { SetField("BUDGET_SALES_MTH4", value); } }
        public Double BudgetSalesMth5 { get { return (Double)GetField("BUDGET_SALES_MTH5"); } set { SetField("BUDGET_SALES_MTH5", value); } }
        public Double BudgetSalesMth6 { get { return (Double)GetField("BUDGET_SALES_MTH6"); } set { SetField("BUDGET_SALES_MTH6", value); } }
        public Double BudgetSalesMth7 { get { return (Double)GetField("BUDGET_SALES_MTH7"); } set { SetField("BUDGET_SALES_MTH7", value); } }
        public Double BudgetSalesMth8 { get { return (Double)GetField("BUDGET_SALES_MTH8"); } set { SetField("BUDGET_SALES_MTH8", value); } }
        public Double BudgetSalesMth9 { get { return (Double)GetField("BUDGET_SALES_MTH9"); } set { SetField("BUDGET_SALES_MTH9", value); } }
        /// <summary>
        /// String properties use a reference cast, not unboxing. A null field value comes back as
        /// null, while a non-string value throws InvalidCastException.
        /// </summary>
        public String CommodityCode { get { return (String)GetField("COMMODITY_CODE"); } set { SetField("COMMODITY_CODE", value); } }
        /// <summary>
        /// Component codes run 1 to 50, and index 25 builds ComponentCode25. The Int32 is appended
        /// as its decimal digits, so index 5 gives ComponentCode5 and not ComponentCode05. The
        /// result is cast to String, so it follows the same null and type rules as the properties
        /// themselves.
        /// </summary>
        public String GetComponentCode(Int32 index)
        {
            return (String)GetProperty(this, "ComponentCode" + index);
        }
        /// <summary>
        /// Setting through the index goes through the named property, so the key spelling written
        /// in that property's setter is what reaches SetField.
        /// </summary>
        public void SetComponentCode(Int32 index, String value)
        {
            SetProperty(this, "ComponentCode" + index, value);
        }
        /// <summary>
        /// Component keys put an underscore before the number, unlike the monthly keys such as
        /// BUDGET_SALES_MTH1, so text-based searches across the key names need both forms.
        /// </summary>
        public String ComponentCode1 { get { return (String)GetField("COMPONENT_CODE_1"); } set { SetField("COMPONENT_CODE_1", value); } }
        public String ComponentCode2 { get { return (String)GetField("COMPONENT_CODE_2"); } set { SetField("COMPONENT_CODE_2", value); } }
        public String ComponentCode3 { get { return (String)GetField("COMPONENT_CODE_3"); } set { SetField("COMPONENT_CODE_3", value); } }
        public String ComponentCode4 { get { return (String)GetField("COMPONENT_CODE_4"); } set { SetField("COMPONENT_CODE_4", value); } }
        public String ComponentCode5 { get { return (String)GetField("COMPONENT_CODE_5"); } set { SetField("COMPONENT_CODE_5", value); } }
        public String ComponentCode6 { get { return (String)GetField("COMPONENT_CODE_6"); } set { SetField("COMPONENT_CODE_6", value); } }
        public String ComponentCode7 { get { return (String)GetField("COMPONENT_CODE_7"); } set { SetField("COMPONENT_CODE_7", value); } }
        public String ComponentCode8 { get { return (String)GetField("COMPONENT_CODE_8"); } set { SetField("COMPONENT_CODE_8", value); } }
        public String ComponentCode9 { get { return (String)GetField("COMPONENT_CODE_9"); } set { SetField("COMPONENT_CODE_9", value); } }
        public String ComponentCode10 { get { return (String)GetField("COMPONENT_CODE_10"); } set { SetField("COMPONENT_CODE_10", value); } }
        /// <summary>
        /// From 11 on, most component code keys are written in mixed case, while 20, 30 and 40 are
        /// upper case. Each key reaches GetField and SetField exactly as written, so keep every
        /// spelling unchanged when editing these lines.
        /// </summary>
        public String ComponentCode11 { get { return (String)GetField("COMPONENT_Code_11"); } set { SetField("COMPONENT_Code_11", value); } }
        public String ComponentCode12 { get { return (String)GetField("COMPONENT_Code_12"); } set { SetField("COMPONENT_Code_12", value); } }
        public String ComponentCode13 { get { return (String)GetField("COMPONENT_Code_13"); } set { SetField("COMPONENT_Code_13", value); } }
        public String ComponentCode14 { get { return (String)GetField("COMPONENT_Code_14"); } set { SetField("COMPONENT_Code_14", value); } }
        public String ComponentCode15 { get { return (String)GetField("COMPONENT_Code_15"); } set { SetField("COMPONENT_Code_15", value); } }
        public String ComponentCode16 { get { return (String)GetField("COMPONENT_Code_16"); } set { SetField("COMPONENT_Code_16", value); } }
        public String ComponentCode17 { get { return (String)GetField("COMPONENT_Code_17"); } set { SetField("COMPONENT_Code_17", value); } }
        public String ComponentCode18 { get { return (String)GetField("COMPONENT_Code_18"); } set { SetField("COMPONENT_Code_18", value); } }
        public String ComponentCode19 { get { return (String)GetField("COMPONENT_Code_19"); } set { SetField("COMPONENT_Code_19", value); } }
        /// <summary>
        /// This key is upper case while the keys around it are in mixed case. It is passed as
        /// written.
        /// </summary>
        public String ComponentCode20 { get { return (String)GetField("COMPONENT_CODE_20"); } set { SetField("COMPONENT_CODE_20", value); } }
        public String ComponentCode21 { get { return (String)GetField("COMPONENT_Code_21"); } set { SetField("COMPONENT_Code_21", value); } }
        public String ComponentCode22 { get { return (String)GetField("COMPONENT_Code_22"); } set { SetField("COMPONENT_Code_22", value); } }
        public String ComponentCode23 { get { return (String)GetField("COMPONENT_Code_23"); } set { SetField("COMPONENT_Code_23", value); } }
        public String ComponentCode24 { get { return (String)GetField("COMPONENT_Code_24"); } set { SetField("COMPONENT_Code_24", value); } }
        public String ComponentCode25 { get { return (String)GetField("COMPONENT_Code_25"); } set { SetField("COMPONENT_Code_25", value); } }
        public String ComponentCode26 { get { return (String)GetField("COMPONENT_Code_26"); } set { SetField("COMPONENT_Code_26", value); } }
        public String ComponentCode27 { get { return (String)GetField("COMPONENT_Code_27"); } set { SetField("COMPONENT_Code_27", value); } }
        public String ComponentCode28 { get { return (String)GetField("COMPONENT_Code_28"); } set { SetField("COMPONENT_Code_28", value); } }
        public String ComponentCode29 { get { return (String)GetField("COMPONENT_Code_29"); } set { SetField("COMPONENT_Code_29", value); } }
        /// <summary>
        /// Upper-case key among mixed-case neighbours, passed as written.
        /// </summary>
        public String ComponentCode30 { get { return (String)GetField("COMPONENT_CODE_30"); } set { SetField("COMPONENT_CODE_30", value); } }
        public String ComponentCode31 { get { return (String)GetField("COMPONENT_Code_31"); } set { SetField("COMPONENT_Code_31", value); } }
        public String ComponentCode32 { get { return (String)GetField("COMPONENT_Code_32"); } set { SetField("COMPONENT_Code_32", value); } }
        public String ComponentCode33 { get { return (String)GetField("COMPONENT_Code_33"); } set { SetField("COMPONENT_Code_33", value); } }
        public String ComponentCode34 { get { return (String)GetField("COMPONENT_Code_34"); } set { SetField("COMPONENT_Code_34", value); } }
        public String ComponentCode35 { get { return (String)GetField("COMPONENT_Code_35"); } set { SetField("COMPONENT_Code_35", value); } }
        public String ComponentCode36 { get { return (String)GetField("COMPONENT_Code_36"); } set { SetField("COMPONENT_Code_36", value); } }
        public String ComponentCode37 { get { return (String)GetField("COMPONENT_Code_37"); } set { SetField("COMPONENT_Code_37", value); } }
        public String ComponentCode38 { get { return (String)GetField("COMPONENT_Code_38"); } set { SetField("COMPONENT_Code_38", value); } }
        public String ComponentCode39 { get { return (String)GetField("COMPONENT_Code_39"); } set { SetField("COMPONENT_Code_39", value); } }
        /// <summary>
        /// Upper-case key among mixed-case neighbours, passed as written.
        /// </summary>
        public String ComponentCode40 { get { return (String)GetField("COMPONENT_CODE_40"); } set { SetField("COMPONENT_CODE_40", value); } }
        public String ComponentCode41 { get { return (String)GetField("COMPONENT_Code_41"); } set { SetField("COMPONENT_Code_41", value); } }
        public String ComponentCode42 { get { return (String)GetField("COMPONENT_Code_42"); } set { SetField("COMPONENT_Code_42", value); } }
        public String ComponentCode43 { get { return (String)GetField("COMPONENT_Code_43"); } set { SetField("COMPONENT_Code_43", value); } }
        public String ComponentCode44 { get { return (String)GetField("COMPONENT_Code_44"); } set { SetField("COMPONENT_Code_44", value); } }
        public String ComponentCode45 { get { return (String)GetField("COMPONENT_Code_45"); } set { SetField("COMPONENT_Code_45", value); } }
        public String ComponentCode46 { get { return (String)GetField("COMPONENT_Code_46"); } set { SetField("COMPONENT_Code_46", value); } }
        public String ComponentCode47 { get { return (String)GetField("COMPONENT_Code_47"); } set { SetField("COMPONENT_Code_47", value); } }
        public String ComponentCode48 { get { return (String)GetField("COMPONENT_Code_48"); } set { SetField("COMPONENT_Code_48", value); } }
        public String ComponentCode49 { get { return (String)GetField("COMPONENT_Code_49"); } set { SetField("COMPONENT_Code_49", value); } }
        /// <summary>
        /// The last code slot: its key is mixed case, unlike 20, 30 and 40. An index of 51 or above
        /// builds a name that no property here carries.
        /// </summary>
        public String ComponentCode50 { get { return (String)GetField("COMPONENT_Code_50"); } set { SetField("COMPONENT_Code_50", value); } }
        /// <summary>
        /// Index 9 builds ComponentQty9, whose getter reads COMPONENT_QTY_9. The fifty quantity
        /// keys are all upper case, and index 1 to 50 maps one-to-one onto the declared properties.
        /// </summary>
        public Double GetComponentQty(Int32 index)
        {
            return (Double)GetProperty(this, "ComponentQty" + index);
        }
        /// <summary>
        /// Writes through the named quantity property, so the value reaches SetField under that
        /// property's key. Index 0 or 51 names no property declared in this class.
        /// </summary>
        public void SetComponentQty(Int32 index, Double value)
        {
            SetProperty(this, "ComponentQty" + index, value);
        }
        /// <summary>
        /// Quantity keys use the same underscore-and-number form as the component code keys, all in
        /// upper case.
        /// </summary>
        public Double ComponentQty1 { get { return (Double)GetField("COMPONENT_QTY_1"); } set { SetField("COMPONENT_QTY_1", value); } }
        public Double ComponentQty2 { get { return (Double)GetField("COMPONENT_QTY_2"); } set { SetField("COMPONENT_QTY_2", value); } }
        public Double ComponentQty3 { get { return (Double)GetField("COMPONENT_QTY_3"); } set { SetField("COMPONENT_QTY_3", value); } }
        public Double ComponentQty4 { get { return (Double)GetField("COMPONENT_QTY_4"); } set { SetField("COMPONENT_QTY_4", value); } }
        public Double ComponentQty5 { get { return (Double)GetField("COMPONENT_QTY_5"); } set { SetField("COMPONENT_QTY_5", value); } }
        public Double ComponentQty6 { get { return (Double)GetField("COMPONENT_QTY_6"); } set { SetField("COMPONENT_QTY_6", value); } }
        public Double ComponentQty7 { get { return (Double)GetField("COMPONENT_QTY_7"); } set { SetField("COMPONENT_QTY_7", value); } }
        public Double ComponentQty8 { get { return (Double)GetField("COMPONENT_QTY_8"); } set { SetField("COMPONENT_QTY_8", value); } }
        public Double ComponentQty9 { get { return (Double)GetField("COMPONENT_QTY_9"); } set { SetField("COMPONENT_QTY_9", value); } }
        public Double ComponentQty10 { get { return (Double)GetField("COMPONENT_QTY_10"); } set { SetField("COMPONENT_QTY_10", value); } }
        public Double ComponentQty11 { get { return (Double)GetField("COMPONENT_QTY_11"); } set { SetField("COMPONENT_QTY_11", value); } }
        public Double ComponentQty12 { get { return (Double)GetField("COMPONENT_QTY_12"); } set { SetField("COMPONENT_QTY_12", value); } }
        public Double ComponentQty13 { get { return (Double)GetField("COMPONENT_QTY_13"); } set { SetField("COMPONENT_QTY_13", value); } }
        public Double ComponentQty14 { get { return (Double)GetField("COMPONENT_QTY_14"); } set { SetField("COMPONENT_QTY_14", value); } }
        public Double ComponentQty15 { get { return (Double)GetField("COMPONENT_QTY_15"); } set { SetField("COMPONENT_QTY_15", value); } }
        public Double ComponentQty16 { get { return (Double)GetField("COMPONENT_QTY_16"); } set { SetField("COMPONENT_QTY_16", value); } }
        public Double ComponentQty17 { get { return (Double)GetField("COMPONENT_QTY_17"); } set { SetField("COMPONENT_QTY_17", value); } }
        public Double ComponentQty18 { get { return (Double)GetField("COMPONENT_QTY_18"); } set { SetField("COMPONENT_QTY_18", value); } }
        public Double ComponentQty19 { get { return (Double)GetField("COMPONENT_QTY_19"); } set { SetField("COMPONENT_QTY_19", value); } }
        public Double ComponentQty20 { get { return (Double)GetField("COMPONENT_QTY_20"); } set { SetField("COMPONENT_QTY_20", value); } }
        public Double ComponentQty21 { get { return (Double)GetField("COMPONENT_QTY_21"); } set { SetField("COMPONENT_QTY_21", value); } }
        public Double ComponentQty22 { get { return (Double)GetField("COMPONENT_QTY_22"); } set { SetField("COMPONENT_QTY_22", value); } }
        public Double ComponentQty23 { get { return (Double)GetField("COMPONENT_QTY_23"); } set { SetField("COMPONENT_QTY_23", value); } }
        public Double ComponentQty24 { get { return (Double)GetField("COMPONENT_QTY_24"); } set { SetField("COMPONENT_QTY_24", value); } }
        public Double ComponentQty25 { get { return (Double)GetField("COMPONENT_QTY_25"); } set { SetField("COMPONENT_QTY_25", value); } }
        public Double ComponentQty26 { get { return (Double)GetField("COMPONENT_QTY_26"); } set { SetField("COMPONENT_QTY_26", value); } }
        public Double ComponentQty27 { get { return (Double)GetField("COMPONENT_QTY_27"); } set { SetField("COMPONENT_QTY_27", value); } }
        public Double ComponentQty28 { get { return (Double)GetField("COMPONENT_QTY_28"); } set { SetField("COMPONENT_QTY_28", value); } }
        public Double ComponentQty29 { get { return (Double)GetField("COMPONENT_QTY_29"); } set { SetField("COMPONENT_QTY_29", value); } }
        public Double ComponentQty30 { get { return (Double)GetField("COMPONENT_QTY_30"); } set { SetField("COMPONENT_QTY_30", value); } }
        public Double ComponentQty31 { get { return (Double)GetField("COMPONENT_QTY_31"); } set { SetField("COMPONENT_QTY_31", value); } }
        public Double ComponentQty32 { get { return (Double)GetField("COMPONENT_QTY_32"); } set { SetField("COMPONENT_QTY_32", value); } }
        public Double ComponentQty33 { get { return (Double)GetField("COMPONENT_QTY_33"); } set { SetField("COMPONENT_QTY_33", value); } }
        public Double ComponentQty34 { get { return (Double)GetField("COMPONENT_QTY_34"); } set { SetField("COMPONENT_QTY_34", value); } }
        public Double ComponentQty35 { get { return (Double)GetField("COMPONENT_QTY_35"); } set { SetField("COMPONENT_QTY_35", value); } }
        public Double ComponentQty36 { get { return (Double)GetField("COMPONENT_QTY_36"); } set { SetField("COMPONENT_QTY_36", value); } }
        public Double ComponentQty37 { get { return (Double)GetField("COMPONENT_QTY_37"); } set { SetField("COMPONENT_QTY_37", value); } }
        public Double ComponentQty38 { get { return (Double)GetField("COMPONENT_QTY_38"); } set { SetField("COMPONENT_QTY_38", value); } }
        public Double ComponentQty39 { get { return (Double)GetField("COMPONENT_QTY_39"); } set { SetField("COMPONENT_QTY_39", value); } }
        public Double ComponentQty40 { get { return (Double)GetField("COMPONENT_QTY_40"); } set { SetField("COMPONENT_QTY_40", value); } }
        public Double ComponentQty41 { get { return (Double)GetField("COMPONENT_QTY_41"); } set { SetField("COMPONENT_QTY_41", value); } }
        public Double ComponentQty42 { get { return (Double)GetField("COMPONENT_QTY_42"); } set { SetField("COMPONENT_QTY_42", value); } }
        public Double ComponentQty43 { get { return (Double)GetField("COMPONENT_QTY_43"); } set { SetField("COMPONENT_QTY_43", value); } }
        public Double ComponentQty44 { get { return (Double)GetField("COMPONENT_QTY_44"); } set { SetField("COMPONENT_QTY_44", value); } }
        public Double ComponentQty45 { get { return (Double)GetField("COMPONENT_QTY_45"); } set { SetField("COMPONENT_QTY_45", value); } }
        public Double ComponentQty46 { get { return (Double)GetField("COMPONENT_QTY_46"); } set { SetField("COMPONENT_QTY_46", value); } }
        public Double ComponentQty47 { get { return (Double)GetField("COMPONENT_QTY_47"); } set { SetField("COMPONENT_QTY_47", value); } }
        public Double ComponentQty48 { get { return (Double)GetField("COMPONENT_QTY_48"); } set { SetField("COMPONENT_QTY_48", value); } }
        public Double ComponentQty49 { get { return (Double)GetField("COMPONENT_QTY_49"); } set { SetField("COMPONENT_QTY_49", value); } }
        public Double ComponentQty50 { get { return (Double)GetField("COMPONENT_QTY_50"); } set { SetField("COMPONENT_QTY_50", value); } }
        /// <summary>
        /// Cost figures use the same Bf, Future and monthly layout as the sales groups.
        /// </summary>
        public Double CostBf { get { return (Double)GetField("COST_BF"); } set { SetField("COST_BF", value); } }
        public Double CostFuture { get { return (Double)GetField("COST_FUTURE"); } set { SetField("COST_FUTURE", value); } }
        /// <summary>
        /// Index 3 builds CostMth3, whose getter reads COST_MTH3. Index 0 would build CostMth0,
        /// which no property here carries.
        /// </summary>
        public Double GetCostMth(Int32 index)
        {
            return (Double)GetProperty(this, "CostMth" + index);
        }
        /// <summary>
        /// Writes through the named monthly cost property and its key. The name is built the same
        /// way as in the getter.
        /// </summary>
        public void SetCostMth(Int32 index, Double value)
        {
            SetProperty(this, "CostMth" + index, value);
        }
        /// <summary>
        /// Monthly cost keys, reached by name through the indexed pair above.
        /// </summary>
        public Double CostMth1 { get { return (Double)GetField("COST_MTH1"); } set { SetField("COST_MTH1", value); } }
        public Double CostMth10 { get { return (Double)GetField("COST_MTH10"); } set { SetField("COST_MTH10", value); } }
        public Double CostMth11 { get { return (Double)GetField("COST_MTH11"); } set { SetField("COST_MTH11", value); } }
        public Double CostMth12 { get { return (Double)GetField("COST_MTH12"); } set { SetField("COST_MTH12", value); } }
        public Double CostMth2 { get { return (Double)GetField("COST_MTH2"); } set { SetField("COST_MTH2", value); } }
        public Double CostMth3 { get { return (Double)GetField("COST_MTH3"); } set { SetField("COST_MTH3", value); } }
        public Double CostMth4 { get { return (Double)GetField("COST_MTH4"); } set { SetField("COST_MTH4", value); } }
        public Double CostMth5 { get { return (Double)GetField("COST_MTH5"); } set { SetField("COST_MTH5", value); } }
        public Double CostMth6 { get { return (Double)GetField("COST_MTH6"); } set { SetField("COST_MTH6", value); } }
        public Double CostMth7 { get { return (Double)GetField("COST_MTH7"); } set { SetField("COST_MTH7", value); } }
        public Double CostMth8 { get { return (Double)GetField("COST_MTH8"); } set { SetField("COST_MTH8", value); } }
        public Double CostMth9 { get { return (Double)GetField("COST_MTH9"); } set { SetField("COST_MTH9", value); } }
        /// <summary>
        /// The property name and the key differ here: CountryOfOrigin reads and writes
        /// COUNTRY_CODE_OF_ORIGIN. A search for one name will not find the other.
        /// </summary>
        public String CountryOfOrigin { get { return (String)GetField("COUNTRY_CODE_OF_ORIGIN"); } set { SetField("COUNTRY_CODE_OF_ORIGIN", value); } }
        /// <summary>
        /// There are only three custom slots, so only indexes 1 to 3 match a declared property.
        /// Index 2 builds Custom2, whose getter reads CUSTOM_2.
        /// </summary>
        public String GetCustom(Int32 index)
        {
            return (String)GetProperty(this, "Custom" + index);
        }
        /// <summary>
        /// Writes through the named custom property, so the value reaches SetField under CUSTOM_
        /// followed by the index.
        /// </summary>
        public void SetCustom(Int32 index, String value)
        {
            SetProperty(this, "Custom" + index, value);
        }
        public String Custom1 { get { return (String)GetField("CUSTOM_1"); } set { SetField("CUSTOM_1", value); } }
        public String Custom2 { get { return (String)GetField("CUSTOM_2"); } set { SetField("CUSTOM_2", value); } }
        public String Custom3 { get { return (String)GetField("CUSTOM_3"); } set { SetField("CUSTOM_3", value); } }
        /// <summary>
        /// Int16 flags unbox a short. The setter passes the Int16 on as it is, so the field
        /// receives a boxed short.
        /// </summary>
        public Int16 DeletedFlag { get { return (short)GetField("DELETED_FLAG"); } set { SetField("DELETED_FLAG", value); } }
        public Int16 DeptNumber { get { return (short)GetField("DEPT_NUMBER"); } set { SetField("DEPT_NUMBER", value); } }
        public String Description { get { return (String)GetField("DESCRIPTION"); } set { SetField("DESCRIPTION", value); } }
        /// <summary>
        /// Five discount groups, A to E, each have ten levels, and each level has a quantity and a
        /// rate key. The declaration order puts level 10 before level 1, but every name maps to the
        /// key with the matching letter and level.
        /// </summary>
        public Double DiscALevel10Qty { get { return (Double)GetField("DISC_A_LEVEL_10_QTY"); } set { SetField("DISC_A_LEVEL_10_QTY", value); } }
        public Double DiscALevel10Rate { get { return (Double)GetField("DISC_A_LEVEL_10_RATE"); } set { SetField("DISC_A_LEVEL_10_RATE", value); } }
        public Double DiscALevel1Qty { get { return (Double)GetField("DISC_A_LEVEL_1_QTY"); } set { SetField("DISC_A_LEVEL_1_QTY", value); } }
        public Double DiscALevel1Rate { get { return (Double)GetField("DISC_A_LEVEL_1_RATE"); } set { SetField("DISC_A_LEVEL_1_RATE", value); } }
        public Double DiscALevel2Qty { get { return (Double)GetField("DISC_A_LEVEL_2_QTY"); } set { SetField("DISC_A_LEVEL_2_QTY", value); } }
        public Double DiscALevel2Rate { get { return (Double)GetField("DISC_A_LEVEL_2_RATE"); } set { SetField("DISC_A_LEVEL_2_RATE", value); } }
        public Double DiscALevel3Qty { get { return (Double)GetField("DISC_A_LEVEL_3_QTY"); } set { SetField("DISC_A_LEVEL_3_QTY", value); } }
        public Double DiscALevel3Rate { get { return (Double)GetField("DISC_A_LEVEL_3_RATE"); } set { SetField("DISC_A_LEVEL_3_RATE", value); } }
        public Double DiscALevel4Qty { get { return (Double)GetField("DISC_A_LEVEL_4_QTY"); } set { SetField("DISC_A_LEVEL_4_QTY", value); } }
        public Double DiscALevel4Rate { get { return (Double)GetField("DISC_A_LEVEL_4_RATE"); } set { SetField("DISC_A_LEVEL_4_RATE", value); } }
        public Double DiscALevel5Qty { get { return (Double)GetField("DISC_A_LEVEL_5_QTY"); } set { SetField("DISC_A_LEVEL_5_QTY", value); } }
        public Double DiscALevel5Rate { get { return (Double)GetField("DISC_A_LEVEL_5_RATE"); } set { SetField("DISC_A_LEVEL_5_RATE", value); } }
        public Double DiscALevel6Qty { get { return (Double)GetField("DISC_A_LEVEL_6_QTY"); } set { SetField("DISC_A_LEVEL_6_QTY", value); } }
        public Double DiscALevel6Rate { get { return (Double)GetField("DISC_A_LEVEL_6_RATE"); } set { SetField("DISC_A_LEVEL_6_RATE", value); } }
        public Double DiscALevel7Qty { get { return (Double)GetField("DISC_A_LEVEL_7_QTY"); } set { SetField("DISC_A_LEVEL_7_QTY", value); } }
        public Double DiscALevel7Rate { get { return (Double)GetField("DISC_A_LEVEL_7_RATE"); } set { SetField("DISC_A_LEVEL_7_RATE", value); } }
        public Double DiscALevel8Qty { get { return (Double)GetField("DISC_A_LEVEL_8_QTY"); } set { SetField("DISC_A_LEVEL_8_QTY", value); } }
        public Double DiscALevel8Rate { get { return (Double)GetField("DISC_A_LEVEL_8_RATE"); } set { SetField("DISC_A_LEVEL_8_RATE", value); } }
        public Double DiscALevel9Qty { get { return (Double)GetField("DISC_A_LEVEL_9_QTY"); } set { SetField("DISC_A_LEVEL_9_QTY", value); } }
        public Double DiscALevel9Rate { get { return (Double)GetField("DISC_A_LEVEL_9_RATE"); } set { SetField("DISC_A_LEVEL_9_RATE", value); } }
        /// <summary>
        /// Group B repeats the level layout of group A on its own keys.
        /// </summary>
        public Double DiscBLevel10Qty { get { return (Double)GetField("DISC_B_LEVEL_10_QTY"); } set { SetField("DISC_B_LEVEL_10_QTY", value); } }
        public Double DiscBLevel10Rate { get { return (Double)GetField("DISC_B_LEVEL_10_RATE"); } set { SetField("DISC_B_LEVEL_10_RATE", value); } }
        public Double DiscBLevel1Qty { get { return (Double)GetField("DISC_B_LEVEL_1_QTY"); } set { SetField("DISC_B_LEVEL_1_QTY", value); } }
        public Double DiscBLevel1Rate { get { return (Double)GetField("DISC_B_LEVEL_1_RATE"); } set { SetField("DISC_B_LEVEL_1_RATE", value); } }
        public Double DiscBLevel2Qty { get { return (Double)GetField("DISC_B_LEVEL_2_QTY"); } set { SetField("DISC_B_LEVEL_2_QTY", value); } }
        public Double DiscBLevel2Rate { get { return (Double)GetField("DISC_B_LEVEL_2_RATE"); } set { SetField("DISC_B_LEVEL_2_RATE", value); } }
        public Double DiscBLevel3Qty { get { return (Double)GetField("DISC_B_LEVEL_3_QTY"); } set { SetField("DISC_B_LEVEL_3_QTY", value); } }
        public Double DiscBLevel3Rate { get { return (Double)GetField("DISC_B_LEVEL_3_RATE"); } set { SetField("DISC_B_LEVEL_3_RATE", value); } }
        public Double DiscBLevel4Qty { get { return (Double)GetField("DISC_B_LEVEL_4_QTY"); } set { SetField("DISC_B_LEVEL_4_QTY", value); } }
        public Double DiscBLevel4Rate { get { return (Double)GetField("DISC_B_LEVEL_4_RATE"); } set { SetField("DISC_B_LEVEL_4_RATE", value); } }
        public Double DiscBLevel5Qty { get { return (Double)GetField("DISC_B_LEVEL_5_QTY"); } set { SetField("DISC_B_LEVEL_5_QTY", value); } }
        public Double DiscBLevel5Rate { get { return (Double)GetField("DISC_B_LEVEL_5_RATE"); } set { SetField("DISC_B_LEVEL_5_RATE", value); } }
        public Double DiscBLevel6Qty { get { return (Double)GetField("DISC_B_LEVEL_6_QTY"); } set { SetField("DISC_B_LEVEL_6_QTY", value); } }
        public Double DiscBLevel6Rate { get { return (Double)GetField("DISC_B_LEVEL_6_RATE"); } set { SetField("DISC_B_LEVEL_6_RATE", value); } }
        public Double DiscBLevel7Qty { get { return (Double)GetField("DISC_B_LEVEL_7_QTY"); } set { SetField("DISC_B_LEVEL_7_QTY", value); } }
        public Double DiscBLevel7Rate { get { return (Double)GetField("DISC_B_LEVEL_7_RATE"); } set { SetField("DISC_B_LEVEL_7_RATE", value); } }
        public Double DiscBLevel8Qty { get { return (Double)GetField("DISC_B_LEVEL_8_QTY"); } set { SetField("DISC_B_LEVEL_8_QTY", value); } }
        public Double DiscBLevel8Rate { get { return (Double)GetField("DISC_B_LEVEL_8_RATE"); } set { SetField("DISC_B_LEVEL_8_RATE", value); } }
        public Double DiscBLevel9Qty { get { return (Double)GetField("DISC_B_LEVEL_9_QTY"); } set { SetField("DISC_B_LEVEL_9_QTY", value); } }
        public Double DiscBLevel9Rate { get { return (Double)GetField("DISC_B_LEVEL_9_RATE"); } set { SetField("DISC_B_LEVEL_9_RATE", value); } }
        /// <summary>
        /// Group C repeats the same layout on its own keys.
        /// </summary>
        public Double DiscCLevel10Qty { get { return (Double)GetField("DISC_C_LEVEL_10_QTY"); } set { SetField("DISC_C_LEVEL_10_QTY", value); } }
        public Double DiscCLevel10Rate { get { return (Double)GetField("DISC_C_LEVEL_10_RATE"); } set { SetField("DISC_C_LEVEL_10_RATE", value); } }
        public Double DiscCLevel1Qty { get { return (Double)GetField("DISC_C_LEVEL_1_QTY"); } set { SetField("DISC_C_LEVEL_1_QTY", value); } }
        public Double DiscCLevel1Rate { get { return (Double)GetField("DISC_C_LEVEL_1_RATE"); } set { SetField("DISC_C_LEVEL_1_RATE", value); } }
        public Double DiscCLevel2Qty { get { return (Double)GetField("DISC_C_LEVEL_2_QTY"); } set { SetField("DISC_C_LEVEL_2_QTY", value); } }
        public Double DiscCLevel2Rate { get { return (Double)GetField("DISC_C_LEVEL_2_RATE"); } set { SetField("DISC_C_LEVEL_2_RATE", value); } }
        public Double DiscCLevel3Qty { get { return (Double)GetField("DISC_C_LEVEL_3_QTY"); } set { SetField("DISC_C_LEVEL_3_QTY", value); } }
        public Double DiscCLevel3Rate { get { return (Double)GetField("DISC_C_LEVEL_3_RATE"); } set { SetField("DISC_C_LEVEL_3_RATE", value); } }
        public Double DiscCLevel4Qty { get { return (Double)GetField("DISC_C_LEVEL_4_QTY"); } set { SetField("DISC_C_LEVEL_4_QTY", value); } }
        public Double DiscCLevel4Rate { get { return (Double)GetField("DISC_C_LEVEL_4_RATE"); } set { SetField("DISC_C_LEVEL_4_RATE", value); } }
        public Double DiscCLevel5Qty { get { return (Double)GetField("DISC_C_LEVEL_5_QTY"); } set { SetField("DISC_C_LEVEL_5_QTY", value); } }
        public Double DiscCLevel5Rate { get { return (Double)GetField("DISC_C_LEVEL_5_RATE"); } set { SetField("DISC_C_LEVEL_5_RATE", value); } }
        public Double DiscCLevel6Qty { get { return (Double)GetField("DISC_C_LEVEL_6_QTY"); } set { SetField("DISC_C_LEVEL_6_QTY", value); } }
        public Double DiscCLevel6Rate { get { return (Double)GetField("DISC_C_LEVEL_6_RATE"); } set { SetField("DISC_C_LEVEL_6_RATE", value); } }
        public Double DiscCLevel7Qty { get { return (Double)GetField("DISC_C_LEVEL_7_QTY"); } set { SetField("DISC_C_LEVEL_7_QTY", value); } }
        public Double DiscCLevel7Rate { get { return (Double)GetField("DISC_C_LEVEL_7_RATE"); } set { SetField("DISC_C_LEVEL_7_RATE", value); } }
        public Double DiscCLevel8Qty { get { return (Double)GetField("DISC_C_LEVEL_8_QTY"); } set { SetField("DISC_C_LEVEL_8_QTY", value); } }
        public Double DiscCLevel8Rate { get { return (Double)GetField("DISC_C_LEVEL_8_RATE"); } set { SetField("DISC_C_LEVEL_8_RATE", value); } }
        public Double DiscCLevel9Qty { get { return (Double)GetField("DISC_C_LEVEL_9_QTY"); } set { SetField("DISC_C_LEVEL_9_QTY", value); } }
        public Double DiscCLevel9Rate { get { return (Double)GetField("DISC_C_LEVEL_9_RATE"); } set { SetField("DISC_C_LEVEL_9_RATE", value); } }
        /// <summary>
        /// Group D repeats the same layout on its own keys.
        /// </summary>
        public Double DiscDLevel10Qty { get { return (Double)GetField("DISC_D_LEVEL_10_QTY"); } set { SetField("DISC_D_LEVEL_10_QTY", value); } }
        public Double DiscDLevel10Rate { get { return (Double)GetField("DISC_D_LEVEL_10_RATE"); } set { SetField("DISC_D_LEVEL_10_RATE", value); } }
        public Double DiscDLevel1Qty { get { return (Double)GetField("DISC_D_LEVEL_1_QTY"); } set { SetField("DISC_D_LEVEL_1_QTY", value); } }
        public Double DiscDLevel1Rate { get { return (Double)GetField("DISC_D_LEVEL_1_RATE"); } set { SetField("DISC_D_LEVEL_1_RATE", value); } }
        public Double DiscDLevel2Qty { get { return (Double)GetField("DISC_D_LEVEL_2_QTY"); } set { SetField("DISC_D_LEVEL_2_QTY", value); } }
        public Double DiscDLevel2Rate { get { return (Double)GetField("DISC_D_LEVEL_2_RATE"); } set { SetField("DISC_D_LEVEL_2_RATE", value); } }
        public Double DiscDLevel3Qty { get { return (Double)GetField("DISC_D_LEVEL_3_QTY"); } set { SetField("DISC_D_LEVEL_3_QTY", value); } }
        public Double DiscDLevel3Rate { get { return (Double)GetField("DISC_D_LEVEL_3_RATE"); } set { SetField("DISC_D_LEVEL_3_RATE", value); } }
        public Double DiscDLevel4Qty { get { return (Double)GetField("DISC_D_LEVEL_4_QTY"); } set { SetField("DISC_D_LEVEL_4_QTY", value); } }
        public Double DiscDLevel4Rate { get { return (Double)GetField("DISC_D_LEVEL_4_RATE"); } set { SetField("DISC_D_LEVEL_4_RATE", value); } }
        public Double DiscDLevel5Qty { get { return (Double)GetField("DISC_D_LEVEL_5_QTY"); } set { SetField("DISC_D_LEVEL_5_QTY", value); } }
        public Double DiscDLevel5Rate { get { return (Double)GetField("DISC_D_LEVEL_5_RATE"); } set { SetField("DISC_D_LEVEL_5_RATE", value); } }
        public Double DiscDLevel6Qty { get { return (Double)GetField("DISC_D_LEVEL_6_QTY"); } set { SetField("DISC_D_LEVEL_6_QTY", value); } }
        public Double DiscDLevel6Rate { get { return (Double)GetField("DISC_D_LEVEL_6_RATE"); } set { SetField("DISC_D_LEVEL_6_RATE", value); } }
        public Double DiscDLevel7Qty { get { return (Double)GetField("DISC_D_LEVEL_7_QTY"); } set { SetField("DISC_D_LEVEL_7_QTY", value); } }
        public Double DiscDLevel7Rate { get { return (Double)GetField("DISC_D_LEVEL_7_RATE"); } set { SetField("DISC_D_LEVEL_7_RATE", value); } }
        public Double DiscDLevel8Qty { get { return (Double)GetField("DISC_D_LEVEL_8_QTY"); } set { SetField("DISC_D_LEVEL_8_QTY", value); } }
        public Double DiscDLevel8Rate { get { return (Double)GetField("DISC_D_LEVEL_8_RATE"); } set { SetField("DISC_D_LEVEL_8_RATE", value); } }
        public Double DiscDLevel9Qty { get { return (Double)GetField("DISC_D_LEVEL_9_QTY"); } set { SetField("DISC_D_LEVEL_9_QTY", value); } }
        public Double DiscDLevel9Rate { get { return (Double)GetField("DISC_D_LEVEL_9_RATE"); } set { SetField("DISC_D_LEVEL_9_RATE", value); } }
        /// <summary>
        /// Group E repeats the same layout on its own keys.
        /// </summary>
        public Double DiscELevel10Qty { get { return (Double)GetField("DISC_E_LEVEL_10_QTY"); } set { SetField("DISC_E_LEVEL_10_QTY", value); } }
        public Double DiscELevel10Rate { get { return (Double)GetField("DISC_E_LEVEL_10_RATE"); } set { SetField("DISC_E_LEVEL_10_RATE", value); } }
        public Double DiscELevel1Qty { get { return (Double)GetField("DISC_E_LEVEL_1_QTY"); } set { SetField("DISC_E_LEVEL_1_QTY", value); } }
        public Double DiscELevel1Rate { get { return (Double)GetField("DISC_E_LEVEL_1_RATE"); } set { SetField("DISC_E_LEVEL_1_RATE", value); } }
        public Double DiscELevel2Qty { get { return (Double)GetField("DISC_E_LEVEL_2_QTY"); } set { SetField("DISC_E_LEVEL_2_QTY", value); } }
        public Double DiscELevel2Rate { get { return (Double)GetField("DISC_E_LEVEL_2_RATE"); } set { SetField("DISC_E_LEVEL_2_RATE", value); } }
        public Double DiscELevel3Qty { get { return (Double)GetField("DISC_E_LEVEL_3_QTY"); } set { SetField("DISC_E_LEVEL_3_QTY", value); } }
        public Double DiscELevel3Rate { get { return (Double)GetField("DISC_E_LEVEL_3_RATE"); } set { SetField("DISC_E_LEVEL_3_RATE", value); } }
        public Double DiscELevel4Qty { get { return (Double)GetField("DISC_E_LEVEL_4_QTY"); } set { SetField("DISC_E_LEVEL_4_QTY", value); } }
        public Double DiscELevel4Rate { get { return (Double)GetField("DISC_E_LEVEL_4_RATE"); } set { SetField("DISC_E_LEVEL_4_RATE", value); } }
        public Double DiscELevel5Qty { get { return (Double)GetField("DISC_E_LEVEL_5_QTY"); } set { SetField("DISC_E_LEVEL_5_QTY", value); } }
        public Double DiscELevel5Rate { get { return (Double)GetField("DISC_E_LEVEL_5_RATE"); } set { SetField("DISC_E_LEVEL_5_RATE", value); } }
        public Double DiscELevel6Qty { get { return (Double)GetField("DISC_E_LEVEL_6_QTY"); } set { SetField("DISC_E_LEVEL_6_QTY", value); } }
        public Double DiscELevel6Rate { get { return (Double)GetField("DISC_E_LEVEL_6_RATE"); } set { SetField("DISC_E_LEVEL_6_RATE", value); } }
        public Double DiscELevel7Qty { get { return (Double)GetField("DISC_E_LEVEL_7_QTY"); } set { SetField("DISC_E_LEVEL_7_QTY", value); } }
        public Double DiscELevel7Rate { get { return (Double)GetField("DISC_E_LEVEL_7_RATE"); } set { SetField("DISC_E_LEVEL_7_RATE", value); } }
        public Double DiscELevel8Qty { get { return (Double)GetField("DISC_E_LEVEL_8_QTY"); } set { SetField("DISC_E_LEVEL_8_QTY", value); } }
        public Double DiscELevel8Rate { get { return (Double)GetField("DISC_E_LEVEL_8_RATE"); } set { SetField("DISC_E_LEVEL_8_RATE", value); } }
        public Double DiscELevel9Qty { get { return (Double)GetField("DISC_E_LEVEL_9_QTY"); } set { SetField("DISC_E_LEVEL_9_QTY", value); } }
        public Double DiscELevel9Rate { get { return (Double)GetField("DISC_E_LEVEL_9_RATE"); } set { SetField("DISC_E_LEVEL_9_RATE", value); } }
        /// <summary>
        /// Int32 properties unbox an int, so a field that comes back as a boxed short or long
        /// throws rather than widening.
        /// </summary>
        public Int32 ExternalUsage { get { return (int)GetField("EXTERNAL_USAGE"); } set { SetField("EXTERNAL_USAGE", value); } }
        public Int32 FirstTran { get { return (int)GetField("FIRST_TRAN"); } set { SetField("FIRST_TRAN", value); } }
        /// <summary>
        /// Byte properties unbox a byte, and the setter stores the byte as it is.
        /// </summary>
        public Byte IgnoreStkLvlFlag { get { return (byte)GetField("IGNORE_STK_LVL_FLAG"); } set { SetField("IGNORE_STK_LVL_FLAG", value); } }
        /// <summary>
        /// The only property whose type differs from the type it unboxes. The getter unboxes an
        /// sbyte and widens it, so a stored -1 reads as -1. The setter narrows the Int16 to sbyte;
        /// in an unchecked context 200 becomes -56 and 300 becomes 44. The property therefore holds
        /// only -128 to 127 faithfully.
        /// </summary>
        public Int16 InactiveFlag { get { return (sbyte)GetField("INACTIVE_FLAG"); } set { SetField("INACTIVE_FLAG", (sbyte)value); } }
        public String IntrastatCommodityCode { get { return (String)GetField("INTRASTAT_COMMODITY_CODE"); } set { SetField("INTRASTAT_COMMODITY_CODE", value); } }
        /// <summary>
        /// Unboxes a byte, the same as the other Byte properties.
        /// </summary>
        public Byte ItemType { get { return (byte)GetField("ITEM_TYPE"); } set { SetField("ITEM_TYPE", value); } }
        public Double LastCostDiscount { get { return (Double)GetField("LAST_COST_DISCOUNT"); } set { SetField("LAST_COST_DISCOUNT", value); } }
        public Double LastOrderQuantity { get { return (Double)GetField("LAST_ORDER_QUANTITY"); } set { SetField("LAST_ORDER_QUANTITY", value); } }
        /// <summary>
        /// DateTime fields unbox the same way; a null field value throws NullReferenceException
        /// rather than giving a default date.
        /// </summary>
        public DateTime LastPurchaseDate { get { return (DateTime)GetField("LAST_PURCHASE_DATE"); } set { SetField("LAST_PURCHASE_DATE", value); } }
        public Double LastPurchasePrice { get { return (Double)GetField("LAST_PURCHASE_PRICE"); } set { SetField("LAST_PURCHASE_PRICE", value); } }
        public DateTime LastSaleDate { get { return (DateTime)GetField("LAST_SALE_DATE"); } set { SetField("LAST_SALE_DATE", value); } }
        public Int32 LastTran { get { return (int)GetField("LAST_TRAN"); } set { SetField("LAST_TRAN", value); } }
        public DateTime LastUpdated { get { return (DateTime)GetField("LAST_UPDATED"); } set { SetField("LAST_UPDATED", value); } }
        /// <summary>
        /// Int16 property mapped to its own key, using the same unboxing rule as the other Int16
        /// properties.
        /// </summary>
        public Int16 LinkLevel { get { return (short)GetField("LINK_LEVEL"); } set { SetField("LINK_LEVEL", value); } }
        public String Location { get { return (String)GetField("LOCATION"); } set { SetField("LOCATION", value); } }
        public Int32 NoOfTran { get { return (int)GetField("NO_OF_TRAN"); } set { SetField("NO_OF_TRAN", value); } }
        /// <summary>
        /// String property using a reference cast, like the other string properties.
        /// </summary>
        public String NominalCode { get { return (String)GetField("NOMINAL_CODE"); } set { SetField("NOMINAL_CODE", value); } }
        /// <summary>
        /// Prior year cost uses the same Bf, Future and monthly layout as the current year cost
        /// group.
        /// </summary>
        public Double PriorYrCostBf { get { return (Double)GetField("PRIOR_YR_COST_BF"); } set { SetField("PRIOR_YR_COST_BF", value); } }
        public Double PriorYrCostFuture { get { return (Double)GetField("PRIOR_YR_COST_FUTURE"); } set { SetField("PRIOR_YR_COST_FUTURE", value); } }
        /// <summary>
        /// Index 6 builds PriorYrCostMth6, whose getter reads PRIOR_YR_COST_MTH6. This is the same
        /// string-built lookup as the other monthly groups, valid for 1 to 12.
        /// </summary>
        public Double GetPriorYrCostMth(Int32 index)
        {
            return (Double)GetProperty(this, "PriorYrCostMth" + index);
        }
        /// <summary>
        /// Writes through the named prior year monthly cost property and its key.
        /// </summary>
        public void SetPriorYrCostMth(Int32 index, Double value)
        {
            SetProperty(this, "PriorYrCostMth" + index, value);
        }
        public Double PriorYrCostMth1 { get { return (Double)GetField("PRIOR_YR_COST_MTH1"); } set { SetField("PRIOR_YR_COST_MTH1", value); } }
        public Double PriorYrCostMth10 { get { return (Double)GetField("PRIOR_YR_COST_MTH10"); } set { SetField("PRIOR_YR_COST_MTH10", value); } }
        public Double PriorYrCostMth11 { get { return (Double)GetField("PRIOR_YR_COST_MTH11"); } set { SetField("PRIOR_YR_COST_MTH11", value); } }
        public Double PriorYrCostMth12 { get { return (Double)GetField("PRIOR_YR_COST_MTH12"); } set { SetField("PRIOR_YR_COST_MTH12", value); } }
        public Double PriorYrCostMth2 { get { return (Double)GetField("PRIOR_YR_COST_MTH2"); } set { SetField("PRIOR_YR_COST_MTH2", value); } }
        public Double PriorYrCostMth3 { get { return (Double)GetField("PRIOR_YR_COST_MTH3"); } set { SetField("PRIOR_YR_COST_MTH3", value); } }
        public Double PriorYrCostMth4 { get { return (Double)GetField("PRIOR_YR_COST_MTH4"); } set { SetField("PRIOR_YR_COST_MTH4", value); } }
        public Double PriorYrCostMth5 { get { return (Double)GetField("PRIOR_YR_COST_MTH5"); } set { SetField("PRIOR_YR_COST_MTH5", value); } }
        public Double PriorYrCostMth6 { get { return (Double)GetField("PRIOR_YR_COST_MTH6"); } set { SetField("PRIOR_YR_COST_MTH6", value); } }
        public Double PriorYrCostMth7 { get { return (Double)GetField("PRIOR_YR_COST_MTH7"); } set { SetField("PRIOR_YR_COST_MTH7", value); } }
        public Double PriorYrCostMth8 { get { return (Double)GetField("PRIOR_YR_COST_MTH8"); } set { SetField("PRIOR_YR_COST_MTH8", value); } }
        public Double PriorYrCostMth9 { get { return (Double)GetField("PRIOR_YR_COST_MTH9"); } set { SetField("PRIOR_YR_COST_MTH9", value); } }
        /// <summary>
        /// Prior year sold quantities follow the same layout as the current ones.
        /// </summary>
        public Double PriorYrQtySoldBf { get { return (Double)GetField("PRIOR_YR_QTY_SOLD_BF"); } set { SetField("PRIOR_YR_QTY_SOLD_BF", value); } }
        public Double PriorYrQtySoldFuture { get { return (Double)GetField("PRIOR_YR_QTY_SOLD_FUTURE"); } set { SetField("PRIOR_YR_QTY_SOLD_FUTURE", value); } }
        /// <summary>
        /// Index 11 builds PriorYrQtySoldMth11, whose getter reads PRIOR_YR_QTY_SOLD_MTH11.
        /// </summary>
        public Double GetPriorYrQtySoldMth(Int32 index)
        {
            return (Double)GetProperty(this, "PriorYrQtySoldMth" + index);
        }
        /// <summary>
        /// Writes through the named prior year monthly quantity property.
        /// </summary>
        public void SetPriorYrQtySoldMth(Int32 index, Double value)
        {
            SetProperty(this, "PriorYrQtySoldMth" + index, value);
        }
        public Double PriorYrQtySoldMth1 { get { return (Double)GetField("PRIOR_YR_QTY_SOLD_MTH1"); } set { SetField("PRIOR_YR_QTY_SOLD_MTH1", value); } }
        public Double PriorYrQtySoldMth10 { get { return (Double)GetField("PRIOR_YR_QTY_SOLD_MTH10"); } set { SetField("PRIOR_YR_QTY_SOLD_MTH10", value); } }
        public Double PriorYrQtySoldMth11 { get { return (Double)GetField("PRIOR_YR_QTY_SOLD_MTH11"); } set { SetField("PRIOR_YR_QTY_SOLD_MTH11", value); } }
        public Double PriorYrQtySoldMth12 { get { return (Double)GetField("PRIOR_YR_QTY_SOLD_MTH12"); } set { SetField("PRIOR_YR_QTY_SOLD_MTH12", value); } }
        public Double PriorYrQtySoldMth2 { get { return (Double)GetField("PRIOR_YR_QTY_SOLD_MTH2"); } set { SetField("PRIOR_YR_QTY_SOLD_MTH2", value); } }
        public Double PriorYrQtySoldMth3 { get { return (Double)GetField("PRIOR_YR_QTY_SOLD_MTH3"); } set { SetField("PRIOR_YR_QTY_SOLD_MTH3", value); } }
        public Double PriorYrQtySoldMth4 { get { return (Double)GetField("PRIOR_YR_QTY_SOLD_MTH4"); } set { SetField("PRIOR_YR_QTY_SOLD_MTH4", value); } }
        public Double PriorYrQtySoldMth5 { get { return (Double)GetField("PRIOR_YR_QTY_SOLD_MTH5"); } set { SetField("PRIOR_YR_QTY_SOLD_MTH5", value); } }
        public Double PriorYrQtySoldMth6 { get { return (Double)GetField("PRIOR_YR_QTY_SOLD_MTH6"); } set { SetField("PRIOR_YR_QTY_SOLD_MTH6", value); } }
        public Double PriorYrQtySoldMth7 { get { return (Double)GetField("PRIOR_YR_QTY_SOLD_MTH7"); } set { SetField("PRIOR_YR_QTY_SOLD_MTH7", value); } }
        public Double PriorYrQtySoldMth8 { get { return (Double)GetField("PRIOR_YR_QTY_SOLD_MTH8"); } set { SetField("PRIOR_YR_QTY_SOLD_MTH8", value); } }
        public Double PriorYrQtySoldMth9 { get { return (Double)GetField("PRIOR_YR_QTY_SOLD_MTH9"); } set { SetField("PRIOR_YR_QTY_SOLD_MTH9", value); } }
        /// <summary>
        /// Prior year sales follow the same layout as the current sales figures.
        /// </summary>
        public Double PriorYrSalesBf { get { return (Double)GetField("PRIOR_YR_SALES_BF"); } set { SetField("PRIOR_YR_SALES_BF", value); } }
        public Double PriorYrSalesFuture { get { return (Double)GetField("PRIOR_YR_SALES_FUTURE"); } set { SetField("PRIOR_YR_SALES_FUTURE", value); } }
        /// <summary>
        /// Index 1 builds PriorYrSalesMth1, whose getter reads PRIOR_YR_SALES_MTH1.
        /// </summary>
        public Double GetPriorYrSalesMth(Int32 index)
        {
            return (Double)GetProperty(this, "PriorYrSalesMth" + index);
        }
        /// <summary>
        /// Writes through the named prior year monthly sales property.
        /// </summary>
        public void SetPriorYrSalesMth(Int32 index, Double value)
        {
            SetProperty(this, "PriorYrSalesMth" + index, value);
        }
        public Double PriorYrSalesMth1 { get { return (Double)GetField("PRIOR_YR_SALES_MTH1"); } set { SetField("PRIOR_YR_SALES_MTH1", value); } }
        public Double PriorYrSalesMth10 { get { return (Double)GetField("PRIOR_YR_SALES_MTH10"); } set { SetField("PRIOR_YR_SALES_MTH10", value); } }
        public Double PriorYrSalesMth11 { get { return (Double)GetField("PRIOR_YR_SALES_MTH11"); } set { SetField("PRIOR_YR_SALES_MTH11", value); } }
        public Double PriorYrSalesMth12 { get { return (Double)GetField("PRIOR_YR_SALES_MTH12"); } set { SetField("PRIOR_YR_SALES_MTH12", value); } }
        public Double PriorYrSalesMth2 { get { return (Double)GetField("PRIOR_YR_SALES_MTH2"); } set { SetField("PRIOR_YR_SALES_MTH2", value); } }
        public Double PriorYrSalesMth3 { get { return (Double)GetField("PRIOR_YR_SALES_MTH3"); } set { SetField("PRIOR_YR_SALES_MTH3", value); } }
        public Double PriorYrSalesMth4 { get { return (Double)GetField("PRIOR_YR_SALES_MTH4"); } set { SetField("PRIOR_YR_SALES_MTH4", value); } }
        public Double PriorYrSalesMth5 { get { return (Double)GetField("PRIOR_YR_SALES_MTH5"); } set { SetField("PRIOR_YR_SALES_MTH5", value); } }
        public Double PriorYrSalesMth6 { get { return (Double)GetField("PRIOR_YR_SALES_MTH6"); } set { SetField("PRIOR_YR_SALES_MTH6", value); } }
        public Double PriorYrSalesMth7 { get { return (Double)GetField("PRIOR_YR_SALES_MTH7"); } set { SetField("PRIOR_YR_SALES_MTH7", value); } }
        public Double PriorYrSalesMth8 { get { return (Double)GetField("PRIOR_YR_SALES_MTH8"); } set { SetField("PRIOR_YR_SALES_MTH8", value); } }
        public Double PriorYrSalesMth9 { get { return (Double)GetField("PRIOR_YR_SALES_MTH9"); } set { SetField("PRIOR_YR_SALES_MTH9", value); } }
        public String ProductBarcode { get { return (String)GetField("PRODUCT_BARCODE"); } set { SetField("PRODUCT_BARCODE", value); } }
        public String PurchaseNominalCode { get { return (String)GetField("PURCHASE_NOMINAL_CODE"); } set { SetField("PURCHASE_NOMINAL_CODE", value); } }
        public String PurchaseRef { get { return (String)GetField("PURCHASE_REF"); } set { SetField("PURCHASE_REF", value); } }
        /// <summary>
        /// Quantity fields are doubles, so fractional amounts pass through unchanged.
        /// </summary>
        public Double QtyAllocated { get { return (Double)GetField("QTY_ALLOCATED"); } set { SetField("QTY_ALLOCATED", value); } }
        public Double QtyInStock { get { return (Double)GetField("QTY_IN_STOCK"); } set { SetField("QTY_IN_STOCK", value); } }
        public Double QtyLastOrder { get { return (Double)GetField("QTY_LAST_ORDER"); } set { SetField("QTY_LAST_ORDER", value); } }
        public Double QtyLastStockTake { get { return (Double)GetField("QTY_LAST_STOCK_TAKE"); } set { SetField("QTY_LAST_STOCK_TAKE", value); } }
        public Double QtyOnOrder { get { return (Double)GetField("QTY_ON_ORDER"); } set { SetField("QTY_ON_ORDER", value); } }
        public Double QtyReorder { get { return (Double)GetField("QTY_REORDER"); } set { SetField("QTY_REORDER", value); } }
        public Double QtyReorderLevel { get { return (Double)GetField("QTY_REORDER_LEVEL"); } set { SetField("QTY_REORDER_LEVEL", value); } }
        /// <summary>
        /// Current year sold quantities use the same Bf, Future and monthly layout as the other
        /// groups.
        /// </summary>
        public Double QtySoldBf { get { return (Double)GetField("QTY_SOLD_BF"); } set { SetField("QTY_SOLD_BF", value); } }
        public Double QtySoldFuture { get { return (Double)GetField("QTY_SOLD_FUTURE"); } set { SetField("QTY_SOLD_FUTURE", value); } }
        /// <summary>
        /// Index 8 builds QtySoldMth8, whose getter reads QTY_SOLD_MTH8. Outside 1 to 12 the built
        /// name matches no property in this class.
        /// </summary>
        public Double GetQtySoldMth(Int32 index)
        {
            return (Double)GetProperty(this, "QtySoldMth" + index);
        }
        /// <summary>
        /// Writes through the named monthly quantity property and its key.
        /// </summary>
        public void SetQtySoldMth(Int32 index, Double value)
        {
            SetProperty(this, "QtySoldMth" + index, value);
        }
        public Double QtySoldMth1 { get { return (Double)GetField("QTY_SOLD_MTH1"); } set { SetField("QTY_SOLD_MTH1", value); } }
        public Double QtySoldMth10 { get { return (Double)GetField("QTY_SOLD_MTH10"); } set { SetField("QTY_SOLD_MTH10", value); } }
        public Double QtySoldMth11 { get { return (Double)GetField("QTY_SOLD_MTH11"); } set { SetField("QTY_SOLD_MTH11", value); } }
        public Double QtySoldMth12 { get { return (Double)GetField("QTY_SOLD_MTH12"); } set { SetField("QTY_SOLD_MTH12", value); } }
        public Double QtySoldMth2 { get { return (Double)GetField("QTY_SOLD_MTH2"); } set { SetField("QTY_SOLD_MTH2", value); } }
        public Double QtySoldMth3 { get { return (Double)GetField("QTY_SOLD_MTH3"); } set { SetField("QTY_SOLD_MTH3", value); } }
        public Double QtySoldMth4 { get { return (Double)GetField("QTY_SOLD_MTH4"); } set { SetField("QTY_SOLD_MTH4", value); } }
        public Double QtySoldMth5 { get { return (Double)GetField("QTY_SOLD_MTH5"); } set { SetField("QTY_SOLD_MTH5", value); } }
        public Double QtySoldMth6 { get { return (Double)GetField("QTY_SOLD_MTH6"); } set { SetField("QTY_SOLD_MTH6", value); } }
        public Double QtySoldMth7 { get { return (Double)GetField("QTY_SOLD_MTH7"); } set { SetField("QTY_SOLD_MTH7", value); } }
        public Double QtySoldMth8 { get { return (Double)GetField("QTY_SOLD_MTH8"); } set { SetField("QTY_SOLD_MTH8", value); } }
        public Double QtySoldMth9 { get { return (Double)GetField("QTY_SOLD_MTH9"); } set { SetField("QTY_SOLD_MTH9", value); } }
        /// <summary>
        /// Record dates unbox DateTime and follow the same null rule as the other dates.
        /// </summary>
        public DateTime RecordCreateDate { get { return (DateTime)GetField("RECORD_CREATE_DATE"); } set { SetField("RECORD_CREATE_DATE", value); } }
        public Int16 RecordDeleted { get { return (short)GetField("RECORD_DELETED"); } set { SetField("RECORD_DELETED", value); } }
        public DateTime RecordModifyDate { get { return (DateTime)GetField("RECORD_MODIFY_DATE"); } set { SetField("RECORD_MODIFY_DATE", value); } }
        /// <summary>
        /// Sales figures use the same Bf, Future and monthly layout as the other groups.
        /// </summary>
        public Double SalesBf { get { return (Double)GetField("SALES_BF"); } set { SetField("SALES_BF", value); } }
        public Double SalesFuture { get { return (Double)GetField("SALES_FUTURE"); } set { SetField("SALES_FUTURE", value); } }
        /// <summary>
        /// Index 10 builds SalesMth10, whose getter reads SALES_MTH10.
        /// </summary>
        public Double GetSalesMth(Int32 index)
        {
            return (Double)GetProperty(this, "SalesMth" + index);
        }
        /// <summary>
        /// Writes through the named monthly sales property and its key.
        /// </summary>
        public void SetSalesMth(Int32 index, Double value)
        {
            SetProperty(this, "SalesMth" + index, value);
        }
        public Double SalesMth1 { get { return (Double)GetField("SALES_MTH1"); } set { SetField("SALES_MTH1", value); } }
        public Double SalesMth10 { get { return (Double)GetField("SALES_MTH10"); } set { SetField("SALES_MTH10", value); } }
        public Double SalesMth11 { get { return (Double)GetField("SALES_MTH11"); } set { SetField("SALES_MTH11", value); } }
        public Double SalesMth12 { get { return (Double)GetField("SALES_MTH12"); } set { SetField("SALES_MTH12", value); } }
        public Double SalesMth2 { get { return (Double)GetField("SALES_MTH2"); } set { SetField("SALES_MTH2", value); } }
        public Double SalesMth3 { get { return (Double)GetField("SALES_MTH3"); } set { SetField("SALES_MTH3", value); } }
        public Double SalesMth4 { get { return (Double)GetField("SALES_MTH4"); } set { SetField("SALES_MTH4", value); } }
        public Double SalesMth5 { get { return (Double)GetField("SALES_MTH5"); } set { SetField("SALES_MTH5", value); } }
        public Double SalesMth6 { get { return (Double)GetField("SALES_MTH6"); } set { SetField("SALES_MTH6", value); } }
        public Double SalesMth7 { get { return (Double)GetField("SALES_MTH7"); } set { SetField("SALES_MTH7", value); } }
        public Double SalesMth8 { get { return (Double)GetField("SALES_MTH8"); } set { SetField("SALES_MTH8", value); } }
        public Double SalesMth9 { get { return (Double)GetField("SALES_MTH9"); } set { SetField("SALES_MTH9", value); } }
        public Double SalesPrice { get { return (Double)GetField("SALES_PRICE"); } set { SetField("SALES_PRICE", value); } }
        public Int16 StockCat { get { return (short)GetField("STOCK_CAT"); } set { SetField("STOCK_CAT", value); } }
        /// <summary>
        /// The SupplierPartNumber setter reads this value when it reports a truncation. If the
        /// stock code has not been set by then, the report carries whatever the record holds for
        /// it.
        /// </summary>
        public String StockCode { get { return (String)GetField("STOCK_CODE"); } set { SetField("STOCK_CODE", value); } }
        public DateTime StockTakeDate { get { return (DateTime)GetField("STOCK_TAKE_DATE"); } set { SetField("STOCK_TAKE_DATE", value); } }
        /// <summary>
        /// The getter is a plain mapping, but the setter limits the stored field to 16 characters.
        /// A longer value is kept in Memo, the field gets a placeholder, and a truncation warning
        /// is reported.
        /// </summary>
        public String SupplierPartNumber { get { return (String)GetField("SUPPLIER_PART_NUMBER"); } set 
        {
            // Only values longer than 16 characters take this branch; a value of exactly 16 goes
            // to the else branch unchanged. A null value throws NullReferenceException at this
            // length check, before Memo or the field is touched.
            if (value.Length > 16)
            {
                // The current memo is read before it is overwritten, so it can be kept after the
                // new text.
                string currMemo = Memo;
                // Four CR LF pairs, which leave three blank lines between the new text and the
                // earlier memo.
                string seperator = "\r\n\r\n\r\n\r\n";
                // For a 20-character value and a memo of "Old", Memo becomes "Supplier Part Number
                // = " then the value, then the separator, then "Old". With a null or empty memo
                // the separator is left out, so Memo holds only that line. A second long value is
                // placed above the first, so repeated assignments stack up.
                Memo = string.Format("Supplier Part Number = {0}{1}", value, (string.IsNullOrEmpty(currMemo)) ? string.Empty : seperator + currMemo);
                // Reports the full value and the 16-character limit under the Product area,
                // labelled with the stock code read at this moment. The label passed is Supplier
                // Code, not the property name.
                Status.WarnOfTruncation(Sage.UK.ZALVADOR.S50.Migration.Common.StatusArea.Product, "Product", StockCode, "Supplier Code", value, 16);
                // The field gets a fixed 10-character placeholder instead of a shortened value, so
                // the full text is found only in Memo.
                SetField("SUPPLIER_PART_NUMBER", "{See Memo}");
            }
            else
            {
                // Values of 16 characters or fewer, including the empty string, are stored exactly
                // as given, and Memo is left alone.
                SetField("SUPPLIER_PART_NUMBER", value);
            }
        } 
        }
        /// <summary>
        /// Int16 property mapped to its key, using the same unboxing rule as the other Int16
        /// properties.
        /// </summary>
        public Int16 TaxCode { get { return (short)GetField("TAX_CODE"); } set { SetField("TAX_CODE", value); } }
        /// <summary>
        /// String property using a reference cast: a null field value reads back as null.
        /// </summary>
        public String UnitOfSale { get { return (String)GetField("UNIT_OF_SALE"); } set { SetField("UNIT_OF_SALE", value); } }
        /// <summary>
        /// Double property mapped to its own key.
        /// </summary>
        public Double UnitWeight { get { return (Double)GetField("UNIT_WEIGHT"); } set { SetField("UNIT_WEIGHT", value); } }
        /// <summary>
        /// The web text fields are plain string mappings with no length check. Unlike
        /// SupplierPartNumber, any limit on their length is left to SetField or the record.
        /// </summary>
        public String WebDescription { get { return (String)GetField("WEB_DESCRIPTION"); } set { SetField("WEB_DESCRIPTION", value); } }
        public String WebImage { get { return (String)GetField("WEB_IMAGE"); } set { SetField("WEB_IMAGE", value); } }
        public String WebLongdescription { get { return (String)GetField("WEB_LONGDESCRIPTION"); } set { SetField("WEB_LONGDESCRIPTION", value); } }
        /// <summary>
        /// Int16 web flags unbox a short, the same as the other Int16 properties.
        /// </summary>
        public Int16 WebPublish { get { return (short)GetField("WEB_PUBLISH"); } set { SetField("WEB_PUBLISH", value); } }
        public Int16 WebSpecialOffer { get { return (short)GetField("WEB_SPECIAL_OFFER"); } set { SetField("WEB_SPECIAL_OFFER", value); } }
    }
}
