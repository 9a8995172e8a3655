' Mirrors the IMTASLSP field set as a record-only contract, including the seven year-and-period
' indexed properties and the YTD totals. Its single method, Clone, returns another IMTASLSPRecord.
Imports System
Imports Btrieve

Public Interface IMTASLSPRecord

#Region " Properties "

    Property sCode() As String
    Property sName() As String
    Property sPostCode() As String
    Property sCountry() As String
    Property sTelephone() As String
    Property sMobile() As String
    Property sEMail() As String
    Property sAreaCov() As String
    Property sCountryCov() As String
    Property sCalcRate1SM() As String
    Property sCalcRate2SM() As String
    Property sReserved() As String
    Property sngCommRate1() As Single
    Property sngCommRate2() As Single
    ''' <summary>
    ''' These indexed properties take the same dranovanAccountingYear and dranovanAccountingPeriod
    ''' parameters as in IMTASLSP, so values can be copied between the two shapes one period at a
    ''' time.
    ''' </summary>
    Property cQuota(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal
    Property cSales(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal
    Property cCost(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal
    Property cMargin(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal
    Property cComm(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal
    Property sngCommPercSales(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Single
    Property sngCommPercMargin(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Single
    Property cYTDQuota() As Decimal
    Property cYTDSales() As Decimal
    Property cYTDCost() As Decimal
    Property cYTDComm() As Decimal

#End Region

#Region " Methods "

    Function Clone() As IMTASLSPRecord

#End Region

End Interface
