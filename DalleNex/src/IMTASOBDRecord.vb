' Repeats the thirty-one IMTASOBD fields, with identical names and types, as a record-only
' contract whose single method is Clone.
Imports System
Imports Btrieve

Public Interface IMTASOBDRecord

#Region " Properties "

    Property lSONum() As Integer
    Property iLine() As Short
    Property sPCode() As String
    Property sComplete() As String
    Property sInvYN() As String
    Property sngQty() As Single
    Property sngBOQty() As Single
    Property sngShipQty() As Single
    Property sngInvdQty() As Single
    Property cUnitPrice() As Decimal
    Property cUnitCost() As Decimal
    Property sngDiscPer() As Single
    Property cDiscAmt() As Decimal
    Property iOrdVATRate() As Short
    Property iDefVATRate() As Short
    Property cNetAmt() As Decimal
    Property sDesc() As String
    Property cCostAmt() As Decimal
    Property sngGrWeight() As Single
    Property lIntraKey() As Integer
    Property sISCommCode() As String
    Property sBinNum() As String
    Property sCommission() As String
    Property sType() As String
    Property sANACode() As String
    Property sGSType() As String
    Property sIsRetailOrder() As String
    Property iInvVATRate() As Short
    Property cVATAmt() As Decimal
    Property cRetailUnitPrice() As Decimal
    Property sIsRCSLItem() As String

#End Region

#Region " Methods "

    ''' <summary>
    ''' Clone returns IMTASOBDRecord rather than IMTASOBD.
    ''' </summary>
    Function Clone() As IMTASOBDRecord

#End Region

End Interface
