/*
 * Wraps one asset record so its columns can be read and written as typed properties for XML
 * import. The constructor creates the record object and immediately starts a new blank record, so
 * setters write into a record being added. Each property maps to one named field through the
 * inherited GetField and SetField. Resource opening and release are static and share one manager
 * across all instances, and GetDetails and SetDetails reach the numbered Details properties by
 * name.
 */
using System;
using FenveTec;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    using System.Xml.Serialization;

    [XmlRoot("Asset")]
    public class S50Asset : S50RecordBase
    {
        /// <summary>
        /// Typed handle on the record object made in the constructor; AddNew acts on it directly,
        /// while field access goes through the inherited helpers.
        /// </summary>
        private readonly AssetRecord _object;
        private bool _disposed;
        /// <summary>
        /// Static, so every instance shares one resource manager: OpenResources overwrites it and
        /// ReleaseResources passes on whatever it last held.
        /// </summary>
        private static SDOFileResourceManager _rm;
        /// <summary>
        /// The local guard has an empty body, and every call still reaches base.Dispose, so any
        /// protection against repeated disposal has to come from the base.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
            }
            _disposed = true;
            base.Dispose(disposing);
        }
        public S50Asset()
        {
            // _object must be assigned before AddNew runs, because AddNew uses it; if the record
            // object comes back null, the cast gives null and AddNew throws
            // NullReferenceException.
            _object = (AssetRecord)CreateRecordBaseObject("AssetRecord");
            AddNew();
        }
        /// <summary>
        /// This static property returns an array of file resources.
        /// </summary>
        public static string[] FileResources => new string[]{"AstData", "AstIndex"};

        public static bool OpenResources()
        {
            // Passes the fixed two-name list, and the out argument replaces the shared manager.
            return OpenResources(out _rm, FileResources);
        }
        public static bool ReleaseResources()
        {
            return ReleaseResources(_rm);
        }
        public bool AddNew()
        {
            return _object.AddNew();
        }
        public short AssetCat
        {
            // Unboxing casts need the exact stored type: if the field comes back boxed as another
            // type, for example an int where a short is expected, the getter throws
            // InvalidCastException.
            get => (short)GetField("ASSET_CAT");
            set => SetField("ASSET_CAT", value);
        }
        public string AssetRef
        {
            get => (string)GetField("ASSET_REF");
            set => SetField("ASSET_REF", value);
        }
        public string BalSheetNomCode
        {
            get => (string)GetField("BAL_SHEET_NOM_CODE");
            set => SetField("BAL_SHEET_NOM_CODE", value);
        }
        public double CostPrice
        {
            get => (double)GetField("COST_PRICE");
            set => SetField("COST_PRICE", value);
        }
        public double DepLast
        {
            get => (double)GetField("DEP_LAST");
            set => SetField("DEP_LAST", value);
        }
        public short DepMethodCode
        {
            get => (short)GetField("DEP_METHOD_CODE");
            set => SetField("DEP_METHOD_CODE", value);
        }
        public double DepRate
        {
            get => (double)GetField("DEP_RATE");
            set => SetField("DEP_RATE", value);
        }
        public double DepToDate
        {
            get => (double)GetField("DEP_TO_DATE");
            set => SetField("DEP_TO_DATE", value);
        }
        public short DeptNumber
        {
            get => (short)GetField("DEPT_NUMBER");
            set => SetField("DEPT_NUMBER", value);
        }
        public string GetDetails(int index)
        {
            // Builds the property name from the index and looks it up by reflection, so index 2
            // reaches Details2 and the DETAILS_2 field; only 1 to 3 match a property, and any
            // other value fails in the lookup.
            return GetProperty(this, "Details" + index);
        }
        public void SetDetails(int index, string value)
        {
            SetProperty(this, "Details" + index, value);
        }
        public string Details1
        {
            get => (string)GetField("DETAILS_1");
            set => SetField("DETAILS_1", value);
        }
        public string Details2
        {
            get => (string)GetField("DETAILS_2");
            set => SetField("DETAILS_2", value);
        }
        public string Details3
        {
            get => (string)GetField("DETAILS_3");
            set => SetField("DETAILS_3", value);
        }
        public string Employee
        {
            get => (string)GetField("EMPLOYEE");
            set => SetField("EMPLOYEE", value);
        }
        public double NetBook
        {
            get => (double)GetField("NET_BOOK");
            set => SetField("NET_BOOK", value);
        }
        public int NextAsset
        {
            get => (int)GetField("NEXT_ASSET");
            set => SetField("NEXT_ASSET", value);
        }
        public DateTime PostDate
        {
            get => (DateTime)GetField("POST_DATE");
            set => SetField("POST_DATE", value);
        }
        public int PrevAsset
        {
            get => (int)GetField("PREV_ASSET");
            set => SetField("PREV_ASSET", value);
        }
        public string ProfitLossNomCode
        {
            get => (string)GetField("PROFIT_LOSS_NOM_CODE");
            set => SetField("PROFIT_LOSS_NOM_CODE", value);
        }
        public DateTime PurchaseDate
        {
            get => (DateTime)GetField("PURCHASE_DATE");
            set => SetField("PURCHASE_DATE", value);
        }
        public string PurchaseRef
        {
            get => (string)GetField("PURCHASE_REF");
            set => SetField("PURCHASE_REF", value);
        }
        public DateTime RecordCreateDate
        {
            get => (DateTime)GetField("RECORD_CREATE_DATE");
            set => SetField("RECORD_CREATE_DATE", value);
        }
        public short RecordDeleted
        {
            get => (short)GetField("RECORD_DELETED");
            set => SetField("RECORD_DELETED", value);
        }
        public DateTime RecordModifyDate
        {
            get => (DateTime)GetField("RECORD_MODIFY_DATE");
            set => SetField("RECORD_MODIFY_DATE", value);
        }
        public string SerialNumber
        {
            get => (string)GetField("SERIAL_NUMBER");
            set => SetField("SERIAL_NUMBER", value);
        }
    }
}
