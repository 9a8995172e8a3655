' Declares the same thirty-nine fields as IMTASLIN, with the same names and types, as read/write
' properties, but with Clone as its only method and no open, key, find or write members.
Imports System
Imports Btrieve

Public Interface IMTASLINRecord

#Region " Properties "

    ''' <summary>
    ''' Field order and types here line up with IMTASLIN member for member, so values can be copied
    ''' between the two shapes by matching names.
    ''' </summary>
    Property sCode() As String
    Property sSlsp() As String
    Property sType() As String
    Property sIO() As String
    Property dBatchDate() As Integer
    Property lInvNum() As Integer
    Property iInvLine() As Short
    Property sPCat() As String
    Property sPCode() As String
    Property sDesc() As String
    Property cUnitPrice() As Decimal
    Property cUnitCost() As Decimal
    Property cLineDiscAmt() As Decimal
    Property sngLineDiscPerc() As Single
    Property sngOrdQty() As Single
    Property sngTDQty() As Single
    Property sngNowQty() As Single
    Property sngBOQty() As Single
    Property cCostAmt() As Decimal
    Property cNetAmt() As Decimal
    Property cVATAmt() As Decimal
    Property sngVatRate() As Single
    Property lBatch() As Integer
    Property iBatchLine() As Short
    Property lOrdNum() As Integer
    Property iOrdLine() As Short
    Property iVATRate() As Short
    Property sPMS() As String
    Property sCommission() As String
    Property sGMV() As String
    Property sChgWho() As String
    Property sMarketCode() As String
    Property sUserComplete() As String
    Property sUpdatedStock() As String
    Property dInvDate() As Integer
    Property sGSType() As String
    Property sIsRetailInvoice() As String
    Property sIsRCSLItem() As String
    Property cRetailUnitPrice() As Decimal

#End Region

#Region " Methods "

    ''' <summary>
    ''' Clone returns IMTASLINRecord, so a copy stays within the record-only contract.
    ''' </summary>
    Function Clone() As IMTASLINRecord

#End Region

End Interface
