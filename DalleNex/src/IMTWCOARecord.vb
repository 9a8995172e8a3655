''' <summary>
''' Holds IChartOfAccountsTable's five fields with matching types, plus Clone.
''' </summary>
Public Interface IMTWCOARecord

    Function Clone() As IMTWCOARecord
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sDesc() As String
    Property cDrAmt() As Decimal
    Property cCrAmt() As Decimal

End Interface
