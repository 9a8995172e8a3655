namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	using System;
	using Sage.UK.ZALVADOR.S50.Migration.Common;
	using System.ComponentModel;
	using System.Xml.Serialization;

	/// <summary>
	/// Export of InitS50Product
	/// </summary>
	[XmlRoot("Product")]
	public class ExpProduct : ExpBase
	{
		/// <summary>
		/// AutoNumber: Unique Sage 50 identifier for this row which relates to the InitS50Product
		/// </summary>
		[XmlAttribute]
		public Int32 Id { get; set; }

		/// <summary>
		/// Text(10)
		/// </summary>
		[XmlAttribute]
		[DefaultValue("")]
		public string ExpRef { get; set; }

		/// <summary>
		/// Long Text
		/// </summary>
		[DefaultValue("")]
		public string Memo { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string Name { get; set; }

		/// <summary>
		/// Integer
		/// </summary>
		[DefaultValue(0)]
		public Int16 AssemblyLevel { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double AverageCostPrice { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetQtySoldBf { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetQtySoldFuture { get; set; }

		/// <summary>
		/// Gets the value of BudgetQtySoldMth{index}
		/// </summary>
		public double GetBudgetQtySoldMth(int index)
		{
			// The property name is built at run time from the index, so only 1 to 12 match a
			// declared BudgetQtySoldMth property. For example, index 3 gives "BudgetQtySoldMth3".
			// The index is written without padding, so 10 gives "BudgetQtySoldMth10", not
			// "BudgetQtySoldMth010". Renaming any BudgetQtySoldMth property still compiles but
			// stops this lookup from finding it, so the names and the format here must change
			// together.
			return GetProperty(this, $"BudgetQtySoldMth{index}");
		}

		/// <summary>
		/// Sets the value of BudgetQtySoldMth{index}
		/// </summary>
		public void SetBudgetQtySoldMth(int index, double value)
		{
			// The same name rule applies as for the getter: only indexes 1 to 12 name a declared
			// BudgetQtySoldMth property. The value is a double to match those properties' type. A
			// caller looping over months should run from 1 to 12 inclusive, not from 0 to 11.
			SetProperty(this, $"BudgetQtySoldMth{index}", value);
		}

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetQtySoldMth1 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetQtySoldMth10 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetQtySoldMth11 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetQtySoldMth12 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetQtySoldMth2 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetQtySoldMth3 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetQtySoldMth4 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetQtySoldMth5 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetQtySoldMth6 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetQtySoldMth7 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetQtySoldMth8 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetQtySoldMth9 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetSalesBf { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetSalesFuture { get; set; }

		/// <summary>
		/// Gets the value of BudgetSalesMth{index}
		/// </summary>
		public double GetBudgetSalesMth(int index)
		{
			// The name is built as "BudgetSalesMth" followed by the index, so indexes 1 to 12
			// match declared properties. For example, index 12 reads BudgetSalesMth12.
			// BudgetSalesBf and BudgetSalesFuture sit outside this numbered range and cannot be
			// reached through this helper.
			return GetProperty(this, $"BudgetSalesMth{index}");
		}

		/// <summary>
		/// Sets the value of BudgetSalesMth{index}
		/// </summary>
		public void SetBudgetSalesMth(int index, double value)
		{
			// This writes BudgetSalesMth{index} by name, so only 1 to 12 name a declared property.
			// BudgetSalesBf and BudgetSalesFuture must be set directly through their own
			// properties.
			SetProperty(this, $"BudgetSalesMth{index}", value);
		}

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetSalesMth1 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetSalesMth10 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetSalesMth11 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetSalesMth12 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetSalesMth2 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetSalesMth3 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetSalesMth4 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetSalesMth5 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetSalesMth6 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetSalesMth7 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetSalesMth8 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double BudgetSalesMth9 { get; set; }

		/// <summary>
		/// Text(20)
		/// </summary>
		[DefaultValue("")]
		public string CommodityCode { get; set; }

		/// <summary>
		/// Gets the value of ComponentCode{index}
		/// </summary>
		public string GetComponentCode(int index)
		{
			// Components run from ComponentCode1 to ComponentCode50, so indexes 1 to 50 match
			// declared properties here. That is a wider range than the monthly helpers allow. For
			// example, index 50 gives "ComponentCode50". Each code is paired with the ComponentQty
			// property of the same index, so the code and quantity for one component share one
			// index.
			return GetProperty(this, $"ComponentCode{index}");
		}

		/// <summary>
		/// Sets the value of ComponentCode{index}
		/// </summary>
		public void SetComponentCode(int index, string value)
		{
			// Only indexes 1 to 50 name a declared ComponentCode property. The value is a string
			// to match those properties. Writing a code here does not touch the ComponentQty
			// property of the same index, so callers that fill one component must set both.
			SetProperty(this, $"ComponentCode{index}", value);
		}

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode1 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode2 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode3 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode4 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode5 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode6 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode7 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode8 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode9 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode10 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode11 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode12 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode13 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode14 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode15 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode16 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode17 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode18 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode19 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode20 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode21 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode22 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode23 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode24 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode25 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode26 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode27 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode28 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode29 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode30 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode31 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode32 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode33 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode34 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode35 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode36 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode37 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode38 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode39 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode40 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode41 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode42 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode43 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode44 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode45 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode46 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode47 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode48 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode49 { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string ComponentCode50 { get; set; }

		/// <summary>
		/// Gets the value of ComponentQty{index}
		/// </summary>
		public double GetComponentQty(int index)
		{
			// The name is built as "ComponentQty" followed by the index, so 1 to 50 match declared
			// properties, the same range as ComponentCode. Index 7 reads ComponentQty7, which is
			// the quantity for the code in ComponentCode7.
			return GetProperty(this, $"ComponentQty{index}");
		}

		/// <summary>
		/// Sets the value of ComponentQty{index}
		/// </summary>
		public void SetComponentQty(int index, double value)
		{
			// Only indexes 1 to 50 name a declared ComponentQty property. This sets the quantity
			// alone and leaves the ComponentCode of the same index unchanged.
			SetProperty(this, $"ComponentQty{index}", value);
		}

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty1 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty2 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty3 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty4 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty5 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty6 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty7 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty8 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty9 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty10 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty11 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty12 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty13 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty14 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty15 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty16 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty17 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty18 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty19 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty20 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty21 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty22 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty23 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty24 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty25 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty26 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty27 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty28 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty29 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty30 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty31 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty32 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty33 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty34 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty35 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty36 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty37 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty38 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty39 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty40 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty41 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty42 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty43 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty44 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty45 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty46 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty47 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty48 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty49 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double ComponentQty50 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double CostBf { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double CostFuture { get; set; }

		/// <summary>
		/// Gets the value of CostMth{index}
		/// </summary>
		public double GetCostMth(int index)
		{
			// The name is built as "CostMth" followed by the index, so indexes 1 to 12 match
			// declared properties. CostBf and CostFuture are separate properties and cannot be
			// reached through this index.
			return GetProperty(this, $"CostMth{index}");
		}

		/// <summary>
		/// Sets the value of CostMth{index}
		/// </summary>
		public void SetCostMth(int index, double value)
		{
			// Only indexes 1 to 12 name a declared CostMth property. The value is a double to
			// match those properties.
			SetProperty(this, $"CostMth{index}", value);
		}

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double CostMth1 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double CostMth10 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double CostMth11 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double CostMth12 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double CostMth2 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double CostMth3 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double CostMth4 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double CostMth5 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double CostMth6 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double CostMth7 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double CostMth8 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double CostMth9 { get; set; }

		/// <summary>
		/// Text(15)
		/// </summary>
		[DefaultValue("")]
		public string CountryOfOrigin { get; set; }

		/// <summary>
		/// Gets the value of Custom{index}
		/// </summary>
		public string GetCustom(int index)
		{
			// The name is "Custom" followed by the index, so only Custom1 to Custom3 are reached.
			// CustomField1 to CustomField5 and CustomLabel1 to CustomLabel5 have different
			// prefixes and are never read by this helper. For example, index 4 gives "Custom4",
			// which no property in this class declares.
			return GetProperty(this, $"Custom{index}");
		}

		/// <summary>
		/// Sets the value of Custom{index}
		/// </summary>
		public void SetCustom(int index, string value)
		{
			// Only Custom1 to Custom3 can be written here. CustomField and CustomLabel values need
			// their own properties, since a name built from "Custom" plus a number never matches
			// them.
			SetProperty(this, $"Custom{index}", value);
		}

		/// <summary>
		/// Text(10)
		/// </summary>
		[DefaultValue("")]
		public string Custom1 { get; set; }

		/// <summary>
		/// Text(10)
		/// </summary>
		[DefaultValue("")]
		public string Custom2 { get; set; }

		/// <summary>
		/// Text(10)
		/// </summary>
		[DefaultValue("")]
		public string Custom3 { get; set; }

		/// <summary>
		/// Text(10)
		/// </summary>
		[DefaultValue("")]
		public string CustomField1 { get; set; }

		/// <summary>
		/// Text(10)
		/// </summary>
		[DefaultValue("")]
		public string CustomField2 { get; set; }

		/// <summary>
		/// Text(10)
		/// </summary>
		[DefaultValue("")]
		public string CustomField3 { get; set; }

		/// <summary>
		/// Text(10)
		/// </summary>
		[DefaultValue("")]
		public string CustomField4 { get; set; }

		/// <summary>
		/// Text(10)
		/// </summary>
		[DefaultValue("")]
		public string CustomField5 { get; set; }

		/// <summary>
		/// Text(15)
		/// </summary>
		[DefaultValue("")]
		public string CustomLabel1 { get; set; }

		/// <summary>
		/// Text(15)
		/// </summary>
		[DefaultValue("")]
		public string CustomLabel2 { get; set; }

		/// <summary>
		/// Text(15)
		/// </summary>
		[DefaultValue("")]
		public string CustomLabel3 { get; set; }

		/// <summary>
		/// Text(15)
		/// </summary>
		[DefaultValue("")]
		public string CustomLabel4 { get; set; }

		/// <summary>
		/// Text(15)
		/// </summary>
		[DefaultValue("")]
		public string CustomLabel5 { get; set; }

		/// <summary>
		/// Integer
		/// </summary>
		[DefaultValue(0)]
		public Int16 DeletedFlag { get; set; }

		/// <summary>
		/// Integer
		/// </summary>
		[DefaultValue(0)]
		public Int16 DeptNumber { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string Description { get; set; }

		/// <summary>
		/// Long Text
		/// </summary>
		[DefaultValue("")]
		public string DetailedDescription { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel10Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel10Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel1Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel1Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel2Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel2Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel3Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel3Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel4Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel4Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel5Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel5Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel6Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel6Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel7Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel7Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel8Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel8Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel9Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscALevel9Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel10Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel10Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel1Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel1Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel2Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel2Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel3Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel3Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel4Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel4Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel5Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel5Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel6Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel6Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel7Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel7Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel8Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel8Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel9Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscBLevel9Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel10Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel10Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel1Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel1Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel2Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel2Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel3Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel3Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel4Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel4Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel5Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel5Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel6Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel6Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel7Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel7Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel8Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel8Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel9Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscCLevel9Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel10Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel10Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel1Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel1Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel2Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel2Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel3Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel3Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel4Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel4Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel5Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel5Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel6Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel6Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel7Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel7Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel8Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel8Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel9Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscDLevel9Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel10Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel10Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel1Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel1Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel2Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel2Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel3Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel3Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel4Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel4Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel5Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel5Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel6Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel6Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel7Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel7Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel8Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel8Rate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel9Qty { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double DiscELevel9Rate { get; set; }

		/// <summary>
		/// Long Integer
		/// </summary>
		[DefaultValue(0)]
		public Int32 ExternalUsage { get; set; }

		/// <summary>
		/// Long Integer
		/// </summary>
		[DefaultValue(0)]
		public Int32 FirstTran { get; set; }

		/// <summary>
		/// Byte
		/// </summary>
		[DefaultValue(0)]
		public byte IgnoreStkLvlFlag { get; set; }

		/// <summary>
		/// Integer
		/// </summary>
		[DefaultValue(0)]
		public SByte InactiveFlag { get; set; }

		/// <summary>
		/// Text(20)
		/// </summary>
		[DefaultValue("")]
		public string IntrastatCommodityCode { get; set; }

		/// <summary>
		/// Byte
		/// </summary>
		[DefaultValue(0)]
		public byte ItemType { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double LastCostDiscount { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double LastOrderQuantity { get; set; }

		/// <summary>
		/// Date/Time
		/// </summary>
		[DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
		public DateTime LastPurchaseDate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double LastPurchasePrice { get; set; }

		/// <summary>
		/// Date/Time
		/// </summary>
		[DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
		public DateTime LastSaleDate { get; set; }

		/// <summary>
		/// Long Integer
		/// </summary>
		[DefaultValue(0)]
		public Int32 LastTran { get; set; }

		/// <summary>
		/// Date/Time
		/// </summary>
		[DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
		public DateTime LastUpdated { get; set; }

		/// <summary>
		/// Integer
		/// </summary>
		[DefaultValue(0)]
		public Int16 LinkLevel { get; set; }

		/// <summary>
		/// Text(20)
		/// </summary>
		[DefaultValue("")]
		public string Location { get; set; }

		/// <summary>
		/// Long Integer
		/// </summary>
		[DefaultValue(0)]
		public Int32 NoOfTran { get; set; }

		/// <summary>
		/// Text(15)
		/// </summary>
		[DefaultValue("")]
		public string NominalCode { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrCostBf { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrCostFuture { get; set; }

		/// <summary>
		/// Gets the value of PriorYrCostMth{index}
		/// </summary>
		public double GetPriorYrCostMth(int index)
		{
			// The name is built as "PriorYrCostMth" followed by the index, so 1 to 12 match
			// declared properties. PriorYrCostBf and PriorYrCostFuture lie outside this numbered
			// set.
			return GetProperty(this, $"PriorYrCostMth{index}");
		}

		/// <summary>
		/// Sets the value of PriorYrCostMth{index}
		/// </summary>
		public void SetPriorYrCostMth(int index, double value)
		{
			// Only indexes 1 to 12 name a declared PriorYrCostMth property. The value is a double
			// to match those properties.
			SetProperty(this, $"PriorYrCostMth{index}", value);
		}

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrCostMth1 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrCostMth10 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrCostMth11 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrCostMth12 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrCostMth2 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrCostMth3 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrCostMth4 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrCostMth5 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrCostMth6 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrCostMth7 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrCostMth8 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrCostMth9 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrQtySoldBf { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrQtySoldFuture { get; set; }

		/// <summary>
		/// Gets the value of PriorYrQtySoldMth{index}
		/// </summary>
		public double GetPriorYrQtySoldMth(int index)
		{
			// The name is built as "PriorYrQtySoldMth" followed by the index, so 1 to 12 match
			// declared properties. Index 1 reads PriorYrQtySoldMth1.
			return GetProperty(this, $"PriorYrQtySoldMth{index}");
		}

		/// <summary>
		/// Sets the value of PriorYrQtySoldMth{index}
		/// </summary>
		public void SetPriorYrQtySoldMth(int index, double value)
		{
			// Only indexes 1 to 12 name a declared PriorYrQtySoldMth property. The brought-forward
			// and future values are set through their own properties.
			SetProperty(this, $"PriorYrQtySoldMth{index}", value);
		}

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrQtySoldMth1 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrQtySoldMth10 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrQtySoldMth11 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrQtySoldMth12 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrQtySoldMth2 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrQtySoldMth3 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrQtySoldMth4 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrQtySoldMth5 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrQtySoldMth6 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrQtySoldMth7 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrQtySoldMth8 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrQtySoldMth9 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrSalesBf { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrSalesFuture { get; set; }

		/// <summary>
		/// Gets the value of PriorYrSalesMth{index}
		/// </summary>
		public double GetPriorYrSalesMth(int index)
		{
			// The name is built as "PriorYrSalesMth" followed by the index, so 1 to 12 match
			// declared properties. PriorYrSalesBf and PriorYrSalesFuture are not in this numbered
			// range.
			return GetProperty(this, $"PriorYrSalesMth{index}");
		}

		/// <summary>
		/// Sets the value of PriorYrSalesMth{index}
		/// </summary>
		public void SetPriorYrSalesMth(int index, double value)
		{
			// Only indexes 1 to 12 name a declared PriorYrSalesMth property. The value is a double
			// to match those properties.
			SetProperty(this, $"PriorYrSalesMth{index}", value);
		}

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrSalesMth1 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrSalesMth10 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrSalesMth11 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrSalesMth12 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrSalesMth2 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrSalesMth3 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrSalesMth4 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrSalesMth5 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrSalesMth6 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrSalesMth7 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrSalesMth8 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double PriorYrSalesMth9 { get; set; }

		/// <summary>
		/// Text(13)
		/// </summary>
		[DefaultValue("")]
		public string ProductBarcode { get; set; }

		/// <summary>
		/// Text(15)
		/// </summary>
		[DefaultValue("")]
		public string PurchaseNominalCode { get; set; }

		/// <summary>
		/// Text(10)
		/// </summary>
		[DefaultValue("")]
		public string PurchaseRef { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtyAllocated { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtyInStock { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtyLastOrder { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtyLastStockTake { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtyOnOrder { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtyReorder { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtyReorderLevel { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtySoldBf { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtySoldFuture { get; set; }

		/// <summary>
		/// Gets the value of QtySoldMth{index}
		/// </summary>
		public double GetQtySoldMth(int index)
		{
			// The name is built as "QtySoldMth" followed by the index, so 1 to 12 match declared
			// properties. QtySoldBf and QtySoldFuture must be read directly.
			return GetProperty(this, $"QtySoldMth{index}");
		}

		/// <summary>
		/// Sets the value of QtySoldMth{index}
		/// </summary>
		public void SetQtySoldMth(int index, double value)
		{
			// Only indexes 1 to 12 name a declared QtySoldMth property. Renaming any QtySoldMth
			// property breaks this lookup without a compile error.
			SetProperty(this, $"QtySoldMth{index}", value);
		}

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtySoldMth1 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtySoldMth10 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtySoldMth11 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtySoldMth12 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtySoldMth2 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtySoldMth3 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtySoldMth4 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtySoldMth5 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtySoldMth6 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtySoldMth7 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtySoldMth8 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double QtySoldMth9 { get; set; }

		/// <summary>
		/// Date/Time
		/// </summary>
		[DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
		public DateTime RecordCreateDate { get; set; }

		/// <summary>
		/// Integer
		/// </summary>
		[DefaultValue(0)]
		public Int16 RecordDeleted { get; set; }

		/// <summary>
		/// Date/Time
		/// </summary>
		[DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
		public DateTime RecordModifyDate { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double SalesBf { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double SalesFuture { get; set; }

		/// <summary>
		/// Gets the value of SalesMth{index}
		/// </summary>
		public double GetSalesMth(int index)
		{
			// The name is built as "SalesMth" followed by the index, so 1 to 12 match declared
			// properties. SalesBf, SalesFuture and SalesPrice are not reached through this helper.
			return GetProperty(this, $"SalesMth{index}");
		}

		/// <summary>
		/// Sets the value of SalesMth{index}
		/// </summary>
		public void SetSalesMth(int index, double value)
		{
			// Only indexes 1 to 12 name a declared SalesMth property. The value is a double to
			// match those properties.
			SetProperty(this, $"SalesMth{index}", value);
		}

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double SalesMth1 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double SalesMth10 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double SalesMth11 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double SalesMth12 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double SalesMth2 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double SalesMth3 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double SalesMth4 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double SalesMth5 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double SalesMth6 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double SalesMth7 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double SalesMth8 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double SalesMth9 { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double SalesPrice { get; set; }

		/// <summary>
		/// Integer
		/// </summary>
		[DefaultValue(0)]
		public Int16 StockCat { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string StockCatLabel { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string StockCode { get; set; }

		/// <summary>
		/// Date/Time
		/// </summary>
		[DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
		public DateTime StockTakeDate { get; set; }

		/// <summary>
		/// Text(20)
		/// </summary>
		[DefaultValue("")]
		public string SupplierPartNumber { get; set; }

		/// <summary>
		/// Integer
		/// </summary>
		public Int16 TaxCode { get; set; }

		/// <summary>
		/// Text(10)
		/// </summary>
		[DefaultValue("")]
		public string UnitOfSale { get; set; }

		/// <summary>
		/// Double
		/// </summary>
		[DefaultValue(0)]
		public double UnitWeight { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string WebDescription { get; set; }

		/// <summary>
		/// Text(30)
		/// </summary>
		[DefaultValue("")]
		public string WebImage { get; set; }

		/// <summary>
		/// Long Text
		/// </summary>
		[DefaultValue("")]
		public string WebLongdescription { get; set; }

		/// <summary>
		/// Integer
		/// </summary>
		[DefaultValue(0)]
		public Int16 WebPublish { get; set; }

		/// <summary>
		/// Integer
		/// </summary>
		[DefaultValue(0)]
		public Int16 WebSpecialOffer { get; set; }

	}

}
