/*
 * Maps a supplier delivery address between a PurchaseDeliveryAddress element and an SDO purchase
 * delivery record. The constructor creates the record object and begins a new record on it. Values
 * that FromXml reads from the element therefore go into that pending record through SetField.
 * OpenResources and ReleaseResources share one static manager, so opening comes before records are
 * handled and releasing comes after.
 */
using System;
using System.Xml;
using System.Xml.Serialization;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// Maps one PurchaseDeliveryAddress element onto a supplier delivery address record. Each typed
    /// property reads or writes the named record field; only Id and ExpRef are held on this object.
    /// </summary>
    [XmlRoot("PurchaseDeliveryAddress")]
    public class S50PurchaseDeliveryAddress : S50RecordBase
    {
        private readonly FenveTec.PurchaseDeliveryRecord _object;
        private bool _disposed;

        /// <summary>
        /// Shared by every instance, so opening and releasing apply to the whole import.
        /// </summary>
        private static SDOFileResourceManager _rm;

        /// <summary>
        /// The flag is set whatever disposing is, and base.Dispose runs on every call, repeated
        /// ones included.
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
        /// A new record is started at once, so the deserializer's assignments all land on it.
        /// </summary>
        public S50PurchaseDeliveryAddress()
        {
            _object = (FenveTec.PurchaseDeliveryRecord)CreateRecordBaseObject("PurchaseDeliveryRecord");
            AddNew();
        }

        public static S50PurchaseDeliveryAddress FromXml(ref XmlReader reader)
        {
            return new XMLBase().FromXml<S50PurchaseDeliveryAddress>(ref reader);
        }

        /// <summary>
        /// Names the data file and its index, which are opened and released as a pair; each read of
        /// the property builds a new array.
        /// </summary>
        public static string[] FileResources => new[] { "PurchaseDeliveryData", "PurchaseDeliveryIndex" };

        public static bool OpenResources()
        {
            // The out parameter stores the opened manager in the static _rm, which
            // ReleaseResources later passes back. Calling ReleaseResources first would pass the
            // field's default null.
            return OpenResources(out _rm, FileResources);
        }

        public static bool ReleaseResources()
        {
            return ReleaseResources(_rm);
        }

        /// <summary>
        /// Each of these forwards to the record object and returns its success flag unchanged. The
        /// constructor has already called AddNew once.
        /// </summary>
        public bool AddNew() { return _object.AddNew(); }
        public bool Edit() { return _object.Edit(); }
        public bool Update() { return _object.Update(); }

        /// <summary>
        /// Unlike the field-backed properties below, Id and ExpRef carry XmlAttribute, so they come
        /// from attributes of the element.
        /// </summary>
        [XmlAttribute]
        public int Id { get; set; }

        [XmlAttribute]
        public string ExpRef { get; set; }

        /// <summary>
        /// Each getter casts the named field's value to the property's type, so the declared type
        /// must agree with what GetField returns for that field. Each setter passes the value to
        /// SetField under the same name.
        /// </summary>
        public string AccountRef { get { return (string)GetField("ACCOUNT_REF"); } set { SetField("ACCOUNT_REF", value); } }
        public string Address1 { get { return (string)GetField("ADDRESS_1"); } set { SetField("ADDRESS_1", value); } }
        public string Address2 { get { return (string)GetField("ADDRESS_2"); } set { SetField("ADDRESS_2", value); } }
        public string Address3 { get { return (string)GetField("ADDRESS_3"); } set { SetField("ADDRESS_3", value); } }
        public string Address4 { get { return (string)GetField("ADDRESS_4"); } set { SetField("ADDRESS_4", value); } }
        public string Address5 { get { return (string)GetField("ADDRESS_5"); } set { SetField("ADDRESS_5", value); } }
        /// <summary>
        /// AddressRef and DefaultRef are read as int, AddressType as byte, and RecordDeleted and
        /// TaxCode as short. A different value type from GetField makes these casts fail at run
        /// time.
        /// </summary>
        public int AddressRef { get { return (int)GetField("ADDRESS_REF"); } set { SetField("ADDRESS_REF", value); } }
        public byte AddressType { get { return (byte)GetField("ADDRESS_TYPE"); } set { SetField("ADDRESS_TYPE", value); } }
        public string ContactName { get { return (string)GetField("CONTACT_NAME"); } set { SetField("CONTACT_NAME", value); } }
        public string ContactRole { get { return (string)GetField("CONTACT_ROLE"); } set { SetField("CONTACT_ROLE", value); } }
        public string CountryCode { get { return (string)GetField("COUNTRY_CODE"); } set { SetField("COUNTRY_CODE", value); } }
        public int DefaultRef { get { return (int)GetField("DEFAULT_REF"); } set { SetField("DEFAULT_REF", value); } }
        public string Description { get { return (string)GetField("DESCRIPTION"); } set { SetField("DESCRIPTION", value); } }
        /// <summary>
        /// The quoted field name can differ from the property name, as with E_MAIL here and
        /// TELEPHONE_2 below. Renaming a property keeps the link, but changing the string breaks
        /// it.
        /// </summary>
        public string Email { get { return (string)GetField("E_MAIL"); } set { SetField("E_MAIL", value); } }
        public string Fax { get { return (string)GetField("FAX"); } set { SetField("FAX", value); } }
        public string Name { get { return (string)GetField("NAME"); } set { SetField("NAME", value); } }
        public string Notes { get { return (string)GetField("NOTES"); } set { SetField("NOTES", value); } }
        public DateTime RecordCreateDate { get { return (DateTime)GetField("RECORD_CREATE_DATE"); } set { SetField("RECORD_CREATE_DATE", value); } }
        public short RecordDeleted { get { return (short)GetField("RECORD_DELETED"); } set { SetField("RECORD_DELETED", value); } }
        public DateTime RecordModifyDate { get { return (DateTime)GetField("RECORD_MODIFY_DATE"); } set { SetField("RECORD_MODIFY_DATE", value); } }
        public string Reference { get { return (string)GetField("REFERENCE"); } set { SetField("REFERENCE", value); } }
        public short TaxCode { get { return (short)GetField("TAX_CODE"); } set { SetField("TAX_CODE", value); } }
        public string Telephone { get { return (string)GetField("TELEPHONE"); } set { SetField("TELEPHONE", value); } }
        public string Telephone2 { get { return (string)GetField("TELEPHONE_2"); } set { SetField("TELEPHONE_2", value); } }
        /// <summary>
        /// String getters use a plain (string) cast, which lets a null field value through as null.
        /// </summary>
        public string VatNumber { get { return (string)GetField("VAT_NUMBER"); } set { SetField("VAT_NUMBER", value); } }
    }
}
