''' <summary>
''' Has the same shape as IMTW3PMTRecord: lPayBatch and lInvBatch, plus Clone.
''' </summary>
Public Interface IMTW4PMTRecord

    Function Clone() As IMTW4PMTRecord
    Property lPayBatch() As Integer
    Property lInvBatch() As Integer

End Interface
