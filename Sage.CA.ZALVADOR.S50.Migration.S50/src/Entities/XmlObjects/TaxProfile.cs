/*
 * Maps an S50TaxProfile record onto a TaxProfile XML type with an id, two name fields and a tax
 * number, copying each value unchanged and ignoring records of any other type.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using System;
using System.Xml.Serialization;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    [XmlType("TaxProfile")]
    public class TaxProfile: S50XMLBase
    {
        [XmlAttribute]
        public Int32 Id { get; set; }

        [XmlAttribute]
        public String Name { get; set; }

        [XmlAttribute]
        public String NameF { get; set; }

        [XmlAttribute]
        public String TaxNumber { get; set; }

        public override void MapRecord(IRecord record)
        {
            S50TaxProfile taxProfile = record as S50TaxProfile;
            if (taxProfile == null)
                return;
            this.Id = taxProfile.Id;
            this.Name = taxProfile.Name;
            this.NameF = taxProfile.NameF;
            this.TaxNumber = taxProfile.TaxNumber;
        }

    }
}
