/*
 * Carries one sales delivery address for XML export as a SalesDeliveryAddress element; Id and
 * ExpRef become attributes and the remaining properties become child elements. Its members mirror
 * the purchase delivery address type. The numbered address lines can be read or written by
 * position through GetAddress and SetAddress, which pass a built property name to the inherited
 * GetProperty and SetProperty.
 */
using System;
using System.Xml.Serialization;
using System.Xml;
using System.ComponentModel;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    [XmlRoot("SalesDeliveryAddress")]
    public class ExpSalesDeliveryAddress : ExpBase
    {
        [XmlAttribute]
        public int Id { get; set; }

        /// <summary>
        /// When a value matches its DefaultValue, XmlSerializer skips the member, so empty strings
        /// here and below produce no element or attribute.
        /// </summary>
        [XmlAttribute, DefaultValue("")]
        public string ExpRef { get; set; }

        [DefaultValue("")]
        public string AccountRef { get; set; }


        /// <summary>
        /// Index 1 becomes the name Address1 and so on, so renaming Address1 to Address5 would
        /// break these accessors.
        /// </summary>
        public string GetAddress(int index) { return GetProperty(this, "Address" + index); }
        public void SetAddress(int index, string value) { SetProperty(this, "Address" + index, value); }

        [DefaultValue("")]
        public string Address1 { get; set; }

        [DefaultValue("")]
        public string Address2 { get; set; }

        [DefaultValue("")]
        public string Address3 { get; set; }

        [DefaultValue("")]
        public string Address4 { get; set; }

        [DefaultValue("")]
        public string Address5 { get; set; }

        [DefaultValue(0)]
        public int AddressRef { get; set; }

        [DefaultValue(null)]
        public byte AddressType { get; set; }

        [DefaultValue("")]
        public string ContactName { get; set; }

        [DefaultValue("")]
        public string ContactRole { get; set; }

        [DefaultValue("")]
        public string CountryCode { get; set; }

        [DefaultValue(0)]
        public int DefaultRef { get; set; }

        [DefaultValue("")]
        public string Description { get; set; }

        [DefaultValue("")]
        public string Email { get; set; }

        [DefaultValue("")]
        public string Fax { get; set; }

        [DefaultValue("")]
        public string Name { get; set; }

        [DefaultValue("")]
        public string Notes { get; set; }

        /// <summary>
        /// The default equals DateTime.MinValue, which lets an unset creation or modification date
        /// drop out of the output.
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordCreateDate { get; set; }

        [DefaultValue(0)]
        public short RecordDeleted { get; set; }

        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordModifyDate { get; set; }

        [DefaultValue("")]
        public string Reference { get; set; }

        [DefaultValue(0)]
        public short TaxCode { get; set; }

        [DefaultValue("")]
        public string Telephone { get; set; }

        [DefaultValue("")]
        public string Telephone2 { get; set; }

        [DefaultValue("")]
        public string VatNumber { get; set; }

        public void Update()
        {
            throw new NotImplementedException();
        }

        public ExpSalesDeliveryAddress()
            : base()
        {
        }
    }
}
