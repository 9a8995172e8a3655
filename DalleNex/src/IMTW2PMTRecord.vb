''' <summary>
''' Declares the same seven fields, with the same names and types, as IPaymentAllocationTableOne and
''' IPaymentAllocationTableTwo, plus Clone.
''' </summary>
Public Interface IMTW2PMTRecord

    Function Clone() As IMTW2PMTRecord
    Property lPayBatch() As Integer
    Property dPayDate() As Integer
    Property sReconYN() As String
    Property lInvBatch() As Integer
    Property cAllocAmt() As Decimal
    Property cRemBal() As Decimal
    Property sIRBal() As String

End Interface
