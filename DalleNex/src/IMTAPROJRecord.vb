Option Strict On

''' <summary>
''' Field-only view of a project row. cChgAmt and cRevAmt are indexed by tasAccountingYear and
''' tasAccountingPeriod, so under Option Strict On an Integer period number needs an explicit
''' conversion first. The billed, cost and profit totals are separate Decimal properties; nothing in
''' this interface derives cBilledTotal from cBilledNet and cBilledVAT or keeps cProfitToDate in
''' step.
''' </summary>
Public Interface IMTAPROJRecord

    '***
    '*     Interface:        IMTAPROJRecord
    '*     FileName:         MTAPROJ
    '*     Description:      Projects
    '***

    '*** Unique ID
    Property lUniqueID() As Integer

    '*** Job Code
    Property sCode() As String

    '*** Name
    Property sName() As String

    '*** Job/Proj Desc
    Property sDescription() As String

    '*** Status Code
    Property lStatusID() As Integer

    '*** Start Date
    Property dStDate() As Integer

    '*** End Date
    Property dEdDate() As Integer

    '*** S/L Code
    Property sSLCode() As String

    '*** Customer order ref
    Property sCustOrdRef() As String

    '*** Analysis Code 1
    Property sAnalysis1() As String

    '*** Analysis Code 2
    Property sAnalysis2() As String

    '*** Analysis Code 3
    Property sAnalysis3() As String

    '*** Last Billed Date
    Property dLastBilled() As Integer

    '*** Net Billed
    Property cBilledNet() As Decimal

    '*** Billed VAT
    Property cBilledVAT() As Decimal

    '*** Total Billed
    Property cBilledTotal() As Decimal

    '*** Price Quoted
    Property cPriceQuoted() As Decimal

    '*** Profit To Date
    Property cProfitToDate() As Decimal

    '*** Total Budget
    Property cTotalBudget() As Decimal

    '*** Last Cost Date
    Property dLastCost() As Integer

    '*** Total Cost
    Property cTotalCost() As Decimal

    '*** Site - Name
    Property sSiteName() As String

    '*** Site - Post Code
    Property sSitePostCode() As String

    '*** Site - Country Code
    Property sSiteCountry() As String

    '*** Site - Contact
    Property sSiteContact() As String

    '*** Site - Tel No
    Property sSiteTelNo() As String

    '*** Site - Fax No
    Property sSiteFaxNo() As String

    '*** Site - Email Address
    Property sSiteEmail() As String

    '*** Charge Amount
    Property cChgAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal

    '*** Revenue Amount
    Property cRevAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal

    '*** Default Cost Code
    Property lDefCostCodeID() As Integer

    '*** Unused
    Property sUnused() As String

    '** End of Fields. **

    Function Clone() As IMTAPROJRecord

End Interface
