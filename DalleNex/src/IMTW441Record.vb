''' <summary>
''' Declares the nine fields of IReconciliationEntryTable in the same order and types, plus Clone,
''' with no table operations.
''' </summary>
Public Interface IMTW441Record

    Function Clone() As IMTW441Record
    Property lBatch() As Integer
    Property dBatchDate() As Integer
    Property sCode() As String
    Property sSource() As String
    Property sInvNum() As String
    Property sDesc() As String
    Property cAmt() As Decimal
    Property sReconRef() As String
    Property sReconciled() As String

End Interface
