''' <summary>
''' Declares a record holding just lPayBatch and lInvBatch, plus Clone.
''' </summary>
Public Interface IMTW3PMTRecord

    Function Clone() As IMTW3PMTRecord
    Property lPayBatch() As Integer
    Property lInvBatch() As Integer

End Interface
