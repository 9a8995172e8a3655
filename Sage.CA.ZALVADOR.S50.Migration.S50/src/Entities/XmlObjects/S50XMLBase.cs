/*
 * Shared base for the S50 XML entities. Each subclass fills itself from a source record through
 * MapRecord. MigrationReference exposes the subclass's GetIdentifiableInfo label, and EntityName
 * reads the type's XmlRoot element name.
 */
using System;
using System.Reflection;
using System.Xml.Serialization;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Linq;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    public abstract class S50XMLBase : ExpBase, ISourceEntity, ICloneable
    {
        public abstract void MapRecord(IRecord record);

        [XmlIgnore]
        public string MigrationReference
        {
            get
            {
                return GetIdentifiableInfo();
            }
            // The setter discards the value, so the reference always reflects GetIdentifiableInfo.
            set
            {
                ; //no Op
            }
        }

        public string EntityName()
        {
            // First throws InvalidOperationException when neither the type nor any base type
            // carries XmlRootAttribute.
            if ((this.GetType()).GetCustomAttributes(typeof(XmlRootAttribute), true).First() is XmlRootAttribute elementAttribute)
            {
                return elementAttribute.ElementName;
            }

            return "";
        }

        public virtual string GetIdentifiableInfo()
        {
            return string.Empty;
        }

        public object Clone()
        {
            // MemberwiseClone is shallow, so lists such as line items stay shared between the copy
            // and the original.
            return this.MemberwiseClone() as S50XMLBase;
        }
    }
}
