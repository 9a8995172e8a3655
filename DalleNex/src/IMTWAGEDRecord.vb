''' <summary>
''' Holds the same three fields as IMTWAGED, plus Clone.
''' </summary>
Public Interface IMTWAGEDRecord

    Function Clone() As IMTWAGEDRecord
    Property sUserCode() As String
    Property lBatch() As Integer
    Property cRemBal() As Decimal

End Interface
