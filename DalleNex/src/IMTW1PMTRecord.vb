''' <summary>
''' Declares a seven-field record like IPaymentAllocationTableOne's, except that the last field is
''' IrBalanceFlag rather than sIRBal.
''' </summary>
Public Interface IMTW1PMTRecord

    Function Clone() As IMTW1PMTRecord
    Property lPayBatch() As Integer
    Property dPayDate() As Integer
    Property sReconYN() As String
    Property lInvBatch() As Integer
    Property cAllocAmt() As Decimal
    Property cRemBal() As Decimal
    Property IrBalanceFlag() As String

End Interface
