/*
 * Maps an S50PriceList record onto a PriceList XML element with an id, active and editable flags
 * and two description attributes.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using System.Xml.Serialization;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    [XmlRoot("PriceList")]
    public class PriceList : S50XMLBase
    {
        [XmlAttribute]
        public int Id { get; set; }

        [XmlAttribute]
        public bool Active { get; set; }

        [XmlAttribute]
        public bool Editable { get; set; }

        [XmlAttribute]
        public string Description { get; set; }

        [XmlAttribute]
        public string DescriptionF { get; set; }

        /// <summary>
        /// Each value is copied unchanged; a record of another type leaves the object as it was.
        /// </summary>
        public override void MapRecord(IRecord record)
        {
            S50PriceList pricelist = record as S50PriceList;
            if (pricelist == null)
                return;
            this.Id = pricelist.Id;
            this.Active = pricelist.Active;
            this.Editable = pricelist.Editable;
            this.Description = pricelist.Description;
            this.DescriptionF = pricelist.DescriptionF;

        }
    }
}
