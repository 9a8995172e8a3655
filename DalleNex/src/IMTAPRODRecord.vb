Option Strict On

''' <summary>
''' Field-only view of one stock master row. Unlike the table interfaces in this namespace, it
''' declares no Open, find, Insert or Update members. Code holding it can read and set values but
''' cannot move through or write the file.
''' </summary>
Public Interface IMTAPRODRecord

    '***
    '*     Interface:        IMTAPRODRecord
    '*     FileName:         MTAPROD
    '*     Description:      Stock Master
    '***

    '*** Category
    Property sCategory() As String

    '*** Code
    Property sCode() As String

    '*** Type
    Property sType() As String

    '*** Description
    Property sDesc() As String

    '*** Discontinued
    Property sDiscontinued() As String

    '*** Last Lead Time
    Property iLastLead() As Short

    '*** Average Lead Time
    Property iAvgLead() As Short

    '*** Use Time Avg
    Property iTimeAvgCalc() As Short

    '*** Vat Rate
    Property iVATRate() As Short

    '*** Goods/Service
    Property sGS() As String

    '*** Serial Number
    Property sSerialNo() As String

    '*** Standard Cost
    Property cStdCost() As Decimal

    '*** Average Cost
    Property cAvgCost() As Decimal

    '*** Last Cost
    Property cLastCost() As Decimal

    '*** Retail Price
    Property cRetailPrice() As Decimal

    '*** Standard Discount Percent
    Property sngStdDiscPerc(ByVal x As Integer) As Single

    '*** Quantity Price
    Property cQtyPrice(ByVal x As Integer) As Decimal

    '*** Quantity Break
    Property sngQtyBreak(ByVal x As Integer) As Single

    '*** Quantity In Stock
    Property sngQtyInStock() As Single

    '*** Quantity On Sales Orders
    Property sngQtyOnSO() As Single

    '*** Quantity On Purchase Orders
    Property sngQtyOnPO() As Single

    '*** Quantity On Back Order
    Property sngQtyOnBO() As Single

    '*** Quantity Available
    Property sngQtyAvail() As Single

    '*** Quantity On Display
    Property sngQtyOnDisplay() As Single

    '*** Quantity In Quarantine
    Property sngQtyInQuarantine() As Single

    '*** Date Of Last Sale
    Property dLastSale() As Integer

    '*** Date Of Last Receipt
    Property dLastReceipt() As Integer

    '*** Date Of Last Purchase
    Property dLastPurch() As Integer

    '*** Last Purchase Order No
    Property lLastPONum() As Integer

    '*** Expiry Date
    Property dExpires() As Integer

    '*** Bin Number
    Property sBinNo() As String

    '*** Supplier A/C No
    Property sSuppCode() As String

    '*** Supplier's Product Code
    Property sSuppProdCode() As String

    '*** Supplier's Product Description
    Property sSuppProdDesc() As String

    '*** Supplier Min Ord Qty
    Property sngSuppMinOrdQty() As Single

    '*** Alternative Product Code
    Property sAlternateProductCode() As String

    '*** Unit Type
    Property sUnitType() As String

    '*** Unit Weight Desc
    Property sUnitWeightDesc() As String

    '*** Unit Qty
    Property sngUnitQty() As Single

    '*** Unit Weight
    Property sngUnitWeight() As Single

    '*** Intrastat Comm. Code
    Property sISCommCode() As String

    '*** Intrastat Supp Units
    Property sngISSuppUnits() As Single

    '*** ReOrder Level
    Property sngReOrdLvl() As Single

    '*** ReOrder Quantity
    Property sngReOrdQty() As Single

    '*** ANA Code
    Property sANACode() As String

    '*** Sales N/L
    Property lSalesAcc(ByVal x As Integer) As Integer

    '*** Sales N/L Percentage
    Property iSalesAccPerc(ByVal x As Integer) As Short

    '*** Free Text
    Property sFreeSpace1() As String

    '*** Cost of Sales N/L
    Property lCostAcc() As Integer

    '*** Stock N/L
    Property lStockAcc() As Integer

    '*** Sales Department
    Property sSalesDep(ByVal x As Integer) As String

    '*** Cost of Sales Department
    Property sCostDep() As String

    '*** Stock Department
    Property sStockDep() As String

    '*** Country of Origin
    Property sOrigin() As String

    '*** Commission Type
    Property sCommission() As String

    '*** Is RCSL Product
    Property sIsRCSLItem() As String

    '*** Date of last stock take
    Property dLstStTakeDate() As Integer

    '*** Last take taken by
    Property sLstStTakeBy() As String

    '*** Include on SSD Report
    Property sIncSSDReport() As String

    '*** Quantity In
    Property sngQtyIn(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Single

    '*** Quantity Out
    Property sngQtyOut(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Single

    '*** Quantity Sold
    Property sngQtySold(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Single

    '*** Sales
    Property cSales(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal

    '*** Cost
    Property cCost(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal

    '*** Purchases
    Property cPurch(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal

    '*** Value In
    Property cValIn(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal

    '*** Value Out
    Property cValOut(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal

    '*** Current Year Qty In
    Property sngYTDQtyIn() As Single

    '*** Current Year Qty Out
    Property sngYTDQtyOut() As Single

    '*** Current Year Qty Sold
    Property sngYTDQtySold() As Single

    '*** Current Year Sales
    Property cYTDSales() As Decimal

    '*** Current Year Cost
    Property cYTDCost() As Decimal

    '*** Current Year Purchases
    Property cYTDPurch() As Decimal

    '*** Current Year Value In
    Property cYTDValIn() As Decimal

    '*** Current Year Value Out
    Property cYTDValOut() As Decimal

    '*** Image Path
    Property sImagePath() As String

    '*** U N S P S C Number
    Property sUNSPSCNumber() As String

    '*** Unique ID
    Property lUniqueID() As Integer

    '** End of Fields. **

    Function Clone() As IMTAPRODRecord

End Interface
