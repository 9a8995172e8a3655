Option Strict On

''' <summary>
''' Field-only view of a summary row. cSales and cCosts are indexed by a plain Integer whose valid
''' range is not stated here.
''' </summary>
Public Interface IMTAPRSUMRecord

    '***
    '*     Interface:        IMTAPRSUMRecord
    '*     FileName:         MTAPRSUM
    '*     Description:      Summary Of Product Sales Activity
    '***

    '*** Category
    Property sCategory() As String

    '*** Product Code
    Property sPCode() As String

    '*** Start Date
    Property dPerStDate() As Integer

    '*** Sales
    Property cSales(ByVal x As Integer) As Decimal

    '*** Costs of Sales
    Property cCosts(ByVal x As Integer) As Decimal

    '*** Budget
    Property cBudget() As Decimal

    '*** Work Days
    Property iWorkDays() As Short

    '** End of Fields. **

    Function Clone() As IMTAPRSUMRecord

End Interface
