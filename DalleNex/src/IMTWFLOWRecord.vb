''' <summary>
''' Holds the ten fields of ICashFlowTable with matching names and types, plus Clone; it declares no
''' Open, Find or write members.
''' </summary>
Public Interface IMTWFLOWRecord

    Function Clone() As IMTWFLOWRecord
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sIO() As String
    Property dBatchDate() As Integer
    Property lBatch() As Integer
    Property sSource() As String
    Property sCode() As String
    Property cAmt() As Decimal
    Property sDesc() As String
    Property sWho() As String

End Interface
