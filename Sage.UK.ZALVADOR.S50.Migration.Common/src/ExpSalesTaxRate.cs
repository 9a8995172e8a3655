/*
 * Describes one sales tax code for export as a SalesTaxRate element, with almost every field an
 * XML attribute and the group identifiers as repeated GroupIDs child elements. AddTaxCode loads
 * the instance from its arguments and straight away writes it to the given XmlWriter through the
 * inherited ToXml. One instance can therefore be refilled and written once per rate. Range and
 * format errors raised along the way are reported through Status as warnings instead of being
 * thrown.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    [XmlRoot("SalesTaxRate")]
    public class ExpSalesTaxRate : ExpBase
    {
        [XmlAttribute]
        public int Id { get; set; }

        [XmlAttribute]
        public double Rate { get; set; }

        [XmlAttribute]
        public string Name { get; set; }

        [XmlAttribute]
        public string Description { get; set; }

        [XmlAttribute, System.ComponentModel.DefaultValue(0)]
        public byte EuroPurchase { get; set; }

        [XmlAttribute, System.ComponentModel.DefaultValue(0)]
        public byte EuroSale { get; set; }

        /// <summary>
        /// Unlike the neighbouring flags, this one has no DefaultValue.
        /// </summary>
        [XmlAttribute]
        public byte IncludeInReturn { get; set; }

        [XmlAttribute, System.ComponentModel.DefaultValue(0)]
        public byte FlatRateCapitalAsset { get; set; }

        [XmlAttribute, System.ComponentModel.DefaultValue(0)]
        public byte ReverseCharge { get; set; }

        [XmlAttribute, System.ComponentModel.DefaultValue(0)]
        public byte GoodsForResale { get; set; }

        [XmlAttribute, System.ComponentModel.DefaultValue(0)]
        public byte InUse { get; set; }

        [XmlAttribute, System.ComponentModel.DefaultValue(0)]
        public byte Related { get; set; }

        /// <summary>
        /// Each string becomes its own GroupIDs element directly under SalesTaxRate, with no
        /// wrapping element; a null list writes none.
        /// </summary>
        [XmlElement]
        public List<string> GroupIDs { get; set; }

        [XmlAttribute, System.ComponentModel.DefaultValue(0)]
        public byte RateType { get; set; }

        [XmlAttribute, System.ComponentModel.DefaultValue(0)]
        public byte NonECTransaction { get; set; }

        /// <summary>
        /// Every argument overwrites its property before the write, but IncludeInReturn and
        /// NonECTransaction are not touched, so a reused instance carries them over from the
        /// previous call.
        /// </summary>
        public void AddTaxCode(XmlWriter writer, int rateIndex, double rate, string name, string codeDesc, List<string> groupIDs, byte ecSales = 0, byte ecPurch = 0, byte inUse = 1,
           byte reverseCharge = 0, byte goodsForResale = 0, byte flatRateCapitalAsset = 0, byte related = 0, byte rateType = 0)
        {
            try
            {
                Id = rateIndex;
                Rate = rate;
                InUse = inUse;
                EuroSale = ecSales;
                EuroPurchase = ecPurch;
                Name = name;
                Description = codeDesc;
                ReverseCharge = reverseCharge;
                GoodsForResale = goodsForResale;
                FlatRateCapitalAsset = flatRateCapitalAsset;
                Related = related;
                RateType = rateType;
                GroupIDs = groupIDs;
                ToXml(writer);
            }
            catch (ArgumentOutOfRangeException ex)
            {
                // Only range and format errors are caught; each becomes a warning under message
                // 1300 keyed by the rate index, and the properties already assigned stay set. Any
                // other exception reaches the caller.
                Status.WarnOfError(StatusArea.SalesTax, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1300), this), ex, 1300, rateIndex.ToStr(), true);
            }
            catch (FormatException ex)
            {
                Status.WarnOfError(StatusArea.SalesTax, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1300), this), ex, 1300, rateIndex.ToStr(), true);
            }
        }

        public ExpSalesTaxRate()
            : base()
        {

        }
    }
}
