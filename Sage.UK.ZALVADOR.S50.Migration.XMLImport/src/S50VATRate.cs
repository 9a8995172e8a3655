using System;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{    
    /// <summary>
    /// The root element is named "VATRate", not the class name. All the scalar values travel as
    /// attributes on that one element.
    /// </summary>
    [System.Xml.Serialization.XmlRoot("VATRate")]
    public class S50VATRate : S50Base
    {
        #region Properties

        [System.Xml.Serialization.XmlAttribute]
        public int Id { get; set; } // Identifier 

        /// <summary>
        /// Rate has no DefaultValue, so it is always written, even at zero. It holds a percentage,
        /// so 20 means 20%, not 0.20.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public double Rate { get; set; } // Rate (%) 

        /// <summary>
        /// A null Description is left out as an attribute and reads back as null.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Description { get; set; } // Description 

        [System.Xml.Serialization.XmlAttribute]
        [System.ComponentModel.DefaultValue(0)]
        public byte EuroPurchase { get; set; } // EU Purchases 

        [System.Xml.Serialization.XmlAttribute]
        [System.ComponentModel.DefaultValue(0)]
        public byte EuroSale { get; set; } // EU Sales 

        /// <summary>
        /// IncludeInReturn defaults to 1, unlike the other flags, so an absent attribute reads as
        /// 1. Keep the initial value in step with DefaultValue.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        [System.ComponentModel.DefaultValue(1)]
        public byte IncludeInReturn { get; set; } = 1; // Include VAT in Return 

        [System.Xml.Serialization.XmlAttribute]
        [System.ComponentModel.DefaultValue(0)]
        public byte FlatRateCapitalAsset { get; set; } // Flat Rate Capital Asset 

        [System.Xml.Serialization.XmlAttribute]
        [System.ComponentModel.DefaultValue(0)]
        public byte ReverseCharge { get; set; } // Reverse Charge 

        [System.Xml.Serialization.XmlAttribute]
        [System.ComponentModel.DefaultValue(0)]
        public byte GoodsForResale { get; set; } // Goods For Resale 

        [System.Xml.Serialization.XmlAttribute]
        [System.ComponentModel.DefaultValue(0)]
        public byte InUse { get; set; } // In use 

        [System.Xml.Serialization.XmlAttribute]
        [System.ComponentModel.DefaultValue(0)]
        public byte Related { get; set; } // Related Transactions 

        [System.Xml.Serialization.XmlAttribute]
        [System.ComponentModel.DefaultValue(0)]
        public byte RateType { get; set; } // Rate Type 

        [System.Xml.Serialization.XmlAttribute]
        [System.ComponentModel.DefaultValue(0)]
        public byte NonECTransaction { get; set; } // Non E.C. Transaction

        #endregion // Properties

        /// <summary>
        /// A throwaway instance is created only to call GetType. A new XmlSerializer is built on
        /// every call, with no caching as the other classes have. Because of the "as" cast, the
        /// method returns null when the deserialized object is not an S50VATRate. Deserialize moves
        /// the reader past the element.
        /// </summary>
        public static S50VATRate FromXml(ref XmlReader reader)
        {
            S50VATRate vr = new S50VATRate();
            XmlSerializer serial = new XmlSerializer(vr.GetType());
            return serial.Deserialize(reader) as S50VATRate;
        }
    }
}
