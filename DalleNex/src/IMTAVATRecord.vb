' Declares the plain record form of the VAT transaction table. It holds the same data as IMTAVAT
' without any table, key or find operations, and Clone returns this record type.
Option Explicit On
Option Strict On

Public Interface IMTAVATRecord

    ' Properties

    Property sCurrent() As String
    Property sIndicator() As String
    Property bSysCalced() As Short
    Property lBatch() As Integer
    Property sRetDate() As String
    Property sECSLDate() As String
    Property dBatchDate() As Integer
    ''' <summary>
    ''' InOutFlag stands where IMTAVAT has Io, and YenFlag where it has Yen. Code copying between
    ''' the two forms therefore cannot match these fields by name.
    ''' </summary>
    Property InOutFlag() As String
    Property sCode() As String
    Property sRef() As String
    Property sSource() As String
    Property sType() As String
    Property cCost() As Decimal
    Property YenFlag() As String
    Property sCountry() As String
    Property sVATNum() As String
    Property GoodsOrServices() As String
    Property ChangedBy() As String
    Property dChgDate() As Integer
    Property cServiceAmt() As Decimal
    ''' <summary>
    ''' Both cVATAmt and sngVatRate take an Integer index x, as in IMTAVAT.
    ''' </summary>
    Property cVATAmt(ByVal x As Integer) As Decimal
    Property sngVatRate(ByVal x As Integer) As Single
    Property sCVATPart() As String
    Property sHasRCSL() As String
    Property sIsCISTransaction() As String
    Property cCISLabourAmt() As Decimal
    Property cCISMaterialAmt() As Decimal
    Property cCISOtherTaxableAmt() As Decimal
    Property RcslAmount() As Decimal


    Function Clone() As IMTAVATRecord
End Interface
