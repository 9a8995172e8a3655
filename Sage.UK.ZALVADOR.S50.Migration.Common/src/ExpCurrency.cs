using System;
using System.Xml;
using System.Xml.Serialization;
using System.Xml.XPath;
using log4net;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Serialized as a CurrencyData element with every property written as an attribute.
    /// XmlSerializer leaves out any attribute whose value equals its DefaultValue, so zeros, empty
    /// strings and the minimum date do not appear in the output.
    /// </summary>
    [XmlRoot("CurrencyData")]
    public class ExpCurrency:ExpBase
    {
       #region Properties
        /// <summary>
        /// Record number of the currency
        /// </summary>
        [XmlAttribute()]
        public Int32 Id
        {
            get;
            set;
        }
        /// <summary>
        /// Export reference of the currency
        /// </summary>
        [XmlAttribute()]
        [System.ComponentModel.DefaultValue("")]
        public string ExpRef
        {
            get;
            set;
        }
        /// <summary>
        /// ISO-style currency code, for example "EUR", which is also part of Name.
        /// </summary>
        [XmlAttribute()]
        [System.ComponentModel.DefaultValue("")]
        public string Code
        {
            get;
            set;
        }
        /// <summary>
        /// 1 if the currency is a member of the Economic and Monetary Union  default is  0
        /// </summary>
        [XmlAttribute()]
        [System.ComponentModel.DefaultValue(0)]
        public Int16 EmuMember { get; set; }
        /// <summary>
        /// Units of foreign currency equal to one unit of the domestic currency 
        /// </summary>
        [XmlAttribute()]
        [System.ComponentModel.DefaultValue(0)]
        public double ExchangeRate { get; set; }
        /// <summary>
        /// 1 if The record has been saved default is  0
        /// </summary>
        [XmlAttribute()]
        [System.ComponentModel.DefaultValue(0)]  
        public Int16 Locked { get; set; }
        [XmlAttribute()]
        [System.ComponentModel.DefaultValue("")]
        public string MajorUnit { get; set; }
        [XmlAttribute()]
        [System.ComponentModel.DefaultValue("")]
        public string MinorUnit
        {
            get;
            set;
        }
        /// <summary>
        /// The Currency Code , Symbol and Units , concatenated together
        /// </summary>
        [XmlAttribute()]
        [System.ComponentModel.DefaultValue("")]
        public string Name
        {
            get;
            set;
        }
        /// <summary>
        /// The attribute is left out only when the value is exactly "N". DefaultValue does not set
        /// the property, so a new instance holds null, and a null string is also left out.
        /// </summary>
        [XmlAttribute()]
        [System.ComponentModel.DefaultValue("N")]
        public string Inactive
        {
            get;
            set;
        }
        /// <summary>
        /// DateTime.MinValue matches this default, so an unset creation date produces no attribute
        /// rather than a year-one timestamp.
        /// </summary>
        [XmlAttribute()]
        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00" )]
        public DateTime RecordCreateDate { get; set; }
        /// <summary>
        /// Flag with the same 0/1 convention as Locked; 0 is left out of the XML.
        /// </summary>
        [XmlAttribute()]
        [System.ComponentModel.DefaultValue(0)]
        public Int16 RecordDeleted { get; set; }
        [XmlAttribute()]
        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00" )]
        public DateTime RecordModifyDate { get; set; }
        /// <summary>
        /// 	Currency symbol
        /// </summary>
        [XmlAttribute()]
        [System.ComponentModel.DefaultValue("")]
        public string Symbol
        {
            get;
            set;
        }

        #endregion
    }
}
