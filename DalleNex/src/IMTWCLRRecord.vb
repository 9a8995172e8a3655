''' <summary>
''' Holds IClearedBatchTable's three fields with matching types, plus Clone.
''' </summary>
Public Interface IMTWCLRRecord

    Function Clone() As IMTWCLRRecord
    Property dBatchDate() As Integer
    Property lBatch() As Integer
    Property sDelBBF() As String

End Interface
