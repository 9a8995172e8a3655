using System;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Class representing export structure.
    /// </summary>
    [XmlRoot(ElementName = "Asset")]
    public class ExpAsset : ExpBase
    {
        /// <summary>
        /// Unique ID - pkNominal
        /// </summary>
        [XmlAttribute]
        public int Id { get; set; }

        /// <summary>
        /// Asset category
        /// </summary>
        public Int16 AssetCat {get; set;}

        /// <summary>
        /// Asset ref (Unique)
        /// </summary>
        public string AssetRef { get; set; }

        /// <summary>
        /// Balance sheet Nominal
        /// </summary>
        public string BalSheetNomCode { get; set; }

        /// <summary>
        /// Cost price
        /// </summary>
        public double CostPrice { get; set; }

        /// <summary>
        /// Last Depreciation value posted
        /// </summary>
        public double DepLast { get; set; }

        /// <summary>
        /// Depreciation method code
        /// </summary>
        public Int16 DepMethodCode { get; set; }

        /// <summary>
        /// Depreciation rate
        /// </summary>
        public double DepRate { get; set; }

        /// <summary>
        /// Depreciation to date
        /// </summary>
        public double DepToDate { get; set; }

        /// <summary>
        /// Dept
        /// </summary>
        public Int16 DeptNumber { get; set; }

        /// <summary>
        /// Item description 1
        /// </summary>
        public string Details1 { get; set; }

        /// <summary>
        /// Item description 2
        /// </summary>
        public string Details2 { get; set; }

        /// <summary>
        /// Item description 3
        /// </summary>
        public string Details3 { get; set; }

        /// <summary>
        /// Employee
        /// </summary>
        public string Employee { get; set; }
        
        /// <summary>
        /// Current Net Book value
        /// </summary>
        public double NetBook { get; set; }
        
        /// <summary>
        /// Next asset ID
        /// </summary>
        public Int32 NextAsset { get; set; }

        /// <summary>
        /// Date of Posting to Nominal
        /// </summary> 
        public DateTime PostDate { get; set; }

        /// <summary>
        /// Previous asset ID
        /// </summary> 
        public Int32 PrevAsset { get; set; }
        
        /// <summary>
        /// Profit and Loss Nominal
        /// </summary> 
        public string ProfitLossNomCode { get; set; }

        /// <summary>
        /// Date of Purchase
        /// </summary> 
        public DateTime PurchaseDate { get; set; }

        /// <summary>
        /// Purchase ref
        /// </summary>
        public string PurchaseRef { get; set; }

        /// <summary>
        /// Date of record create
        /// </summary>
        public DateTime RecordCreateDate { get; set; }

        /// <summary>
        /// Record deleted flag
        /// </summary>
        /// 0 - False, -1 - True;
        public Int16 RecordDeleted { get; set; }

        /// <summary>
        /// Date of record last modified
        /// </summary>
        public DateTime RecordModifyDate { get; set; }

        /// <summary>
        /// Serial number
        /// </summary>
        public string SerialNumber { get; set; }
    }
}
