''' <summary>
''' IMTWSLIN Record Class Interface
''' </summary>
Public Interface IMTWSLINRecord

    Property sCode() As String
    ''' <summary>
    ''' SalespersonCode sits where sSlsp is in IMTWSLIN. In the same way, InOutFlag,
    ''' ProductCategory, DeliveredQuantity, VatAmount, PmsCode, GoodsMovementCode and ChangedBy take
    ''' the places of sIO, sPCat, sngTDQty, cVATAmt, sPMS, sGMV and sChgWho, with matching types.
    ''' </summary>
    Property SalespersonCode() As String
    Property sType() As String
    Property InOutFlag() As String
    Property dBatchDate() As Integer
    Property lInvNum() As Integer
    Property iInvLine() As Short
    Property ProductCategory() As String
    Property sPCode() As String
    Property sDesc() As String
    Property cUnitPrice() As Decimal
    Property cUnitCost() As Decimal
    Property cLineDiscAmt() As Decimal
    Property sngLineDiscPerc() As Single
    Property sngOrdQty() As Single
    Property DeliveredQuantity() As Single
    Property sngNowQty() As Single
    Property sngBOQty() As Single
    Property cCostAmt() As Decimal
    Property cNetAmt() As Decimal
    Property VatAmount() As Decimal
    Property sngVatRate() As Single
    Property lBatch() As Integer
    Property iBatchLine() As Short
    Property lOrdNum() As Integer
    Property iOrdLine() As Short
    Property iVATRate() As Short
    Property PmsCode() As String
    Property sCommission() As String
    Property GoodsMovementCode() As String
    Property ChangedBy() As String
    Property sMarketCode() As String
    Property sUserComplete() As String
    Property sUpdatedStock() As String
    Property dInvDate() As Integer
    Property sGSType() As String 'Slip Type ... 

    ''' <summary>
    ''' Returns an Integer and has no counterpart in IMTWSLIN, IMTWPRINTRecord or IMTWTRADRecord.
    ''' </summary>
    Function RecSize() As Integer
    Function Clone() As IMTWSLINRecord

End Interface 'IMTWSLINRecord 
