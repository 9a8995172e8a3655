''' <summary>
''' Declares the bare three-string record for the same data, with a self-typed Clone.
''' </summary>
Public Interface IMTACSNOTRecord
    Property sLedger As String
    Property sCode As String
    Property sNotes As String
    Function Clone() As IMTACSNOTRecord
End Interface
